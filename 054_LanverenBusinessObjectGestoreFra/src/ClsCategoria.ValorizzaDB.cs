/*
 * Turns an in-memory category (a header, a list of field definitions and attached rules, rights,
 * visibility, barcode and watermark settings) into the database model objects, and validates it
 * before saving. ValorizzaDB_ByClsCategoria is the entry point for conversion: it builds the
 * header first, because the header code is needed to convert the fields and the barcode mappings.
 * When the operation is a copy, the field numbering and the user-visibility entries are rewritten
 * on the live object as a side effect. The two Aggiorna methods keep the field list and the
 * document-type association in step, and ValidaDati chains the header, field, archiving and
 * barcode checks and may create a protocol row.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        #region  Metodi di Factory

        #region   Corpo

        /// <summary>
        /// Converts one category field into its database row; each boolean flag becomes "S" or "N",
        /// and CodCategoria is stored as CodScheda. A null input gives null, so callers that add
        /// the result to a list must accept null entries.
        /// </summary>
        public static Model.DB.StrutturaProspettive GetCorpoDB(CorpoCategoria corpoBF)
        {
            if (corpoBF == null)
                return null;

            Model.DB.StrutturaProspettive corpoDB = new Model.DB.StrutturaProspettive();
            corpoDB.CampoAggiuntivo = corpoBF.CampoAggiuntivo ? "S" : "N";
            corpoDB.CampoDiSistema = corpoBF.CampoDiSistema ? "S" : "N";
            corpoDB.ChiavePrimaria = corpoBF.ChiavePrimaria ? "S" : "N";
            corpoDB.CodCampo = corpoBF.CodCampo;
            corpoDB.CodGruppo = corpoBF.CodGruppo;
            corpoDB.CodScheda = corpoBF.CodCategoria;
            corpoDB.CodTabella = corpoBF.CodTabella;
            // A default value of "*" is stored as 1 January 1800 formatted with the current
            // culture's short date pattern. Any other value, including null, is copied unchanged.
            if (corpoBF.ValDefault == "*")
                corpoDB.ValDefault = System.Convert.ToDateTime("01/01/1800").ToShortDateString();
            else
                corpoDB.ValDefault = corpoBF.ValDefault;
            corpoDB.Lunghezza = corpoBF.Lunghezza;
            corpoDB.Metadato = corpoBF.Metadato;
            corpoDB.Descrizione = corpoBF.Descrizione;
            corpoDB.Nome = corpoBF.Nome;
            corpoDB.NumCampo = corpoBF.NumCampo;
            corpoDB.Posizione = corpoBF.Posizione;
            corpoDB.Obbligatorio = corpoBF.Obbligatorio ? "S" : "N";
            corpoDB.Visibile = corpoBF.Visibile ? "S" : "N";
            corpoDB.Univoco = corpoBF.Univoco ? "S" : "N";
            corpoDB.Tipo = corpoBF.Tipo;
            corpoDB.NascondiAdUtente = corpoBF.NascondiAdUtente ? "S" : "N";
            return corpoDB;
        }

        /// <summary>
        /// Builds the database rows for every field in CorpoCAT, in list order. For a copy, it
        /// first moves each field to the new category code and numbers any unnumbered fields. Any
        /// exception is logged and gives null, not an empty list.
        /// </summary>
        private List<Model.DB.StrutturaProspettive> GetListaCorpoDB(Utility.ClsStrutture.enumOperazione operazione, int Codice)
        {
            try
            {
                List<Model.DB.StrutturaProspettive> lstCorpoDB = new List<Model.DB.StrutturaProspettive>();
                // Only a copy renumbers fields, because the copied fields must belong to the new
                // category. An insert or an edit keeps the codes already on the fields.
                if (operazione == Utility.ClsStrutture.enumOperazione.Copia)
                {
                    // The highest number is read once, before the loop, so that new numbers follow
                    // every existing one, including numbers that appear later in the list.
                    int maxNumCampo = GetMaxNumCampo(this.CorpoCAT);
                    foreach (CorpoCategoria corpoBf in CorpoCAT)
                    {
                        corpoBf.CodCategoria = Codice;
                        // Both null and 0 count as unnumbered. Example: numbers 3, null, 5, 0 give
                        // a maximum of 5, so the null field becomes 6 and the 0 field becomes 7.
                        if (corpoBf.NumCampo == null || corpoBf.NumCampo == 0)
                        {
                            corpoBf.NumCampo = maxNumCampo + 1;
                            maxNumCampo += 1;
                        }
                    }
                }
                
                foreach (CorpoCategoria corpoBf in CorpoCAT)
                {
                    Model.DB.StrutturaProspettive corpoDB = GetCorpoDB(corpoBf);
                    lstCorpoDB.Add(corpoDB);
                }
                return lstCorpoDB;
            }
            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "GetListaCorpoDB");
                return null;
            }
        }

        /// <summary>
        /// Returns the highest field number in the list, or 0 if the list is empty. Null numbers
        /// never win the comparison, so they are skipped.
        /// </summary>
        private int GetMaxNumCampo(List<CorpoCategoria> CorpoCAT)
        {
            int maxNumCampo = 0;
            foreach (CorpoCategoria corpoCat in CorpoCAT)
            {
                if (corpoCat.NumCampo > maxNumCampo)
                    maxNumCampo = System.Convert.ToInt32(corpoCat.NumCampo);
            }
            return maxNumCampo;
        }
        #endregion

        /// <summary>
        /// Fills every database object needed to save the category, and returns true on success. On
        /// any exception it sets every out value to null, logs the error and returns false, so
        /// callers must check the result before using the outputs.
        /// </summary>
        private bool ValorizzaDB_ByClsCategoria(Utility.ClsStrutture.enumOperazione operazione, 
                                                out Model.DB.TestataProspettiva testata, 
                                                out List<Model.DB.StrutturaProspettive> lstCorpoCategoria,
                                                out List<Model.DB.DirittiGruppi> lstDirittiGruppi,
                                                out List<Model.DB.DirittiDitta> lstDirittiDitta,
                                                out List<Model.DB.RegolaNomeFile> lstRegolaNomeFile,
                                                out List<Model.DB.UtenteVisibilita> lstUtenteVisibilita,
                                                out Model.DB.AS_Categorie associazioneCategoria,
                                                out List<Model.DB.AS_CampiCategorie> lstAssociazioneCampiCategoria,
                                                out List<Model.DB.ClsBarcodeMappatura> lstBarcodeMappatura,
                                                out List<Model.DB.ParametriWatermark> lstParametriWatermark)
        {
            try
            {
                // The header comes first, because its Codice gives the category code used for the
                // field rows and the barcode mappings below.
                testata = this.GetTestataDB(operazione);

                lstCorpoCategoria = this.GetListaCorpoDB(operazione, System.Convert.ToInt32(testata.Codice));

                lstDirittiGruppi = ClsDirittiGruppi.GetListaDirittiGruppiByBF(this._lstDirittiGruppi);

                lstDirittiDitta = ClsDirittiDitta.GetListaDirittiDittaByBF(this._lstDirittiDitta);

                string msg = string.Empty;
                // The file-name rule is validated against the current fields and stored back
                // before it is converted. The message it returns is not read here.
                this._regolaNomeFile = this.Valida(this._regolaNomeFile, this.CorpoCAT, out msg);

                lstRegolaNomeFile = ClsRegolaNomeFile.GetListaRegoleNomeFile(this._regolaNomeFile);


                // The watermark parameters go through the same pattern: they are validated against
                // the fields, stored back, then converted.
                this._parametriWatermark = this.ValidaParametriWatermark(this._parametriWatermark, this.CorpoCAT, out msg);

                lstParametriWatermark = ClsParametriWatermark.GetListaRegoleParametriWatermark(this._parametriWatermark);                                  
                // For a copy, user-visibility entries that still point to a system field of the
                // source category are moved to that system field's number. Entries that cannot be
                // moved are dropped.
                if (operazione == Utility.ClsStrutture.enumOperazione.Copia)
                {
                    foreach (ClsUtenteVisibilita uv in this._utenteVisibilita)
                    {
                        if (!uv.Copiato)
                        {
                            // The field is looked up by the entry's own category code and field
                            // number. A missing field, a non-system field or a system number of 0
                            // or less leaves the entry not copied.
                            CorpoCategoria corpo = GetByCodiceSchedaNumCampo(uv.CodCategoria, uv.CodCampo);
                            if (corpo != null && corpo.CampoDiSistema)
                            {
                                int numCampoSistema = GetNumCampoSistema(corpo.Nome);
                                if (numCampoSistema > 0)
                                {
                                    uv.CodCampo = numCampoSistema;
                                    uv.Copiato = true;
                                }
                            }
                        }
                    }

                    // mantengo solo i elementi aggiunti nel corpo categoria
                    List<ClsUtenteVisibilita> lstUtenteVisibilitaNew = new List<ClsUtenteVisibilita>();
                    // Only entries marked as copied survive, so an entry for a user-added field
                    // that was not remapped is discarded from the copy.
                    foreach (ClsUtenteVisibilita uv in this._utenteVisibilita)
                    {
                        if (uv.Copiato)
                            lstUtenteVisibilitaNew.Add(uv);
                    }
                    this.UtenteVisibilita = lstUtenteVisibilitaNew;
                }
                // In every operation the visibility rows are built from _utenteVisibilita. For a
                // copy, this follows the filtered list assigned just above.
                lstUtenteVisibilita = ClsUtenteVisibilita.GetListaUtenteVisibilita(this._utenteVisibilita);
                // The barcode converter reads this sender from a static member, so it is set on
                // every call, just before the conversion that uses it.
                ClsBarcodeMappatura.senderStatico = senderPerGestore;
                lstBarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappaturaDB(Convert.ToInt32(testata.Codice), this._barcodeMappatura);

                // Association rows with the document type are built only for an edit. For an
                // insert or a copy, both association outputs are null.
                if (operazione == Utility.ClsStrutture.enumOperazione.Modifica)
                {
                    ClsAssCategoriaTipoDocumento.GetOggettiDB(System.Convert.ToInt32(testata.Codice), this._associazioneTipoDocumento, out associazioneCategoria,
                       out lstAssociazioneCampiCategoria);
                }
                else
                {
                    associazioneCategoria = null;
                    lstAssociazioneCampiCategoria = null;
                }

                return true;
            }
            catch (Exception Ex)
            {
                testata = null;
                lstCorpoCategoria = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;
                lstRegolaNomeFile = null;
                lstParametriWatermark = null;
                lstUtenteVisibilita = null;
                associazioneCategoria = null;
                lstAssociazioneCampiCategoria = null;
                lstBarcodeMappatura = null;
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaDB_ByClsCategoria");
                return false;
            }
        }

       

        /// <summary>
        /// Brings the document-type association in step with the category fields. Visible fields
        /// without a matching association row get a new row, and association rows whose field
        /// number no longer exists in the category are removed. If the association has no field
        /// list, nothing changes and the result is still true.
        /// </summary>
        public bool AggiornaCorpoAssociazioneDaCorpoCategoria()
        {
            try
            {
                if (this._associazioneTipoDocumento.CorpoAssociazione != null)
                {
                    // Only visible fields are added. A row matches when both the category code and
                    // the field number are equal.
                    foreach (CorpoCategoria cat in this._corpoCategoria.FindAll(delegate(CorpoCategoria c) { return c.Visibile == true; })) 
                    {
                        CorpoAssCategoriaTipoDocumento assCorpo = this._associazioneTipoDocumento.CorpoAssociazione.Find(
                            delegate(CorpoAssCategoriaTipoDocumento c)
                            {
                                return c.CatCodCategoria == cat.CodCategoria &&
                                c.CatNumCampo == cat.NumCampo;
                            });
                        // A new row copies every category-side property of the field, but it is
                        // only added when the field's document-type link and the document-type
                        // field are both found.
                        if (assCorpo == null)
                        {
                            assCorpo = new CorpoAssCategoriaTipoDocumento(senderPerGestore);
                            assCorpo.CatCampoAggiuntivo = cat.CampoAggiuntivo;
                            assCorpo.CatCampoDiSistema = cat.CampoDiSistema;
                            assCorpo.CatChiavePrimaria = cat.ChiavePrimaria;
                            assCorpo.CatCodCampo = cat.CodCampo;
                            assCorpo.CatCodCategoria = cat.CodCategoria;
                            assCorpo.CatCodGruppo = cat.CodGruppo;
                            assCorpo.CatCodTabella = cat.CodTabella;
                            assCorpo.CatDescrizione = cat.Descrizione;
                            assCorpo.CatLunghezza = cat.Lunghezza;
                            assCorpo.CatMetadato = cat.Metadato;
                            assCorpo.CatNascondiAdUtente = cat.NascondiAdUtente;
                            assCorpo.CatNome = cat.Nome;
                            assCorpo.CatNumCampo = cat.NumCampo;
                            assCorpo.CatObbligatorio = cat.Obbligatorio;
                            assCorpo.CatPosizione = cat.Posizione;
                            assCorpo.CatTipo = cat.Tipo;
                            assCorpo.CatUnivoco = cat.Univoco;
                            assCorpo.CatValDefault = cat.ValDefault;
                            assCorpo.CatVisibile = cat.Visibile;
                            // The link row connects the category field to a document-type field.
                            // Its CodCampoTipoDocumento is combined with the association header
                            // code to load the document-type field.
                            Model.DB.AS_CampiCategorie tipoDoc = Model.DB.AS_CampiCategorie.GetByCategoriaNumCampo(cat.CodCategoria, cat.NumCampo);
                            if (tipoDoc != null)
                            {
                                CorpoTipoDocumento assTipoDoc = CorpoTipoDocumento.GetByPk(System.Convert.ToInt32(this._associazioneTipoDocumento.TestaAssociazione.Codice), System.Convert.ToInt32(tipoDoc.CodCampoTipoDocumento));
                                if (assTipoDoc != null)
                                {
                                    assCorpo.TPCampoControlloProgrLottoPrecedenti = assTipoDoc.CampoControlloProgrLottoPrecedenti;
                                    assCorpo.TPCampoRottura = assTipoDoc.CampoRottura;
                                    assCorpo.TPCodCampoTipoDocumento = tipoDoc.CodCampoTipoDocumento;
                                    assCorpo.TPCodiceMetadatoPostel = assTipoDoc.CodiceMetadatoPostel;
                                    assCorpo.TPCodTipoDocumento = assTipoDoc.CodTipoDocumento;
                                    assCorpo.TPDataFineValiditaDocumenti = assTipoDoc.DataFineValiditaDocumenti;
                                    assCorpo.TPDataInizioValiditaDocumenti = assTipoDoc.DataInizioValiditaDocumenti;
                                    assCorpo.TPDescrizione = assTipoDoc.Descrizione;
                                    assCorpo.TPLunghezza = assTipoDoc.Lunghezza;
                                    assCorpo.TPObbligatorio = assTipoDoc.Obbligatorio;
                                    assCorpo.TPProgressivoDataA = assTipoDoc.ProgressivoDataA;
                                    assCorpo.TPProgressivoDataDa = assTipoDoc.ProgressivoDataDa;
                                    assCorpo.TPProgressivoNumerico = assTipoDoc.ProgressivoNumerico;
                                    assCorpo.TPTipo = assTipoDoc.Tipo;
                                    this._associazioneTipoDocumento.CorpoAssociazione.Add(assCorpo);
                                }
                            }
                            
                        }
                    }
                    // The removal step matches on field number alone, so a row is kept if any
                    // category field has its number, whether that field is visible or not.
                    if (this._associazioneTipoDocumento.CorpoAssociazione != null)
                    {
                        // devo controllare eventuali campi rimossi a cat e presenti ad associazione
                        List<CorpoAssCategoriaTipoDocumento> assCorpoDaRemove = new List<CorpoAssCategoriaTipoDocumento>();
                        // Rows to delete are gathered first and removed afterwards, because
                        // removing from a List while iterating it with foreach throws.
                        foreach (CorpoAssCategoriaTipoDocumento assCorpo in this._associazioneTipoDocumento.CorpoAssociazione)
                        {
                            if (this._corpoCategoria.Find(delegate(CorpoCategoria c) { return c.NumCampo == assCorpo.CatNumCampo; }) == null)
                            {
                                assCorpoDaRemove.Add(assCorpo);
                            }
                        }
                        foreach( CorpoAssCategoriaTipoDocumento assRemove in assCorpoDaRemove )
                        {
                            this._associazioneTipoDocumento.CorpoAssociazione.Remove(assRemove);
                        }
                    }
                }
                return true;
            }

            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "AggiornaCorpoAssociazioneDaCorpoCategoria");
                return false;
            }

        }

        /// <summary>
        /// Marks every category field that has a matching association row (same category code and
        /// field number) as mandatory. Fields are only ever set to true here, never cleared.
        /// </summary>
        public bool AggiornaCorpoCategoriaDaCorpoAssociazione()
        {
            try
            {
                foreach (CorpoCategoria corpoCat in CorpoCAT)
                {
                    if(AssociazioneTipoDocumento.CorpoAssociazione != null &&
                       AssociazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento c)
                        { return corpoCat.CodCategoria == c.CatCodCategoria && 
                                 corpoCat.NumCampo == c.CatNumCampo; }) != null)
                    {
                        corpoCat.Obbligatorio = true;
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "AggiornaCorpoCategoriaDaCorpoAssociazione");
                return false;
            }
        }

        #endregion

        #region Metodi di Servizio (Validate,insert, ecc..)
        /// <summary>
        /// Runs the checks in order and stops at the first failure. The header check always runs;
        /// bypassControlli skips the field, archiving and barcode checks.
        /// </summary>
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione, bool bypassControlli)
        {
            try
            {
                if (!this.ValidaTestaCategoria(operazione, bypassControlli))
                {
                    return false;
                }

                if (!bypassControlli)
                {
                    if (!this.ValidaListaCorpoCategoria(operazione))
                    {                       
                        return false;
                    }

                    if (!this.ValidaPerArchiviazioneSostitutiva(operazione))
                    {
                        return false;
                    }

                    if (!this.ValidaMappatureBarcode())
                    {
                        return false;
                    }
                }

                // Once validation passes, a category that uses a protocol type makes sure a
                // counter exists for its type, series, company and current year. If none is found,
                // one is inserted starting at 0.
                if (TestataCAT.TipoProtocollo != null && !string.IsNullOrEmpty(TestataCAT.TipoProtocollo))
                {
                    string annoCorrente = DateTime.Now.Year.ToString();
                    
                    if (ClsProtocollo.GetByTipoSerie(TestataCAT.TipoProtocollo,TestataCAT.SerieProtocollo, ClsFramework.CodiceDitta, annoCorrente) == null)
                    {
                        ClsProtocollo oProtocollo = new ClsProtocollo();
                        oProtocollo.Anno = DateTime.Now.Year;
                        oProtocollo.Serie = TestataCAT.SerieProtocollo;
                        oProtocollo.Tipo = TestataCAT.TipoProtocollo;
                        oProtocollo.Anno = System.Convert.ToInt16(annoCorrente);
                        oProtocollo.NumeroProtocollo = 0;
                        string message = "";
                        int IDOperation = 0;
                        // A failed insert is only logged as a warning; validation still returns
                        // true.
                        if (!oProtocollo.Insert(ref message, ref IDOperation))
                        {
                            Utility.ClsException.GestException(message, Utility.enumErrorType.ATTENZIONE, "ValidaDati");
                        }
                    }
                }

                return true;
            }
            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        

        /// <summary>
        /// Checks every barcode mapping. A null or empty list passes. The loop does not stop at the
        /// first failure, so the errors for all mappings are logged before false is returned.
        /// </summary>
        public bool ValidaMappatureBarcode()
        {
            try
            {
                if (this._barcodeMappatura != null && this._barcodeMappatura.Count() > 0)
                {
                    bool mappaturaResult = true;
                    foreach (ClsBarcodeMappatura mappatura in this._barcodeMappatura)
                    {
                        if (!this.ValidaMappatura(mappatura))
                        {
                            mappaturaResult = false;
                        }
                    }
                    if (!mappaturaResult)
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaMappatureBarcode");
                return false;
            }
        }

        /// <summary>
        /// Checks one barcode mapping in stages: a header is present, with a description and a
        /// category code; every body row uses the header's category; each row passes its own check;
        /// and no field code appears twice.
        /// </summary>
        private bool ValidaMappatura(ClsBarcodeMappatura mappatura)
        {
            //controlla che il campo sia valorizzato
            try
            {
                if (mappatura.TestaMappaBarcode == null)
                {
                    Utility.ClsException.GestException("La testata della mappatura non può essere nulla.", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                    return false;
                }
                if (mappatura.TestaMappaBarcode.Descrizione == null || mappatura.TestaMappaBarcode.Descrizione.Equals(string.Empty))
                {
                    Utility.ClsException.GestException("La testata della mappatura barcode è obbligatoria.", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                    return false;
                }
                if (mappatura.TestaMappaBarcode.CodCategoria == null)
                {
                    Utility.ClsException.GestException("Il codice categoria per la mappatura deve essere valorizzato quando l'operazione è di modifica.", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                    return false;
                }
                // When no category is found for a non-zero code, an error is logged and the
                // per-row category comparison is skipped. A code of 0 is accepted without a
                // lookup.
                if (TestaCategoria.GetByPk(System.Convert.ToInt32(mappatura.TestaMappaBarcode.CodCategoria)) == null && mappatura.TestaMappaBarcode.CodCategoria != 0)
                {
                    Utility.ClsException.GestException("Non è stato trovato il codice categoria per la mappatura corrente.", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                }
                else if (mappatura.CorpoMappaBarcode != null)
                {
                    foreach (CorpoMappaturaBarcode corpoMappatura in mappatura.CorpoMappaBarcode)
                    {
                        // The comparison is between the row's and the header's category codes, so
                        // every body row must carry exactly the header's category code.
                        if (corpoMappatura.CodCategoria != mappatura.TestaMappaBarcode.CodCategoria)
                        {
                            Utility.ClsException.GestException("La categoria all'interno del corpo mappatura barcode deve essere la stessa della testata per tutte le righe del corpo.", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                            return false;
                        }
                    }
                }
                if (mappatura.CorpoMappaBarcode != null)
                {
                    foreach (CorpoMappaturaBarcode corpoMappatura in mappatura.CorpoMappaBarcode)
                    {
                        // Each body row is checked with a null argument. The first failing row
                        // ends the check with false.
                        if (!corpoMappatura.Valida(null))
                        {
                            return false;
                        }
                    }
                }
                if (mappatura.CorpoMappaBarcode != null)
                {
                    if (mappatura.CorpoMappaBarcode != null || mappatura.CorpoMappaBarcode.Count != 0)
                    {
                        // Each pair of rows is compared in both orders, which is quadratic in the
                        // row count. A field code of 0 counts as unassigned and never counts as a
                        // duplicate. Example: codes 4, 0, 4 fail, while 0, 0, 7 pass.
                        for (int i = 0; i < mappatura.CorpoMappaBarcode.Count; i++)
                        {
                            for (int j = 0; j < mappatura.CorpoMappaBarcode.Count; j++)
                            {
                                if (j != i && mappatura.CorpoMappaBarcode[i].CodCampo != 0 && mappatura.CorpoMappaBarcode[i].CodCampo == mappatura.CorpoMappaBarcode[j].CodCampo)
                                {
                                    Utility.ClsException.GestException("Risulta un campo duplicato nella mappatura barcode", Utility.enumErrorType.ERRORE, "ValidaMappatura");
                                    return false;
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                Utility.ClsException.GestException(Ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaMappatura");
                return false;
            }
        }

        #endregion
    }


}
