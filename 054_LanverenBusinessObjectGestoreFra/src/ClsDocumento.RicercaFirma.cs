using System;
using System.Data;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        #region "Document"

        #region "Recupero Ricerca Low"

        /// <summary>
        /// Recupero dei documenti di tutte le categorie del database utilizzando una ricerca LOW
        /// </summary>
        /// <param name="strLike">Stringa dell'utente per la ricerca LOW</param>
        /// <param name="codicecategoria">Codice categoria, se 0 --> tutte le categorie</param>
        /// <param name="iTopRecord">Massimo numero dei record restituiti</param>
        /// <param name="bCount">True--> si vuol recuperare tutti i record, false--> non si vuol recuperare tutti i record</param>
        /// <param name="dtRetRicerca">Datatabale ritornato dalla ricerca low</param>
        /// <param name="errore">Errore in caso di fallimento</param>
        public static bool GetDocumentiRicercaLike(string strLike, int codicecategoria,
            int iTopRecord, bool bCount, ref DataTable dtRetRicerca, ref string errore)
        {
            try
            {
                List<TestaCategoria> list_categorie_ricerca = null;
                List<TestaCategoria> list_tmp = null;
                bool bUnicaCategoria = false;

                string orderby = "Descrizione";
                bool bAttivoLog = false;
                int? id_gruppo = null;
                // Visible category headers are read ordered by description, without a log entry
                // and without a group filter (null group).
                list_tmp = ClsCategoria.GetTestateVisibiliOrderBy(orderby, bAttivoLog, id_gruppo);
                if (list_tmp != null)
                {

                    // A positive code restricts the search to that one category, and only if it is
                    // among the visible headers. If the code is not found, nothing is searched and
                    // the method still returns true.
                    if (codicecategoria > 0)
                    {
                        TestaCategoria cat = list_tmp.Find(x => x.Codice.Value == codicecategoria);
                        if (cat != null)
                        {
                            list_categorie_ricerca = new List<TestaCategoria>();
                            list_categorie_ricerca.Add(cat);
                            bUnicaCategoria = true;
                        }
                    }
                    else
                    {
                        // Zero or a negative code searches every visible category.
                        list_categorie_ricerca = list_tmp;
                    }
                }
                // If no header list came back, or the requested category is not visible, the loop
                // is skipped and the result is true with dtRetRicerca unchanged.
                if (list_categorie_ricerca != null)
                {
                    foreach (TestaCategoria item in list_categorie_ricerca)
                    {
                        bool bHasPermesso = false;
                        bool bTotalControl = false;

                        // Only a plain Lettura permission on the category needs the group check
                        // below. Any other result from GetPermessoDocumento sets bHasPermesso to
                        // true without looking at groups.
                        if (GetPermessoDocumento(item.Codice.Value, null, ref bTotalControl)
                            == enumPermessi.LETTURA)
                        {
                            //Controllo se l'utente che sta ricercando i documenti faccia parte di un gruppo abilitato a visulizzare i documenti della categoria:
                            List<Gruppi_AssociazioneUtenti> lstGruppazUtenti = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                            // One group with Lettura equal to "S" on this category ("C" rights) is
                            // enough. The loop does not stop early, so later groups cannot turn
                            // the permission off again.
                            foreach (Gruppi_AssociazioneUtenti ass in lstGruppazUtenti)
                            {
                                DirittiGruppi dirgruppo = DirittiGruppi.GetByPk(ass.CodGruppo, "C", item.Codice.Value);
                                if ((dirgruppo != null) && (dirgruppo.Lettura.Equals("S")))
                                {
                                    bHasPermesso = true;
                                }
                            }
                        }
                        else
                        {
                            bHasPermesso = true;
                        }

                        // dtRetRicerca is passed by ref once per category, so the results of each
                        // category reach the same table. The first category that fails stops the
                        // loop, and the method returns false without searching the remaining
                        // categories.
                        if (!EntityDinamica.GetDocumentiRicercaLike(bHasPermesso, ClsFramework.Login, ClsFramework.CodiceDitta, strLike, item.Codice.Value, bUnicaCategoria, iTopRecord, bCount, ref dtRetRicerca, ref errore))
                            return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Any exception is logged as critical and returned as false. Results already added
                // to dtRetRicerca by earlier categories are not removed.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDocumentiRicercaLike");
                return false;
            }
        }

        #endregion "Recupero Ricerca Low"


        #region "Recupero lista documenti filtri utente"

        /// <summary>
        ///  Server a recuperare i documenti di una categoria
        /// </summary>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <param name="lstFiltri">Lista dei filtri da appicare su una lista di BusinessObject.Utilities.Utility.ClsFiltroGenerico</param>
        /// <param name="TipoFiltroAndOR">Indica se la stringa che applicherà i filtri sarà del tipo AND o meno</param>
        /// <param name="bAttivaFiltriRevisione">Se True vedrà solo le ultime revisioni dei documenti</param>
        /// <returns>Null in caso di fallimento e la lista degli id dei documenti in caso di successo</returns>
        public static List<int> GetListaDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri,
            string TipoFiltroAndOR, bool bAttivaFiltriRevisione, bool isSdk)
        {
            try
            {
                //Controllo se la categoria sia presente:
                string corpo = string.Empty;
                // A missing category, or (outside SDK calls) a category with no records, returns
                // null, the same value used for a failure.
                if (!ControlloEsistenzaCategoria(codCategoria, out corpo))
                {
                    return null;
                }
                // SDK callers skip the record check, so an empty category can still reach the id
                // query.
                if (!isSdk && !ControlloEsistenzaRecordInCategoria(codCategoria))
                    return null;

                // iRecord is read here but is not passed to GetListaIdDoc below.
                int iRecord = Convert.ToInt32(Parametri.GetTopGriglia());
                ClsCategoria cat = new ClsCategoria(senderStatico);
                if(cat.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    bool bHasPermesso = false;
                    bool bTotalControl = false;

                        //Prima di tutto controllo i permessi categoria per l'utente:
                        if (GetPermessoDocumento(codCategoria, null, ref bTotalControl)
                            == enumPermessi.LETTURA)
                        {
                            //Controllo se l'utente che sta ricercando i documenti faccia parte di un gruppo abilitato a visulizzare i documenti della categoria:
                            List<Gruppi_AssociazioneUtenti> lstGruppazUtenti = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                            foreach (Gruppi_AssociazioneUtenti ass in lstGruppazUtenti)
                            {
                                DirittiGruppi dirgruppo = DirittiGruppi.GetByPk(ass.CodGruppo, "C", codCategoria);
                                
                                if ((dirgruppo != null) && (dirgruppo.Lettura.Equals("S")))
                                {
                                    bHasPermesso = true;
                                }
                            }
                        }
                        else 
                        {
                            bHasPermesso = true;
                        }

                    //Seleziono tutti i documenti che si vedono in ricerca utilizzando la tabella virtuale:
                    List<int> iDoc = EntityDinamica.GetListaIdDoc(
                        bHasPermesso, ClsFramework.Login, ClsFramework.CodiceDitta,
                        codCategoria, lstFiltri, "", TipoFiltroAndOR, bAttivaFiltriRevisione
                    );
                    return (iDoc);
                }
                else
                {
                    // A category that exists but cannot be loaded is logged as a generic critical
                    // error and gives null.
                    ClsException.GestException(enumErrore.ERROR_GenericError,enumErrorType.ERRORE);
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaDocumenti");
                return null;
            }
        }

        #endregion "Recupero lista documenti filtri utente"

        #region "Recupero Datatable filtri utente"

        /// <summary>
        /// Server a recuperare i documenti di una categoria
        /// </summary>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <param name="lstFiltri">Lista dei filtri da appicare su una lista di BusinessObject.Utilities.Utility.ClsFiltroGenerico</param>
        /// <param name="dtDocumenti">Documenti ritornati dal metodo</param>
        /// <param name="msgErrore">Errore in caso di fallimento</param>
        public static bool GetDatatableDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri,
            ref DataTable dtDocumenti, ref string msgErrore)
        {
            try
            {
                //Controllo se la categoria sia presente:
                string corpo = string.Empty;
                // Unlike the list methods, a missing category fills msgErrore with the category
                // code and returns false instead of null.
                if (!ControlloEsistenzaCategoria(codCategoria, out corpo))
                {
                    msgErrore = clsErrori.GetErrorDescription(enumErrore.ERROR_CategoryNotFound,
                        new string[] { codCategoria.ToString() });
                    return false;
                }
                bool bHasPermesso = false;
                bool bTotalControl = false;

                if (GetPermessoDocumento(codCategoria, null, ref bTotalControl)
                    == enumPermessi.LETTURA)
                {
                    //Controllo se l'utente che sta ricercando i documenti faccia parte di un gruppo abilitato a visulizzare i documenti della categoria:
                    List<Gruppi_AssociazioneUtenti> lstGruppazUtenti = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                    foreach (Gruppi_AssociazioneUtenti ass in lstGruppazUtenti)
                    {
                        DirittiGruppi dirgruppo = DirittiGruppi.GetByPk(ass.CodGruppo, "C", codCategoria);

                        if ((dirgruppo != null) && (dirgruppo.Lettura.Equals("S")))
                        {
                            bHasPermesso = true;
                        }
                    }
                }
                else
                {
                    bHasPermesso = true;
                }

                // The outcome and the error text come entirely from EntityDinamica. Exceptions
                // here are not logged; their text is only returned through msgErrore.
                return EntityDinamica.GetDataTableDocumenti(bHasPermesso, ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, lstFiltri, ref dtDocumenti, ref msgErrore);
            }
            catch (Exception ex)
            {
                // The full exception text, stack included, is what the caller receives.
                msgErrore = ex.ToString();
                return false;
            }
        }

        #endregion "Recupero Datatable filtri utente"

        #region "Recupero documenti revisione tecnica"

        /// <summary>
        /// Recupera la lista dei documenti di una categoria tenendo presente che è di tipo Revisione Tecnica
        /// </summary>
        /// <param name="codCategoria">Id della cartella virtuale</param>
        /// <param name="codDocRevisione0">Indice del documento</param>
        /// <returns>Lista degli id di tutte le revisioni presenti nella categoria(solo revisione 0 passata come parametro, non restituisce l'ultima revisione)</returns>
        public static List<int> GetListaRevisioniDocumento(int codCategoria, int codDocRevisione0)
        {
            try
            {
                string corpo = string.Empty;
                if (!ControlloEsistenzaCategoria(codCategoria, out corpo))
                {
                    return null;
                }

                if (!ControlloEsistenzaRecordInCategoria(codCategoria))
                    return null;

                ClsCategoria cat = new ClsCategoria(senderStatico);
                if (cat.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    //Controllo abilitazione
                    bool bTotalControl = false;
                    // Here the rights are read per company and group (DirittiGruppiDitta), not per
                    // category, so any group with read rights in the current company enables this
                    // category too.
                    enumPermessi pcategoria = GetPermessoDocumento(codCategoria, null, ref bTotalControl);
                    bool abilitato = false;

                        if (pcategoria == enumPermessi.LETTURA)
                        {
                            //Controllo se l'utente che sta ricercando i documenti faccia parte di un gruppo abilitato a visulizzare i documenti della categoria:
                            List<Gruppi_AssociazioneUtenti> lstGruppazUtenti = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                            foreach (Gruppi_AssociazioneUtenti ass in lstGruppazUtenti)
                            {
                                DirittiGruppiDitta dirgruppo = DirittiGruppiDitta.GetByPk(ClsFramework.CodiceDitta, ass.CodGruppo);
                                
                                if ((dirgruppo != null) && (dirgruppo.Lettura.Equals("S")))
                                {
                                    abilitato = true;
                                }
                            }
                        }
                        else
                        {
                            abilitato = true;
                        }

                    List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();

                    // The filter always targets the "Numero Revisione" field. If the category has
                    // no such field, Find returns null and the failure ends up in the catch block
                    // as a null result.
                    StrutturaProspettive corpoDB = ClsCategoria.GetCorpoDB(cat.CorpoCAT.Find(x => x.Nome.Equals("Numero Revisione")));
                    filtro.NomeFiltro = corpoDB.Nome;
                    filtro.Operatore = "=";
                    filtro.Tipo = Tipo.GetTipoGenericByLettera(corpoDB.Tipo);
                    // The revision-0 document id is used as the value of "Numero Revisione", so
                    // the list holds every document whose revision refers back to that one.
                    filtro.Valore = codDocRevisione0.ToString();

                    lstFiltri.Add(filtro);

                    //Seleziono tutti i documenti che si vedono in ricerca utilizzando la tabella virtuale:
                    List<int> iDoc = EntityDinamica.GetListaIdDoc(abilitato, ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, lstFiltri);
                    return (iDoc);
                }
                else
                {
                    ClsException.GestException(enumErrore.ERROR_GenericError, enumErrorType.ERRORE);
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaRevisioniDocumento");
                return null;
            }
        }

        #endregion "Recupero documenti revisione tecnica"

        #region "Recupero Datatable no filtri"

        /// <summary>
        /// Metodo utilizzato per visualizzare i documenti selezionati dall'utente in quel momento
        /// </summary>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <param name="listaFiltri">Lista dei filtri da applicare</param>
        /// <returns>Datatable dei documenti, null in caso di fallimento</returns>
        public static DataTable GetDataTable(int codCategoria, List<ClsFiltroGenerico> listaFiltri)
        {
            // Same as the overload below with bRetAllRecord set to false.
            return GetDataTable(false, codCategoria, listaFiltri);

        }

        /// <summary>
        /// Metodo utilizzato per visualizzare i documenti selezionati dall'utente in quel momento
        /// </summary>
        /// <param name="bRetAllRecord">True per recuperare tutti i record</param>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <param name="listaFiltri">Lista dei filtri da applicare</param>
        /// <returns>Datatable dei documenti, null in caso di fallimento</returns>
        public static DataTable GetDataTable(bool bRetAllRecord, int codCategoria, List<ClsFiltroGenerico> listaFiltri)
        {
            try
            {
                bool abilitato = false;
                bool bTotalControl = false;

                // Access is checked the same company-wide way as in GetListaRevisioniDocumento,
                // before any column or query work is done.
                if (GetPermessoDocumento(codCategoria, null, ref bTotalControl)
                    == enumPermessi.LETTURA)
                {
                    //Controllo se l'utente che sta ricercando i documenti faccia parte di un gruppo abilitato a visulizzare i documenti della categoria:
                    List<Gruppi_AssociazioneUtenti> lstGruppazUtenti = Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);
                    foreach (Gruppi_AssociazioneUtenti ass in lstGruppazUtenti)
                    {
                        DirittiGruppiDitta dirgruppo = DirittiGruppiDitta.GetByPk(ClsFramework.CodiceDitta, ass.CodGruppo);

                        if ((dirgruppo != null) && (dirgruppo.Lettura.Equals("S")))
                        {
                            abilitato = true;
                        }
                    }
                }
                else
                {
                    abilitato = true;
                }
                // When access is not enabled, or the category cannot be loaded, the method returns
                // null, the same value used for a failure.
                if (abilitato)
                {
                    string colonneMostrare = string.Empty;
                    foreach (CorpoCategoria item in CorpoCategoria.GetByCodice(codCategoria))
                    {
                        if (item.Visibile)
                        {
                            // Each visible column name is put in square brackets and any "]"
                            // inside it is doubled, so a name with spaces or brackets stays a
                            // single quoted identifier in the column list.
                            colonneMostrare = colonneMostrare
                                + "[" + item.Nome.Replace("]", "]]") + "], ";
                        }
                    }

                    // Joining the visible columns leaves a trailing ", " that is cut off here.
                    // When no column of the category is visible the string is empty, Substring
                    // gets a length of -2 and throws, so the method logs the error and returns
                    // null.
                    colonneMostrare = colonneMostrare.Substring(0, colonneMostrare.Length - 2);

                    string msgErrore = string.Empty;

                    ClsCategoria cat = new ClsCategoria(senderStatico);
                    if (cat.ValorizzaClasseCategoriaByCodice(codCategoria))
                    {
                        // A second permission read decides TotalControl: only a plain Lettura
                        // permission turns it off, and every other permission value keeps it on.
                        enumPermessi PermessoUtente = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, enumTipoDiOggetto.Categoria, codCategoria);
                        bool TotalControl = true;

                        if (PermessoUtente == enumPermessi.LETTURA)
                            TotalControl = false;

                        // codCategoria is passed twice, and the filters are always joined with "
                        // AND ".
                        return EntityDinamica.GetCategoria(bRetAllRecord, false, codCategoria,
                            listaFiltri, string.Empty, colonneMostrare, " AND ", TotalControl, ClsFramework.Login, codCategoria, out msgErrore);
                    } 
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDataTable");
                return null;
            }
        }

        #endregion "Recupero Datatable no filtri"

        /// <summary>
        /// Recupero la lista dei filtri dai campi di una categoria
        /// </summary>
        /// <param name="codCategoria">Codice della categoria</param>
        /// <returns>Lista dei filtri generici</returns>
        public static List<ClsFiltroGenerico> GetListaFiltri(int codCategoria)
        {
            // Only the name and the type are set. Operator and value are left for the caller to
            // fill in.
            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
            foreach (CorpoCategoria item in CorpoCategoria.GetByCodice(codCategoria))
            {
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = item.Nome;
                filtro.Tipo = Tipo.GetTipoGenericByLettera(item.Tipo);
                lstFiltri.Add(filtro);
            } 
            return lstFiltri;
        }


        /// <summary>
        /// Recupero la lista dei filtri dai campi di un documento
        /// </summary>
        /// <returns>Lista dei filtri generici</returns>
        private List<ValoriCorpoDocumento> GetListaFiltriValori()
        {
            // Each item is a new object that shares only Valore and CorpoCat with the original, so
            // callers can change Valore or remove entries without touching ValoriCorpo itself.
            List<ValoriCorpoDocumento> lstFiltri = new List<ValoriCorpoDocumento>();
            foreach (ValoriCorpoDocumento item in ValoriCorpo)
            {
                ValoriCorpoDocumento filtro = new ValoriCorpoDocumento(senderPerGestore);
                filtro.Valore = item.Valore;
                filtro.CorpoCat = item.CorpoCat;
                lstFiltri.Add(filtro);
            }
            return lstFiltri;
        }


        /// <summary>
        /// Recupero il nome del file di un documento
        /// </summary>
        /// <returns>Nome del file associato al documento</returns>
        public string GetPathNomeFile()
        {
            string result = "";

            try
            {
                if (ValoriCorpo != null)
                {
                    // If there is no "PathFile" field, Find returns null and the exception is
                    // swallowed, so the result is an empty string rather than an error.
                    result = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore;
                }
            }
            catch (Exception) { }

            return result;
        }

        /// <summary>
        /// Settaggio del nome del file associato ad un documento
        /// </summary>
        /// <param name="nomefile">Nome del file reldativo</param>
        public void SetNomeFile(string nomefile)
        {
            // A normal document always overwrites the original file name. If the field is missing,
            // Find returns null and the assignment throws.
            if (!isFromDuplicazione)
            {
                if (ValoriCorpo != null)
                {
                    ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomefile;
                }
            }
            else
            {
                if (ValoriCorpo != null )
                {
                    ValoriCorpoDocumento value = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                    // For a duplicated document the name is written only when the field exists and
                    // is still empty, so the name copied from the source is kept.
                    if (value != null && string.IsNullOrEmpty(value.Valore))
                    {
                        ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomefile;
                    }
                }                
            }
        }

        /// <summary>
        /// Recupero del nome del file associato ad un documento
        /// </summary>
        /// <returns>Nome del file relativo ad un documento</returns>
        public string GetNomeFileOriginale()
        {
            if (ValoriCorpo != null)
            {
                ValoriCorpoDocumento value = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                if (value != null)
                {
                    return value.Valore;
                }
            }
            return "";
        }

        #endregion "Document"

        #region "Firma Digitale"

        #region "Dowload Firma Digitale"

        /// <summary>
        /// Dowload del file firmato digitalmente
        /// </summary>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool DowloadFileFirmato()
        {
            // The signed file is copied into the staging folder under its own file name. Only when
            // the copy succeeds is the download path updated.
            string pathAppoggio = GetPath_File_Firmato_Appggio();
            if (DowloadFileFirmato(PathCompletoFileFirmato, pathAppoggio, false))
            {
                PathCompletoFileDowloadFirmato = pathAppoggio;
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Recupero del path di un file firmato
        /// </summary>
        /// <returns>Path di destizione del file firmato nella cartella di appoggio</returns>
        private string GetPath_File_Firmato_Appggio()
        {
            // The staging path is built as the staging folder plus "\\" plus the file name alone.
            // Two signed files with the same name therefore share one staging file.
            return GetPath_APPOGGIO()
                + "\\" + Path.GetFileName(PathCompletoFileFirmato);
        }

        #endregion "Dowload Firma Digitale"

        #region "Inserimento documento con gestore msg presenti"

        /// <summary>
        /// Inserimento di un documento all'interno della base database SENZA utilizzare un gestore messaggi
        /// </summary>
        /// <param name="strErrori">Errori in caso di inserimento fallito</param>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool SalvaDocumentoNoMessaggiVideo(ref string strErrori)
        {
            // Messages are suppressed and the error list is cleared only for the duration of the
            // save. The previous message type is put back afterwards so other callers are not
            // affected.
            enumMessaggeType typmsg = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = enumMessaggeType.Nothing;
            ClsException.AzzeraListaMessaggiErrore();

            bool bResult = SalvaDocumento();

            //Recupero tutti gli errori presenti:
            List<ClsErrore> listerr = ClsException.GetListaMessaggiErrore();
            if (listerr != null)
            {
                foreach (ClsErrore err in listerr)
                {
                    // Errors are appended to whatever strErrori already holds, one per line.
                    strErrori = strErrori + err.Descrizione + Environment.NewLine;
                }
            }
            // The list is cleared again so that these errors do not show up in the next caller's
            // list.
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = typmsg;
            return bResult;
        }

        #endregion "Inserimento documento con gestore msg presenti"

        #region "Salvataggio documento"

        /// <summary>
        /// Salvataggio di un documento del database
        /// </summary>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool SalvaDocumento()
        {
            return SalvaDocumento(false, false);
        }

        /// <summary>
        /// Salvataggio di un documento del database
        /// </summary>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool SalvaDocumento(out string strMsg)
        {
            return SalvaDocumento(false, false, out strMsg);
        }

        /// <summary>
        /// Salvataggio del documento passato al metodo assicurandosi che sia stato firmato digitalmente da Fattura Elettronica
        /// </summary>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool SalvaDocumentoByFE()
        {
            // The second flag is set to true for saves coming from electronic invoicing.
            // SalvaDocumentoFE behaves the same way.
            return SalvaDocumento(false, true);
        }

        public bool SalvaDocumentoFE()
        {
            return SalvaDocumento(false, true);
        }

        /// <summary>
        /// Salvataggio del documento passato al metodo attivando l'associazione differita
        /// </summary>
        /// <param name="bAssociazioneDifferita">True se si vuol attivare l'associazione differita, false se non si vuol attivare</param>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool SalvaDocumento(bool bAssociazioneDifferita)
        {
            return SalvaDocumento(bAssociazioneDifferita, false);
        }



        #endregion "Salvataggio documento"

        #region "Controlla se Il file è firmato"

        /// <summary>
        /// Controlla se il file in input è firmato (.p7m, .tsd o XML Firmato)
        /// </summary>
        /// <param name="pathfile">Il percorso del file</param>
        /// <returns>True se il documento è stato firmato, false se non è stato firmato</returns>
        public bool IsFileFirmato(string pathfile, bool bImpersonator)
        {
            string estens = "";

            // An empty path falls back to this document's own file.
            if (string.IsNullOrEmpty(pathfile))
                pathfile = pathCompletoFile;

            string nomeFilePath = ClsGestoreFiles.GetNomeFilesFromPath(pathfile);
            if ((!String.IsNullOrEmpty(nomeFilePath)) && (nomeFilePath.Trim() != string.Empty))
            {
                if (ClsGestoreFiles.TrovaEstensione(pathfile, out estens) == true)
                {
                    // The .p7m and .tsd extensions count as signed without reading the file. The
                    // comparison is case sensitive, unlike the ".xml" check in IsXmlFileFirmato.
                    if ((estens.Equals(".p7m")) || (estens.Equals(".tsd")))
                    {
                        // These flags are only ever set to true here and never reset, so an
                        // unsigned result leaves any earlier true value in place.
                        IsFirmato = true;
                        return true;
                    }
                    else
                    {
                        if (IsXmlFileFirmato(pathfile, bImpersonator))
                        {
                            IsXmlFirmato = true;
                            IsFirmato = true;
                            return true;
                        }
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Controlla se il file in input è un XML Firmato
        /// </summary>
        /// <param name="pathCompletoFile">Il percorso del file</param>
        /// <returns>True se il file è firmato, false se NON è firmato</returns>
        public bool IsXmlFileFirmato(string pathCompletoFile, bool bImpersonator = false)
        {
            string estens = "";
            string strAlreadyFirmato = "";

            string path = pathCompletoFile;
            bool impersonator = bImpersonator;

            if (ClsGestoreFiles.TrovaEstensione(path, out estens) == true)
            {
                if (estens.ToLower().Equals(".xml"))
                {
                    // Each existence check replaces pathCompletoFile with the document's own path
                    // and updates the impersonation flag. The second check wins when both succeed,
                    // while the signature check below still reads the original path.
                    if (ClsGestoreFiles.EsistenzaFile(pathCompletoFile, false))
                    {
                        pathCompletoFile = this.PathCompletoFile;
                        impersonator = false;
                    }

                    if (ClsGestoreFiles.EsistenzaFile(pathCompletoFile, true))
                    {
                        pathCompletoFile = this.PathCompletoFile;
                        impersonator = true;
                    }
                        if (ClsDigitalSign.ChekFileFirmatoXML(path, impersonator, ref strAlreadyFirmato))
                        {
                            return true;
                        }
                }
            }
            return false;
        }

        #endregion "Controlla se Il file è firmato"

        #region "Delete digital sign"

        /// <summary>
        /// Cancella la firma digitale dal documento
        /// </summary>
        /// <returns>True in caso di successo, false in caso di fallimento</returns>
        public bool DeleteFirmato()
        {
            return DeleteFirmato(false);
        }

        /// <summary>
        /// Cancella la firma associata da parte di Fattura Elettronica
        /// </summary>
        /// <returns>True se la cancellazione è avvenuta con successo, false in caso di fallimento</returns>
        public bool DeleteFirmatoByFE()
        {
            return DeleteFirmato(true);
        }



        /// <summary>
        /// Cancella la firma digitale presente nel documento
        /// </summary>
        /// <param name="FromFE">True se la richiesta arriva da Fattura Elettronica</param>
        /// <returns>True se la cancellazione è avvenuta correttamente, false in caso di fallimento</returns>
        private bool DeleteFirmato(bool FromFE)
        {
            // Removing a signature requires the signed-substitute-archiving feature to be enabled
            // and the document not to be tied to a non-open batch. Both checks run before the try,
            // so an exception in them is not caught here.
            if (!ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita())
                return false;

            if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(this.IdCategoria), Convert.ToInt32(this.idDocumento)))
            {
                ClsException.GestException(enumErrore.ERROR_FILE_LOTTOCHIUSO, enumErrorType.INFORMAZIONE);
                return false;
            }

            try
            {
                // A document marked as coming from electronic invoicing may only have its
                // signature removed through DeleteFirmatoByFE.
                if (isFE && !FromFE)
                {
                    ClsException.GestException(enumErrore.ERROR_CannotDeleteFromHere, enumErrorType.ERRORE);
                    return false;
                }

                //Rimozione del file firmato dal server
                string strOutput = "";
                strOutput = this.PathCompletoFileFirmato;


                // The signed file is deleted before the database row is updated. If the update
                // then fails, the row still says "S" even though the file is gone.
                if (strOutput != string.Empty)
                {
                    if (!ClsGestoreFiles.DeleteFile(strOutput, true))
                    {
                        ClsException.GestException(enumErrore.ERROR_DeleteFile, enumErrorType.ERRORE);
                        return false;
                    }
                }

                List<ClsFiltroGenerico> lstFiltri = GetFiltri();

                List<ValoriCorpoDocumento> lstValoriCorpo = GetListaFiltriValori();
                // The flag and the expiry field are changed on the copies from
                // GetListaFiltriValori, so ValoriCorpo in memory keeps the old values. A missing
                // field throws, and the method returns false.
                ValoriCorpoDocumento vcd = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale"));
                vcd.Valore = "N";

                ValoriCorpoDocumento vcd2 = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Data scadenza certificato"));
                vcd2.Valore = vcd2.CorpoCat.ValDefault;

                ValoriCorpoDocumento codDitta = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                ValoriCorpoDocumento ID = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));
                // CodiceDitta and IdCampo are taken out so the update does not rewrite the company
                // or key columns; lstFiltri chooses the row instead.
                lstValoriCorpo.Remove(codDitta);
                lstValoriCorpo.Remove(ID);

                List<ClsValoriCorpoCategoria> lstCorpo = GetListValoriCorpoCategoria(lstValoriCorpo);

                EntityDinamica.UpdateTabDinamica(Convert.ToInt32(this.IdCategoria), lstCorpo, lstFiltri);

                ClsGDPR_Log.InsertLogEvento(enumEventoLog.FIRMA_DIGITALE, this.IdCategoria.Value, this.idDocumento.Value, enumEventoLogNote.NESSUNA_NOTA);

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        #endregion "Delete digital sign"

        #region "Update firma digitale documento"

        /// <summary>
        /// Aggiornamento della firma digitale del documento indicato
        /// </summary>
        /// <param name="PathfileFirmato">Path del file da aggiornare</param>
        /// <returns>True in caso di aggiornamento avvenuto correttamente, false in caso di fallimento</returns>
        public bool AggiornaFirmato(string PathfileFirmato, bool bImpersonator)
        {
            if (!ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita())
                return false;

            //Controllo se il documento sia firmato:
            if (!this.isFirmato)
                return false;

            try
            {
                //Prima di tutto devo aggiornare i filtri del path nel database in maniera da non renderlo monco:
                string pathrelativo = "";
                string nompathrelativefile = "";
                // The new relative path is checked first. If it is refused, the error is reported
                // as a missing permission and nothing is written.
                if (!ClsGestoreFiles.GetNewPathRelativo(Convert.ToInt32(idCategoria), PathfileFirmato,
                    true, ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita(), out pathrelativo, out nompathrelativefile))
                {
                    ClsException.GestException(enumErrore.ERROR_NoPermesso, enumErrorType.ERRORE);
                    return false;
                }

                //Dopo prendo lo stream dal file:
                Stream fs = ClsGestoreFiles.GetStreamDaPathAbs(PathfileFirmato, IsDocumentoCriptato, bImpersonator);

                // in caso di autorizzazione per signare i file il percorso deve terminare con .p7m
                string pathDestinazioneFileFirmati = "";

                ClsASFDParametri par = ClsASFDParametri.GetRecordParametri();
                string PercorsoSubDir = "";
                // A base folder configured for signed files takes priority. The document's
                // relative path moves from "Cartella Indicizzati" to "Cartella Firmati" and gets
                // ".p7m" added, e.g. "A\Cartella Indicizzati\x.pdf" becomes "A\Cartella
                // Firmati\x.pdf.p7m" under that base folder.
                if (par != null && !(String.IsNullOrEmpty(par.PathBaseFileFirmati)))
                {
                    // Vuol dire che il percorso è stato inserito nelle tabelle di configurazione e quindi prendo quello
                    PercorsoSubDir = ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento), ClsFramework.CodiceDitta);
                    if (!string.IsNullOrEmpty(PercorsoSubDir))
                    {
                        //In realta si aggiunge solo lo .p7m e si sostituisce la dir
                        PercorsoSubDir = PercorsoSubDir.Replace(@"Cartella Indicizzati", @"Cartella Firmati") + ".p7m";
                        pathDestinazioneFileFirmati = par.PathBaseFileFirmati + "\\" + PercorsoSubDir;
                        ClsGestoreFiles.CreaCartelle(pathDestinazioneFileFirmati,true);
                    }
                }
                
                // Without that configuration, the same rename is applied to the document's own
                // full path.
                if (String.IsNullOrEmpty(pathDestinazioneFileFirmati))
                {
                    pathDestinazioneFileFirmati = pathCompletoFile.Replace(@"Cartella Indicizzati", @"Cartella Firmati") + ".p7m";
                }

                //And save it:

                if (!ClsGestoreFiles.EsistenzaCartella(Path.GetDirectoryName(pathDestinazioneFileFirmati), true))
                {
                    ClsGestoreFiles.CreaCartelle(ClsGestoreFiles.PathGetDirectoryName(pathDestinazioneFileFirmati, true),true);
                }

                // The stream is saved with the document's encryption setting. A failed save stops
                // the method before the database shows the document as signed.
                if (!ClsGestoreFiles.SalvaFileByPathAssoluto(fs, pathDestinazioneFileFirmati, true, IsDocumentoCriptato))
                {
                    ClsException.GestException(enumErrore.ERROR_SaveFile, enumErrorType.ERRORE);
                    return false;
                }

                List<ClsFiltroGenerico> lstFiltri = GetFiltri();

                List<ValoriCorpoDocumento> lstValoriCorpo = GetListaFiltriValori();
                ValoriCorpoDocumento vcd = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale"));
                vcd.Valore = "S";
                ValoriCorpoDocumento vcd2 = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Data scadenza certificato"));
                DateTime? scadcert = null;
                string error = "";
                // The certificate expiry is stored as a short date string in the current culture.
                // If it cannot be read, the field's default value is used and no expiry check is
                // recorded.
                if (GetDataScadenzaCertificato(PathfileFirmato, bImpersonator, out scadcert, out error))
                {
                    vcd2.Valore = scadcert.Value.ToShortDateString();
                    ClsAS_CheckScadenzaCertificato.ChekScadenzaValorizzata(this.idCategoria.Value, scadcert);
                }
                else
                {
                    // non riesco a recuperare la data
                    vcd2.Valore = vcd2.CorpoCat.ValDefault;
                }
                //Aggiornamento record inserito:
                ValoriCorpoDocumento codDitta = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                ValoriCorpoDocumento ID = lstValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));
                lstValoriCorpo.Remove(codDitta);
                lstValoriCorpo.Remove(ID);

                List<ClsValoriCorpoCategoria> lstCorpo = GetListValoriCorpoCategoria(lstValoriCorpo);

                EntityDinamica.UpdateTabDinamica(Convert.ToInt32(this.IdCategoria), lstCorpo, lstFiltri);

                ClsGDPR_Log.InsertLogEvento(enumEventoLog.FIRMA_DIGITALE, this.IdCategoria.Value, this.idDocumento.Value, enumEventoLogNote.FIRMA_AGGIORNATA);

                // A single log entry records the update, and the document is also added to the
                // recent documents.
                ClsDocumento doc = this;
                Cls_FW_DocumentiRecenti.InsertDocumentoRecente(enumEventoLog.FIRMA_DIGITALE, doc);

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        #endregion "Update firma digitale documento"

        #endregion "Firma Digitale"

        public bool GetProtocolloDescrittivoByFunction(int idcata, int idDoc, ref string Protocollo,ref string Errore)
        {
            try
            {
                // The company code comes from ClsFramework, not from the caller. Any exception
                // gives false with its text in Errore, and Protocollo is left unchanged.
                Protocollo = Lanveren.Model.DB.EntityDinamica.GetProtocolloDescrittivoByFunction(ClsFramework.CodiceDitta, idcata, idDoc);
                return true;
            }
            catch(Exception e)
            {
                Errore = e.ToString();
                return false;
            }
        }
    }
}
