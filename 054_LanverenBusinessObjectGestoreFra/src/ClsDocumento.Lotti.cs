/*
 * Handles the document fields and lot membership of a ClsDocumento, working on the instance's
 * ValoriCorpo, idCategoria and idDocumento. Values from an external field association are written
 * into ValoriCorpo by field number. Date and alphanumeric values are truncated to the field
 * length, empty values take defaults, and base-table key fields pull their related values into the
 * sibling fields. Static helpers copy or zip the stored files of a category, download them, or
 * look documents up by barcode. InsertIntoLotto checks file, category mapping and break fields
 * before adding a lot row, while DeleteFromLotto and RimuoviDocDaLotto remove the rows again and
 * report each outcome as text.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO.Packaging;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFiles;
using System.IO;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Gathers the distinct field names used by all entries of ListaInfoSalvataggio and asks
        /// ClsInfoBus.ChekCampi whether they exist. For example, entries with keys {A,B} and {B,C}
        /// produce the request A,B,C. ChekCampi fills elencoCampiAssenti, and the result is
        /// whatever it returns. With an empty input list, an empty request is sent.
        /// </summary>
        private bool VerificaEsistenzaCampiChiaveOggettoPrincipale(List<ClsInfoSalvataggio> ListaInfoSalvataggio, out string msgError)
        {
            bool bEsiste = true;
            msgError = string.Empty;

            List<string> elencoCampiAssenti = new List<string>();
            List<string> elencoCampiRichiesti = new List<string>();

            ClsInfoBus bus = new ClsInfoBus();
            foreach (ClsInfoSalvataggio infoSave in ListaInfoSalvataggio)
            {
                // Entries with no keys add nothing to the request.
                if (infoSave.ListCampiValore.Keys != null && infoSave.ListCampiValore.Keys.Count > 0)
                {
                    // Aggiungo alla lista i campi richiesti
                    foreach (string C in infoSave.ListCampiValore.Keys)
                    {
                        // Keeps the first occurrence only, so a name used by several entries is
                        // checked once, in first-seen order.
                        if (!elencoCampiRichiesti.Contains(C))
                        {
                            elencoCampiRichiesti.Add(C);
                        }
                    }
                    
                }
            }

            // Verifico l'esistenza dei campi
            bEsiste = bus.ChekCampi(elencoCampiRichiesti, elencoCampiAssenti);
            // msgError stays empty when every field exists.
            if (!bEsiste)
            {
                // Missing fields X and Y become the single argument "X,Y" for the error
                // description.
                string campiMancanti = string.Join(",", elencoCampiAssenti.ToArray());
                msgError += clsErrori.GetErrorDescription(enumErrore.CAMPIINTEGRAZIONEASSENTI, campiMancanti);
            }

            return bEsiste;
        }

        /// <summary>
        /// Loads the field-number-to-value map for the given business table and keys, scoped by
        /// this document's category and id, then writes it into ValoriCorpo. Any exception,
        /// including a missing idCategoria or idDocumento, is logged through
        /// ClsException.GestException under the name "AssociaCampi" and turns the result into
        /// false. Values already written before the failure are kept.
        /// </summary>
        private bool AssociaCampi(string tabellaBus, int progressivoTipo, string serie, string registro, string codOggettoBus)
        {
            bool esito = true;
            try
            {
                // Keys are field numbers, matched later against CorpoCat.NumCampo.
                Dictionary<int, string> elencoValori = BusSalvataggio.GetAssociazioneCampi(tabellaBus, idCategoria.Value, progressivoTipo, serie, registro, codOggettoBus, idDocumento.Value);
                AggionacampiValori(elencoValori);

            }
            catch (Exception ex)
            {
                esito = false;
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "AssociaCampi");

            }
            return esito;
        }

        /// <summary>
        /// For each incoming pair, every ValoriCorpo entry with the same NumCampo is updated, so
        /// duplicates of a number all receive the value. The order is: raw value, date truncation,
        /// base-table lookup, alphanumeric truncation, then default. The lookup therefore sees the
        /// value after date truncation but before alphanumeric truncation.
        /// </summary>
        private void AggionacampiValori(Dictionary<int, string> elencoValori)
        {
            foreach (KeyValuePair<int, string> item in elencoValori)
            {
                foreach (ValoriCorpoDocumento valCampo in ValoriCorpo)
                {
                    // Entries whose field number is not in the map keep their current value.
                    if (valCampo.CorpoCat.NumCampo.Value == item.Key)
                    {
                        // Valorizzo il valore del corpo
                        valCampo.Valore = item.Value;

                        // Se si tratta di un campo data lo rendo compatibile con gli altri campi data
                        if (valCampo.CorpoCat.Tipo.Equals("D"))
                        {
                            // Date fields fall back to 10 characters when no length is set. A
                            // 19-character value with that default keeps only its first 10
                            // characters.
                            short len = 10;
                            if (valCampo.CorpoCat.Lunghezza.HasValue) { len = valCampo.CorpoCat.Lunghezza.Value; }

                            // Values that already fit are kept whole.
                            if (item.Value.ToString().Length > len)
                            { valCampo.Valore = item.Value.ToString().Substring(0, len); }
                            else { valCampo.Valore = item.Value.ToString(); }

                        }

                        //Se si tratta di campi chiave di tabella base, recupero anche gli altri campi correlati
                        if (valCampo.CorpoCat.ChiavePrimaria)
                        {
                            // Filling a key field also refreshes every other field of the same
                            // base table, so a key value change overwrites those siblings.
                            AggiornaCampiDaTabellaBase(valCampo.CorpoCat.CodTabella.Value, valCampo.CorpoCat.CodCampo.Value, valCampo.Valore, valCampo.CorpoCat.Tipo);
                        }

                        // Verifico l'esistenza della lunghezza
                        if (valCampo.CorpoCat.Tipo.Equals("A"))
                        {
                            // Alphanumeric fields are cut only when a length is defined. A defined
                            // length of 0 turns any value into an empty string, which can then
                            // fall through to the default below.
                            short len = 0;
                            if (valCampo.CorpoCat.Lunghezza.HasValue)
                            {
                                len = valCampo.CorpoCat.Lunghezza.Value;
                                if (item.Value.ToString().Length > len) { valCampo.Valore = item.Value.ToString().Substring(0, len); }
                            }
                        }
                        // Because && binds tighter than ||, this reads as: empty, and either not
                        // alphanumeric or mandatory. An optional alphanumeric field may stay
                        // empty, while any other type or any mandatory field gets ValDefault.
                        if (string.IsNullOrEmpty(valCampo.Valore) && (!valCampo.CorpoCat.Tipo.Equals("A")) ||
                        (string.IsNullOrEmpty(valCampo.Valore) && valCampo.CorpoCat.Obbligatorio))
                        {
                            // ValDefault replaces the empty value as it is, without the length
                            // checks above.
                            valCampo.Valore = valCampo.CorpoCat.ValDefault;
                        }
                    }
                }

            }
        }

        /// <summary>
        /// Looks up the base-table row whose key column equals filtroValore and copies that row's
        /// column values into the other ValoriCorpo entries bound to the same table. The key field
        /// itself is excluded, so its value is not rewritten. Every exception is swallowed, and the
        /// fields then keep whatever was already assigned.
        /// </summary>
        public void AggiornaCampiDaTabellaBase(int codTabella
            , int codCampo
            , string filtroValore
            , string tipo)
        {

            try
            {
                ClsTabellaBase tabella;
                tabella = new ClsTabellaBase(codTabella);
                tabella.ValorizzaClasseTabellaByCodice(codTabella);
                // Resolves the physical column of the key field. The variable is reused below for
                // each linked field.
                string nomeCampoPerRecDT = CorpoTabellaBase.GetNomeCampoByCodiceTabellaCodiceCampo(codTabella, codCampo);

                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = nomeCampoPerRecDT;
                filtro.Operatore = "=";
                // The field's type letter decides how the filter value is typed in the query.
                filtro.Tipo = Tipo.GetTipoGenericByLettera(tipo);
                filtro.Valore = filtroValore;
                lstFiltri.Add(filtro);

                string msgErrore = string.Empty;
                // Runs before the query, and its error text is not inspected.
                tabella.AllineaGestionale(filtroValore, false, out msgErrore);

                DataTable dt = tabella.GetTabellaBase(false, lstFiltri);
                string idTabella = tabella.TestataTB.Descrizione;
                // Only entries whose CodTabella equals codTabella are touched, and an entry with a
                // null CodTabella never matches.
                foreach (var c in this.ValoriCorpo.Where(x => x.CorpoCat.CodTabella == codTabella
                                                            && x.CorpoCat.CodCampo != codCampo))
                {
                    //Assegno il valore ai campi collegati
                    nomeCampoPerRecDT = CorpoTabellaBase.GetNomeCampoByCodiceTabellaCodiceCampo(codTabella, c.CorpoCat.CodCampo.Value);
                    // Only the first row is used. With no rows, or when a linked field's column is
                    // absent from the result, that field keeps its value.
                    if (dt != null && dt.Rows.Count > 0 && dt.Columns.Contains(nomeCampoPerRecDT))
                    {
                        // This compares the culture-formatted text of the cell with a fixed
                        // sentinel, so it matches only when the current culture renders the stored
                        // value in exactly that form. A match is replaced by today's date as a
                        // short date.
                        if (dt.Rows[0][nomeCampoPerRecDT].ToString() == "01/01/1800 00:00:00")
                        {
                            c.Valore = (new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)).ToShortDateString();
                        }
                        else
                        {
                            c.Valore = dt.Rows[0][nomeCampoPerRecDT].ToString();
                        }
                    }
                }
            }
            catch (Exception)
            { }

        }



        /// <summary>
        /// Copies the stored files of the documents chosen by the category and filters into
        /// PathDestinazione. On return, ListaPathFile holds only the bare names of files that were
        /// copied. A failed copy appends a line to msgErrore, but the method still returns true. If
        /// the document query itself reports false, the list is empty and the result is true. An
        /// unexpected exception replaces msgErrore and returns false, and the list then holds
        /// whatever was last assigned to it.
        /// </summary>
        public static bool GetFileByCategoriaInPath(string login, string codDitta, string strAziendaBus
                , int idCategoria
                , List<ClsFiltroGenerico> lstFiltri
                , string PathDestinazione
                , bool bTutti
                , bool bPrimo
                , out List<string> ListaPathFile
                , ref string msgErrore)
        {
            ListaPathFile = new List<string>();

            List<string> ListaPathFileAppo = new List<string>();
            try
            {

                List<Documento> lstDocAss = new List<Documento>();

                if (EntityDinamica.GetPathFileByCategoria(login, codDitta, strAziendaBus, idCategoria, lstFiltri, bTutti, bPrimo, out lstDocAss))
                {
                    // Stored names, replaced later by the names that were actually copied.
                    ListaPathFile = lstDocAss.Select(x => x.nomeFile).ToList();
                    foreach (string s in ListaPathFile)
                    {
                        string srcFile = ClsGestoreFiles.GetPathAssoluto(s, false);
                        // Two sources with the same file name in different folders map to the same
                        // destination. The later copy replaces the earlier one, and the name is
                        // listed twice.
                        string namefile = Path.GetFileName(s);
                        string destFile = Path.Combine(PathDestinazione, namefile);

                        try
                        {
                            // An existing target is made normal first, so a read-only attribute
                            // does not block the delete. Delete errors are ignored and the copy is
                            // still tried.
                            if (ClsGestoreFiles.EsistenzaFile(destFile, false))
                            {
                                ClsGestoreFiles.SetAttributesNormal(destFile);
                                ClsGestoreFiles.DeleteFile(destFile, false);
                            }
                        }
                        catch (Exception exc)
                        {
                        }
                        try
                        {
                            ClsGestoreFiles.CopiaFile(srcFile, destFile);
                            // Only a successful copy adds its name to the result.
                            ListaPathFileAppo.Add(namefile);
                        }
                        catch (Exception ecc)
                        {
                            // The message carries the source path, the target path and the full
                            // exception text, each failure on its own line.
                            msgErrore +=
                                Environment.NewLine +
                                    clsErrori.GetErrorDescription(enumErrore.ERROREASSOCIAZIONE_ESCLUSIVITA_KEYS
                                                                                      , srcFile
                                                                                      , destFile
                                                                                      , ecc.ToString());
                        }

                    }

                    // The caller sees the names of the copied files, not the stored relative
                    // names.
                    ListaPathFile = ListaPathFileAppo;

                }


                return true;

            }
            catch (Exception exc)
            {
                // The message is overwritten, not appended, so earlier per-file lines are lost.
                msgErrore = exc.Message + "/n" + exc.StackTrace;
                return false;
            }


        }

        /// <summary>
        /// Builds one zip at pathZip from all documents chosen by the category and filters. Any
        /// previous archive is deleted first. The first file is written through
        /// ClsZip.ComprimiFile, and each later file is added as a package part. A failed
        /// ComprimiFile returns false with its own msgErrore. ListaPathFile lists the stored names
        /// of all documents found. When the query finds no documents, the old archive is still
        /// removed and no new one is made.
        /// </summary>
        public static bool GetFileByCategoria(string login, string codDitta, string strAziendaBus
                , int idCategoria
                , List<ClsFiltroGenerico> lstFiltri
            , string pathZip
                , bool bTutti
                , bool bPrimo
                , out List<string> ListaPathFile
                , ref string msgErrore)
        {
            ListaPathFile = new List<string>();
            try
            {

                List<Documento> lstDocAss = new List<Documento>();

                if (EntityDinamica.GetPathFileByCategoria(login, codDitta, strAziendaBus, idCategoria, lstFiltri, bTutti, bPrimo, out lstDocAss))
                {
                    // Deletion happens only after the query succeeds, so a failed query leaves an
                    // existing archive untouched.
                    if (ClsGestoreFiles.EsistenzaFile(pathZip, false))
                    {
                        ClsGestoreFiles.DeleteFile(pathZip, false);

                    }

                    ListaPathFile = lstDocAss.Select(x => x.nomeFile).ToList();
                    // True only until the first document has created the archive.
                    bool bAppenddi = true;
                    foreach (Documento d in lstDocAss)
                    {

                        string sFile = ClsGestoreFiles.GetPathAssoluto(d.nomeFile, false);
                        if (bAppenddi == true)
                        {
                            if (!ClsZip.ComprimiFile(sFile, "", pathZip, idCategoria, d.idDocumento, ref msgErrore))
                            {
                                return false;
                            }
                            bAppenddi = false;
                        }
                        else
                        {
                            // Each later document reopens the archive and disposes it at the end
                            // of the block, which writes the added part before the next one.
                            using (Package zip = Package.Open(pathZip, FileMode.OpenOrCreate))
                            {
                                // The part URI is built from the source file name as a relative
                                // URI, so a name that cannot form a valid part URI throws and the
                                // whole method ends with false.
                                var partUriDocument = PackUriHelper.CreatePartUri(new Uri(Path.GetFileName(sFile), UriKind.Relative));
                                // A later file with the same name replaces the part written by an
                                // earlier one.
                                if (zip.PartExists(partUriDocument))
                                {
                                    // Delete the part if already exists
                                    zip.DeletePart(partUriDocument);
                                }
                                // Parts are created with an empty content type and normal
                                // compression.
                                var documentPackagePart = zip.CreatePart(partUriDocument, "", CompressionOption.Normal);
                                using (FileStream fileStream = new FileStream(sFile, FileMode.Open, FileAccess.Read))
                                {
                                    using (Stream dest = documentPackagePart.GetStream())
                                    {
                                        // Streams the source file's bytes straight into the part.
                                        ClsZip.CopyStream(fileStream, dest);
                                    }
                                }
                            }

                        }

                    }

                }

                // Reached after every document has been added.
                return true;

            }
            catch (Exception exc)
            {
                msgErrore = exc.Message + "/n" + exc.StackTrace;
                return false;
            }


        }

        /// <summary>
        /// Removes this document from the folder CodFascicolo after three ordered checks: the
        /// folder must be modifiable, must not be suspended, and, for non-administrators, the user
        /// needs write permission. The suspension flag is only set by IsModificabile, so that call
        /// must come first. A missing row still returns true. Exceptions return false without a
        /// message.
        /// </summary>
        public bool EliminaDaFascicolo(int CodFascicolo)
        {
            try
            {
                bool isSospeso = false;

                // A refusal here returns false without logging an error.
                if (!TestaFascicolo.IsModificabile(CodFascicolo, out isSospeso))
                {
                    return false;
                }

                if (isSospeso)
                {
                    ClsException.GestException(enumErrore.AzioneNonPermessa, enumErrorType.ERRORE);
                    return false;
                }

                if (!ClsFramework.IsAmministratore && !Fascicoli_Testa.IsPermessoUtenteScrittura(CodFascicolo, ClsFramework.Login))
                {
                    ClsException.GestException(enumErrore.UtenteNonAbilitato, enumErrorType.ERRORE);
                    return false;
                }

                // The row is keyed by folder, category and document id.
                CorpoFascicolo corpo = CorpoFascicolo.GetByPkFascicolo(CodFascicolo, idCategoria, idDocumento);
                if (corpo != null)
                {
                    corpo.Delete();
                }
                return true;
            }

            catch (Exception)
            {

                return false;
            }
        }

        /// <summary>
        /// Adds this document to the open lot that matches its category's document type and
        /// grouping class. Each check returns false with err set: file present, not already in any
        /// lot, category associated, lot found, mapping complete, break fields resolvable. An empty
        /// lot adopts this document's break values, while a lot with rows requires them to match.
        /// The user must be enabled and no row may already exist. The row is then inserted and the
        /// lot's modification time is stamped. Exceptions return false with their message.
        /// </summary>
        public bool InsertIntoLotto(out string err)
        {
            err = "";
            try
            {
                int? CodCampoCategoriaRottura1, CodCampoCategoriaRottura2;

                if (string.IsNullOrEmpty(PathCompletoFile))
                {
                    err = "Il documento non ha file associato.";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(PathCompletoFile, true))
                {
                    err = "Il file associato al documento corrente non esiste.";
                    return false;
                }


                int lotti = 0;

                // A document in any lot is refused, not only one in the target lot.
                if (IsInLotto(out lotti))
                {
                    err = "Il  documento corrente risulta essere già associato a lotti.";                       
                    return false;
                }

                ClsCategorieAs CategoriaAssociata = ClsCategorieAs.GetByCodCategoria(idCategoria.Value);
                if (CategoriaAssociata == null)
                {
                    err = "La categoria non è associata a nessuna tipologia documento e, quindi, il documento non è associabile a nessun lotto";
                    return false;
                }

                // Lots are looked up by the document type and grouping class from the category
                // association.
                ClsASLottiTestata lotto = ClsASLottiTestata.GetByTipoDocumentoClasseRagg((int)CategoriaAssociata.CodTipoDocumento, CategoriaAssociata.CodClasseRaggruppamento);
                if (lotto == null)
                {
                    err = "Non esistono lotti aperti che abbiano la stessa tipologia documento e classe di raggruppamento della categoria  pertanto il documento non è associabile al lotto ";
                    return false;
                }
                //Verificare se sn stati mappati tutti i campi della tipologia documento

                ClsAsCategorieDocumentiCorpo_Collection corpo = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(CategoriaAssociata.CodCategoria.Value, true);
                
                string campiMancanti = "";
                // Every field of the document type must be mapped to a category field, and the
                // missing ones are listed in err.
                if (!ClsAsCategorieDocumentiCorpo.ValidaEsistenzaMappatura(CategoriaAssociata, corpo, out campiMancanti))
                {
                    err = "Esistono  campi della tipologia documento non associati alla categoria. " + campiMancanti;
                    return false;
                }

                //verifica della congruenza dei campi di rottura dei due livelli della tipologia documento
                int? idcampoRot1Tipodoc = null;
                int? idcampoRot2Tipodoc = null;
                // The first two fields flagged CampoRottura, in collection order, become break
                // levels 1 and 2. Flags on fields 4, 7 and 9 give level 1 = 4 and level 2 = 7, and
                // field 9 is ignored.
                CorpoTipoDocumento_Collection colTipDoc = CorpoTipoDocumento.GetByCodTipoDocumento((int)CategoriaAssociata.CodTipoDocumento);
                if (colTipDoc != null)
                {
                   List<CorpoTipoDocumento>  ListaRottur = colTipDoc.FindAll(x => x.CampoRottura == true);
                    if (ListaRottur != null)
                    {
                        if (ListaRottur.Count > 0)
                        {

                            idcampoRot1Tipodoc = ListaRottur[0].CodCampo;
                        }
                        if (ListaRottur.Count > 1)
                        {

                            idcampoRot2Tipodoc = ListaRottur[1].CodCampo;
                        }

                    }

                }
                CodCampoCategoriaRottura1 = null;
                string nomeCampoRotturaInCategoria1 = "";
                string descrizioneCampoRotturaInCategoria1 = "";
                // Translates the level-1 type field into the category field's number, name and
                // description. Its err is passed out unchanged.
                if (idcampoRot1Tipodoc.HasValue && !GetInfoCampo(CategoriaAssociata, idcampoRot1Tipodoc, out CodCampoCategoriaRottura1, out nomeCampoRotturaInCategoria1, out descrizioneCampoRotturaInCategoria1, out err))
                {
                    return false;
                }
                CodCampoCategoriaRottura2 = null;
                string nomeCampoRotturaInCategoria2 = "";
                string descrizioneCampoRotturaInCategoria2 = "";
                // Same translation for level 2. It is skipped when the type has fewer than two
                // break fields.
                if (idcampoRot2Tipodoc.HasValue && !GetInfoCampo(CategoriaAssociata, idcampoRot2Tipodoc, out CodCampoCategoriaRottura2, out nomeCampoRotturaInCategoria2, out descrizioneCampoRotturaInCategoria2, out err))
                {
                    return false;
                }


                // Decides between setting the lot's break values and checking against them.
                ClsASLottiCorpo_Collection ElencoRecordDelLotto = ClsASLottiCorpo.GetByLotto((int)lotto.Codice);
                bool LottoConRecord = false;
                if (ElencoRecordDelLotto != null && ElencoRecordDelLotto.Count >0)
                {
                    LottoConRecord = true;
                }
                ValoriCorpoDocumento CampoRottura1 = null;
                ValoriCorpoDocumento CampoRottura2 = null;
                // A ValoriCorpo entry counts only when description, name and field number all
                // match the category field. Otherwise it stays null.
                if (idcampoRot1Tipodoc.HasValue)
                {
                    CampoRottura1 = ValoriCorpo.Find(x => x.CorpoCat.Descrizione == descrizioneCampoRotturaInCategoria1
                                                                                            && x.CorpoCat.Nome == nomeCampoRotturaInCategoria1
                                                                                            && x.CorpoCat.NumCampo == CodCampoCategoriaRottura1.Value);

                    if (CodCampoCategoriaRottura2.HasValue)
                    {
                        CampoRottura2 = ValoriCorpo.Find(x => x.CorpoCat.Descrizione == descrizioneCampoRotturaInCategoria2
                                                                                            && x.CorpoCat.Nome == nomeCampoRotturaInCategoria2
                                                                                            && x.CorpoCat.NumCampo == CodCampoCategoriaRottura2.Value);
                    }
                }

                // The first document of a lot sets its break values. The level-2 value is cleared
                // when there is no second level or no matching entry. The level-1 value is left
                // unchanged when no entry matched. The Update result is not checked.
                if (!LottoConRecord)
                {

                    if (CampoRottura1 != null)
                    {
                        lotto.ValoreCampoRottura = CampoRottura1.Valore;
                    }
                    if (CodCampoCategoriaRottura2.HasValue && CampoRottura2 != null)
                    {
                        lotto.ValoreCampoRottura2 = CampoRottura2.Valore;
                    }
                    else
                    {
                        lotto.ValoreCampoRottura2 = "";
                    }
                    lotto.Update();
                }
                else
                {
                    // A lot that already has rows accepts the document only if each defined break
                    // level matches the stored value.
                    if (idcampoRot1Tipodoc.HasValue)
                    {
                        if (!CheckCampiRotturaEsistenti(CategoriaAssociata, lotto.ValoreCampoRottura, idcampoRot1Tipodoc, descrizioneCampoRotturaInCategoria1, CampoRottura1, out err))
                        {
                            return false;
                        }
                        if (idcampoRot2Tipodoc.HasValue)
                        {
                            if (!CheckCampiRotturaEsistenti(CategoriaAssociata, lotto.ValoreCampoRottura2, idcampoRot2Tipodoc, descrizioneCampoRotturaInCategoria2, CampoRottura2, out err))
                            {
                                return false;
                            }
                        }
                    }
                }

                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out err))
                {
                    return false;
                }

                // Checks the exact lot, category and document key before inserting.
                if (ClsASLottiCorpo.GetByPk(lotto.Codice, CategoriaAssociata.CodCategoria, IdDocumento) != null)
                {
                    err = "Documento già associato al lotto";
                    return false;
                }

                ClsASLottiCorpo corpoAss = new ClsASLottiCorpo();
                corpoAss.CodLotto = lotto.Codice;
                corpoAss.CodCategoria = CategoriaAssociata.CodCategoria;
                // The lot row stores the document id in CodCampo.
                corpoAss.CodCampo = IdDocumento;
                corpoAss.RespintoDaPostel = "";


                // An Insert result of -1 means failure. After a successful insert, the result
                // depends on the lot update, and the inserted row stays even when that update
                // fails.
                if (corpoAss.Insert() != -1)
                {
                    lotto.DataUltimaModifica = DateTime.Now;
                    return lotto.Update() != -1;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;

            }
        }

        /// <summary>
        /// Checks that one document break value matches the value stored on the lot. It loads the
        /// type field to learn its Tipo. A missing field or an empty Tipo fails with an explanatory
        /// err. An integer type compares numerically, so "05" matches "5". Any other type compares
        /// case-insensitively, so "Abc" matches "ABC".
        /// </summary>
        static bool CheckCampiRotturaEsistenti(ClsCategorieAs categoriaAssociata, string lottoValoreCampoRottura,
                                            int? codCampoRottura, string descrizioneCampoRotturaInCategoria,
                                            ValoriCorpoDocumento CampoRottura, out string err)
        {
            err = "";
            CorpoTipoDocumento campoTD = CorpoTipoDocumento.GetByPk((int)categoriaAssociata.CodTipoDocumento, codCampoRottura.Value);
            if (campoTD == null)
            {
                err = "Attenzione non esistono campi rottura per il documento associato. ";
                return false;
            }

            if (String.IsNullOrEmpty(campoTD.Tipo))
            {
                err = "Non si è riusciti a determinare il tipo di un campo di rottura della tipologia documento, pertanto il documento non è associabile. ";
                return false;
            }
            if (campoTD.Tipo == Tipo.GetIntero())
            {
                if (Convert.ToDouble(CampoRottura.Valore) != Convert.ToDouble(lottoValoreCampoRottura))
                {
                    err = " Non è possibile associare il documento a lotti in quanto c'è un'incongruenza in un campo di rottura. "
                    + " Il campo " + descrizioneCampoRotturaInCategoria + " dovrebbe avere valore " + lottoValoreCampoRottura + " affinché il file possa essere associato al lotto.";
                    return false;
                }
            }
            else
            {
                // Lower-casing uses the current culture.
                if (CampoRottura.Valore.ToLower() != lottoValoreCampoRottura.ToLower())
                {
                    err = " Non è possibile associare il documento a lotti in quanto c'è un'incongruenza in un campo di rottura. "
                    + " Il campo " + descrizioneCampoRotturaInCategoria + " dovrebbe avere valore " + lottoValoreCampoRottura + " affinché il file possa essere associato al lotto.";
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Maps a document-type break field to its category field number through the first
        /// ClsASCampiCategorie row. It then reads that field's name and description from
        /// ClsStrutturaProspettive, and both must be non-empty. The out values are reset first, so
        /// on false they are null or empty. When codCampoRottura has no value, it returns true with
        /// empty outputs.
        /// </summary>
        static bool GetInfoCampo(ClsCategorieAs categoriaAssociata, int? codCampoRottura, out int? CodCampoCategoriaRottura, out string nomeCampoRotturaInCategoria, out string descrizioneCampoRotturaInCategoria, out string err)
        {
            err = string.Empty;
            CodCampoCategoriaRottura = null;
            nomeCampoRotturaInCategoria = string.Empty;
            descrizioneCampoRotturaInCategoria = string.Empty;

            if (codCampoRottura.HasValue)
            {
                ClsASCampiCategorie_Collection campiAss = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categoriaAssociata.CodCategoria.Value, codCampoRottura.Value);
                if (campiAss != null && campiAss.Count > 0)
                {
                    // Only the first mapping row is used when several exist.
                    CodCampoCategoriaRottura = campiAss[0].CodCampoCategoria;
                }
                if (!CodCampoCategoriaRottura.HasValue)
                {
                    err = "Non è presente il collegamento tra un campo rottura della tipologia documento e i campi della categoria . ";
                    return false;
                }

                ClsStrutturaProspettive campoCategoria = ClsStrutturaProspettive.GetByCodiceNumCampo(categoriaAssociata.CodCategoria.Value, CodCampoCategoriaRottura.Value);
                if (campoCategoria != null)
                {
                    if (string.IsNullOrEmpty(campoCategoria.Nome))
                    {
                        err = "Non  si è riusciti a ottenere il nome del campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                        return false;
                    }
                    if (string.IsNullOrEmpty(campoCategoria.Descrizione))
                    {
                        err = "Non  si è riusciti a ottenere  la descrizione del campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                        return false;
                    }

                    nomeCampoRotturaInCategoria = campoCategoria.Nome;
                    descrizioneCampoRotturaInCategoria = campoCategoria.Descrizione;
                }
                else
                {
                    err = "Non  si è riusciti a ottenere il campo della categoria  associato ad un campo di rottura della tipologia documento, pertanto il record non è associabile al lotto.";
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Tries to remove each selected document from its lots and returns a text report. The
        /// report starts with a header line and gives one block per document: not visible, not
        /// authorized, failed with DeleteFromLotto's error, or succeeded. Processing continues
        /// after a failure, so one report covers the whole selection.
        /// </summary>
        public static string RimuoviDocDaLotto(List<Documento> _listaDocumentiSel)
        {
            string strErrori = "";
            string recordAssociati = "Elaborazione:" + Environment.NewLine;
            foreach (Documento doc in _listaDocumentiSel)
            {
                // Reset on each pass so one document's error text is not carried to the next.
                strErrori = "";

                // A null result means the user cannot see the document.
                ClsDocumento Documento = GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                string desCatPArziale = ClsCategoria.GetDescrizioneCategoria(doc.idCategoria);


                if (Documento == null)
                {
                    recordAssociati += Environment.NewLine;
                    recordAssociati += "Documento - id:" + doc.idDocumento.ToString() + " non visibile all'utente " + Environment.NewLine;
                }
                else
                {
                    // Documents with no permission are reported and never passed to
                    // DeleteFromLotto.
                    if (Documento.PermessoDoc == ClsStrutture.enumPermessi.Nessuno)
                    {
                        recordAssociati += Environment.NewLine;
                        recordAssociati += "Documento - id:" + Documento.IdDocumento.ToString();
                        recordAssociati +=
                            clsErrori.GetErrorDescription(enumErrore.NON_AUTORIZZATO);
                    }
                    else if (!Documento.DeleteFromLotto(out strErrori))
                    {
                        recordAssociati += Environment.NewLine;
                        recordAssociati += "Documento - id:" + Documento.IdDocumento.ToString() + strErrori;
                    }
                    else
                    {
                        recordAssociati += Environment.NewLine;
                        // On success, any text DeleteFromLotto left in err is included before the
                        // success description.
                        recordAssociati += "Documento - id:" + Documento.IdDocumento.ToString() + strErrori;
                        recordAssociati +=
                            clsErrori.GetErrorDescription(enumErrore.OPERAZIONECORRETTA);
                    }

                }

               
                
   
            }

            return recordAssociati;
        }


      
    
        /// <summary>
        /// Requires the document to be in a lot, that lot to be open and the user to be enabled for
        /// lots, in that order. It then deletes every lot row for this category and document, not
        /// only one lot's row. An exception part way through keeps the rows already deleted and
        /// returns false with the message.
        /// </summary>
        public bool DeleteFromLotto(out string err)
        {
            err = "";
            try
            {
                int codlotti = 0;
                if (!IsInLotto(out codlotti))
                {
                    err = "Il documento non è associato a lotti";
                    return false;
                }
                if (!IsInLottoAperto())
                {
                    err = "Il documento è associato a un lotto chiuso. Impossibile rimuoverlo";
                    return false;
                }

                if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out err))
                {
                    return false;
                }

                List<ClsASLottiCorpo> elencoDaCancellare = ClsASLottiCorpo.GetByCategoriaDocumento(idCategoria.Value, idDocumento.Value);
                // Delete results are not checked.
                foreach (ClsASLottiCorpo corpo in elencoDaCancellare)
                {
                    corpo.Delete();
                }

                return true;
            }
            catch (Exception ex)
            {

                err = ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Returns a map from document id to stored file path for the category's records whose
        /// company column equals the current company code and whose barcode column equals _barcode.
        /// Columns are found by their logical names and queried by their physical names. The result
        /// is null if the category cannot be loaded or any error occurs, including a duplicate id
        /// that makes Dictionary.Add throw. It is empty when nothing matches.
        /// </summary>
        public static Dictionary<int, string> GetListaIdDocumentiNomeFileByBarcode(int _idCategoria, string _barcode, object senderPerGestore)
        {
            Dictionary<int, string> DCdocs = new Dictionary<int, string>();

            try
            {
                ClsCategoria categoria = new ClsCategoria(senderPerGestore);
                if (!categoria.ValorizzaClasseCategoriaByCodice(_idCategoria))
                {
                    return null;
                }
                List<ClsFiltroGenerico> lstFc = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico fcDitta = new ClsFiltroGenerico();
                // The physical column name comes from the category body, so the filter follows the
                // category's own naming.
                CorpoCategoria cor = categoria.GetCorpoByNomeColonna("CodiceDitta");
                fcDitta.NomeFiltro = cor.Nome;
                fcDitta.Tipo = Tipo.GetTipoGenericByLettera(cor.Tipo);
                fcDitta.Operatore = "=";
                fcDitta.Valore = ClsFramework.CodiceDitta;
                lstFc.Add(fcDitta);

                ClsFiltroGenerico fc = new ClsFiltroGenerico();
                CorpoCategoria cor1 = categoria.GetCorpoByNomeColonna("BarcodeNTSP");
                fc.Tipo = Tipo.GetTipoGenericByLettera(cor1.Tipo);
                fc.NomeFiltro = cor1.Nome;
                fc.Operatore = "=";
                fc.Valore = _barcode;
                lstFc.Add(fc);

                // Both filters are combined in one query.
                DataTable dtDoc = categoria.GetRecordCategoria(false, 0, lstFc);

                if (dtDoc != null)
                {
                    CorpoCategoria corpoPath = categoria.GetCorpoByNomeColonna("PathFile");
                    CorpoCategoria corpoId = categoria.GetCorpoByNomeColonna("IdCampo");
                    for (int i = 0; i < dtDoc.Rows.Count; i++)
                    {
                        // The id column's text is converted to int, and a non-numeric id throws
                        // and yields null.
                        DCdocs.Add(Convert.ToInt32(dtDoc.Rows[i][corpoId.Nome].ToString()), dtDoc.Rows[i][corpoPath.Nome].ToString());
                    }
                }
            }
            catch
            {
                DCdocs = null;
            }

            return DCdocs;
        }


        /// <summary>
        /// Returns the last-modification date from EntityDinamica for the same category and filters
        /// used by the file helpers, passing every argument straight through.
        /// </summary>
        public static DateTime GetDataUltMod(string login, string codDitta, string strAziendaBus
                , int idCategoria
                , List<ClsFiltroGenerico> lstFiltri)
        {

            return EntityDinamica.GetDataULtMod(login,
                                                codDitta,
                                                strAziendaBus,
                                                idCategoria,
                                                lstFiltri);


        }

        /// <summary>
        /// Zips only the first document found for the category and filters. Its file is downloaded
        /// under PATH_APPLICAZIONE\App and compressed into pathZip under the document's file name
        /// plus ".zip". For example, folder D:\Export and name Doc1 give D:\Export\Doc1.zip. An
        /// existing archive is replaced, and the temporary file is deleted after a successful
        /// compression. The zip path is returned on success and an empty string otherwise, with
        /// msgErrore overwritten on errors.
        /// </summary>
        public static string setZipByCategoria(string login, string codDitta, string strAziendaBus
                , int idCategoria
                , List<ClsFiltroGenerico> lstFiltri
                , string pathZip
                , ref string msgErrore)
        {
            string sFiletemp = "";
            string pathZipOut = "";
            string nomeFile = "";
            try
            {
                List<int> lstDoc = GetListaDocumenti(idCategoria, lstFiltri);
                if (lstDoc != null && lstDoc.Count > 0)
                {
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, lstDoc[0]);
                    nomeFile = doc.getNomeFile(false);
                    string pathApp = ClsFramework.PATH_APPLICAZIONE + @"\App";
                    // The download result is ignored. Success is judged only by whether a
                    // temporary path came back.
                    doc.DowloadFileInPath(pathApp, out sFiletemp, false);

                    if (sFiletemp.Trim().Length > 0)
                    {
                        pathZip = Path.Combine(pathZip, nomeFile + ".zip");
                        try
                        {
                            if (ClsGestoreFiles.EsistenzaFile(pathZip, false))
                            {
                                ClsGestoreFiles.DeleteFile(pathZip, false);
                            }
                            // When compression fails, the return value stays empty and msgErrore
                            // holds whatever ComprimiFile wrote.
                            if (ClsZip.ComprimiFile(sFiletemp, "", pathZip, idCategoria, lstDoc[0], ref msgErrore))
                            {
                                pathZipOut = pathZip;

                                try
                                {
                                    // Failure to remove the temporary file does not affect the
                                    // result.
                                    ClsGestoreFiles.DeleteFile(sFiletemp, false);

                                }
                                catch (Exception)
                                {

                                }
                            }
                        }
                        catch (Exception exc)
                        {
                            msgErrore = exc.Message + "/n" + exc.StackTrace;
                        }
                    }
                    else
                    {
                        // Caught by the outer handler, which records it in msgErrore, and the
                        // method returns an empty string.
                        throw new Exception("Nessun file archiviato");
                    }
                }
                else
                {
                    throw new Exception("Nessun file archiviato");
                }


            }
            catch (Exception exc)
            {
                msgErrore = exc.Message + "/n" + exc.StackTrace;
            }

            return pathZipOut;
        }

        #region "Metodi Local"

        /// <summary>
        /// Downloads the file of every document found for the category and filters into
        /// pathDowload. Each failed download appends one line naming the file to msgErrore, and the
        /// loop continues. The return value is the empty string on every path, so callers learn the
        /// outcome only from msgErrore.
        /// </summary>
        public static string setDowloadByCategoria(string login, string codDitta, string strAziendaBus
                , int idCategoria
                , List<ClsFiltroGenerico> lstFiltri
                , string pathDowload
                , ref string msgErrore)
        {
            string sFiletemp = "";
            string pathZipOut = "";
            string nomeFile = "";
            try
            {
                List<int> lstDoc = GetListaDocumenti(idCategoria, lstFiltri);
                if (lstDoc != null && lstDoc.Count > 0)
                {
                    foreach (int idDoc in lstDoc)
                    {

                        ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, idDoc);
                        nomeFile = doc.getNomeFile(false);
                        // The document's file name is read before the download so the error line
                        // can name it.
                        if (!doc.DowloadFileInPath(pathDowload, out sFiletemp, false))
                        {
                            msgErrore = msgErrore + "File: '" + nomeFile + "' non scaricato" + Environment.NewLine;
                        }


                    }

                }
                else
                {
                    // An empty result is reported through the outer handler as a message in
                    // msgErrore.
                    throw new Exception("Nessun file archiaviato");
                }

            }
            catch (Exception exc)
            {
                // Replaces msgErrore, so an exception during the loop discards the per-file lines
                // gathered so far.
                msgErrore = exc.Message + "/n" + exc.StackTrace;
            }

            return pathZipOut;
        }

        #endregion

    }

}
