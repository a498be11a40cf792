/*
 * Builds a ClsDocumento for one document of a category, either from its stored record or, for id
 * 0, from the category's field defaults, and also supports that model with rule-based file naming,
 * Outlook mail mapping, barcode checks and document id lists. GetDocumentoById loads the category
 * and reads exactly one record filtered by company code and IdCampo. It converts each field
 * through GetValoreByTipo, then adds lock, permission, e-invoice, folder, history and protocol
 * information. VerificaMappaturaBarcode validates a barcode against a mapping, and
 * EstraiDatiDaBarcode runs that check itself before copying substrings into the values already
 * loaded in ValoriCorpo. The GetListaDocumenti overloads pass fixed defaults down the chain until
 * the five-argument overload is reached.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model.DB;
using System.Net.Mail;
using System.Net.Mime;
using Lanveren.BusinessObject.Utilities;
using Newtonsoft.Json.Linq;
using System.IO;
using System.Web;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Returns null if the category cannot be loaded, if no single record matches, if a lock
        /// column cannot be read, or if an exception occurs. With codDocumento 0 it builds an
        /// unsaved document from defaults, and a record the user may not see yields a placeholder
        /// instead.
        /// </summary>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, string codiceDitta, bool bMessaggi, ClsOutlook _objOutlook, bool bLog)
        {
            try
            {
                string nomeCategoria = string.Empty;
                string descrizioneCategoria = string.Empty;
                DataTable dt_Categoria = null;

                // If the category does not load, null is returned before any message is raised,
                // even when bMessaggi is true.
                ClsCategoria cat = new ClsCategoria(senderStatico);
                if (!cat.ValorizzaClasseCategoriaByCodice(codCategoria))
                    return null;

                nomeCategoria = cat.TestataCAT.Descrizione;

                // Only existing documents are queried. Both filters take their name and type
                // letter from the category's own field definitions, so the query matches the
                // category's column naming, and the two filters are joined with AND.
                if (codDocumento != 0)
                {
                    List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                    ClsFiltroGenerico filtro1 = new ClsFiltroGenerico();
                    CorpoCategoria corpoSostituzione = cat.GetCorpoByNomeColonna("CodiceDitta");
                    filtro1.NomeFiltro = corpoSostituzione.Nome;
                    filtro1.Tipo = Tipo.GetTipoGenericByLettera(corpoSostituzione.Tipo);
                    filtro1.Operatore = "=";
                    filtro1.Valore = codiceDitta;
                    lstFiltri.Add(filtro1);
                    ClsFiltroGenerico filtro2 = new ClsFiltroGenerico();
                    CorpoCategoria corpoSostituzionenumerico = cat.GetCorpoByNomeColonna("IdCampo");
                    filtro2.Tipo = Tipo.GetTipoGenericByLettera(corpoSostituzionenumerico.Tipo);
                    filtro2.NomeFiltro = corpoSostituzionenumerico.Nome;
                    filtro2.Operatore = "=";
                    filtro2.Valore = codDocumento.ToString();
                    lstFiltri.Add(filtro2);
                    dt_Categoria = cat.GetRecordCategoria(false, 0, lstFiltri, " AND ", null);
                    // Exactly one row is expected. Zero rows raises E1757 only when bMessaggi is
                    // true, while more than one row raises E2022 whatever bMessaggi says; both
                    // cases return null.
                    if (dt_Categoria.Rows.Count <= 0)
                    {
                        if (bMessaggi)
                        {
                            ClsException.GestException(enumErrore.E1757, enumErrorType.ERRORE, nomeCategoria);
                        }
                        return null;
                    }
                    else if (dt_Categoria.Rows.Count > 1)
                    {
                        ClsException.GestException(enumErrore.E2022, enumErrorType.ERRORE);
                        return null;
                    }
                }

                ClsDocumento doc = new ClsDocumento(senderStatico);
                doc.IdDocumento = codDocumento;
                doc.IdCategoria = codCategoria;
                if (doc.idCategoria != null)
                {
                    // The category is loaded again into a separate object to copy versioning,
                    // encryption and protocol-change flags; protocol type and series are copied
                    // only when they are not null.
                    ClsCategoria catTmp = new ClsCategoria(senderStatico);
                    catTmp.ValorizzaClasseCategoriaByCodice(doc.idCategoria.Value);
                    doc.gestisciRevisioni = catTmp.TestataCAT.Versioning;

                    if (catTmp.TestataCAT.TipoProtocollo != null)
                        doc.TipoProtocollo = catTmp.TestataCAT.TipoProtocollo;
                    if (catTmp.TestataCAT.SerieProtocollo != null)
                        doc.SerieProtocollo = catTmp.TestataCAT.SerieProtocollo;
                    doc.AmmettiCambioProtocollo = catTmp.TestataCAT.AmmettiCambioProtocollo;
                    doc.IsCategoriaCriptata = catTmp.TestataCAT.DocumentiCriptati;
                }

                List<ValoriCorpoDocumento> listTMP = new List<ValoriCorpoDocumento>();
                // One value is created per category field, in CorpoCAT order. A new document takes
                // ValDefault, and an existing one takes the row column named after the field,
                // normalised by type, so an integer column holding "007" becomes "7".
                foreach (CorpoCategoria corpoTMP in cat.CorpoCAT)
                {
                    ValoriCorpoDocumento valoreTMP = new ValoriCorpoDocumento(senderStatico);
                    if (codDocumento == 0)
                    {
                        valoreTMP.Valore = corpoTMP.ValDefault;
                    }
                    else
                    {
                        valoreTMP.Valore = GetValoreByTipo(corpoTMP.Tipo, dt_Categoria.Rows[0][corpoTMP.Nome].ToString());
                    }
                    // A value equal to the literal 01/01/1800 is replaced by today's date as a
                    // short date in the current culture, so the time is always midnight.
                    if (valoreTMP.Valore == "01/01/1800")
                    {
                        valoreTMP.Valore = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();
                    }

                    valoreTMP.CorpoCat = corpoTMP;
                    listTMP.Add(valoreTMP);
                }

                doc.ValoriCorpo = listTMP;

                if (codDocumento != 0)
                {
                    // Only saved documents carry timestamps, and a value that cannot be parsed
                    // here falls to the outer catch, which returns null.
                    doc._DataCreazioneCompleto = Convert.ToDateTime(dt_Categoria.Rows[0]["DataCreazione"].ToString());
                    doc._DataUltimaModificaCompleto = Convert.ToDateTime(dt_Categoria.Rows[0]["DataUltimaModifica"].ToString());
                }

                try
                {
                    // Each column read below has its own try, so the message can name the column
                    // that was missing or could not be parsed. Any failure aborts with null, and
                    // the null check skips all of them for new documents.
                    if (dt_Categoria != null && dt_Categoria.Rows.Count > 0)
                    {
                        doc.IsFirmato = dt_Categoria.Rows[0]["FirmaDigitale"].ToString().Equals("S");
                        doc.IsXmlFirmato = doc.IsXmlFileFirmato(doc.PathCompletoFile);
                    }
                }
                catch (Exception ex)
                {
                    if (bMessaggi)
                    {
                        ClsException.GestException(enumErrore.E396, enumErrorType.ERRORE, "FirmaDigitale");
                    }
                    return null;
                }


                string strUtente = string.Empty;
                string strPath = string.Empty;
                string strData = string.Empty;

                try
                {
                    if (dt_Categoria != null && dt_Categoria.Rows.Count > 0)
                    {
                        // The extracted-file user is trimmed, but the path read next is kept
                        // exactly as stored.
                        strUtente = dt_Categoria.Rows[0]["UtenteFileEstratto"].ToString().Trim();
                    }
                }
                catch (Exception ex)
                {
                    if (bMessaggi)
                    {
                        ClsException.GestException(enumErrore.E396, enumErrorType.ERRORE, "UtenteFileEstratto");
                    }
                    return null;
                }

                try
                {
                    if (dt_Categoria != null && dt_Categoria.Rows.Count > 0)
                    {
                        strPath = dt_Categoria.Rows[0]["PathFileEstratto"].ToString();
                    }
                }
                catch (Exception ex)
                {
                    if (bMessaggi)
                    {
                        ClsException.GestException(enumErrore.E396, enumErrorType.ERRORE, "PathFileEstratto");
                    }
                    return null;
                }

                try
                {
                    if (dt_Categoria != null && dt_Categoria.Rows.Count > 0)
                    {
                        // Dots become colons before parsing, so a stored "10.30.00" time reads as
                        // "10:30:00". Only the date part survives ToShortDateString, and when it
                        // is converted back below, dataFileEstratto holds midnight of that day.
                        DateTime temp = Convert.ToDateTime(dt_Categoria.Rows[0]["DataFileEstratto"].ToString().Replace(".", ":"));
                        strData = temp.ToShortDateString();
                    }
                }
                catch (Exception ex)
                {
                    if (bMessaggi)
                    {
                        ClsException.GestException(enumErrore.E396, enumErrorType.ERRORE, "DataFileEstratto");
                    }
                    return null;
                }

                // A document counts as extracted and locked only when user, path and date are all
                // non-empty; otherwise the lock fields keep their initial values.
                if (!string.IsNullOrEmpty(strUtente) && !string.IsNullOrEmpty(strPath) && !string.IsNullOrEmpty(strData))
                {
                    doc.isLockFileEstratto = true;
                    doc.utenteFileEstratto = strUtente;
                    doc.dataFileEstratto = Convert.ToDateTime(strData);
                    doc.pathCartellaEstratti = strPath;
                }

                if (codDocumento != 0)
                {
                    #region CONTROLLO PERMESSO
                    bool isVisibileSoloSuoDoc = false;
                    // GetPermessoDocumento fills doc.permessoDoc. The ref flag is filled as well
                    // but is not read again in this method.
                    GetPermessoDocumento(codCategoria, doc, ref isVisibileSoloSuoDoc);
                    // When access is forbidden and the global bypass is off, the caller gets a
                    // blank document built for id 0, stamped with the real id and Vietato. It
                    // carries default values instead of the record's, skips the rest of the
                    // loading and skips the GDPR log.
                    if (!ClsFramework.IsBypassControlliDocFascicoli && doc.permessoDoc == ClsStrutture.enumPermessi.Vietato
                        && codDocumento > 0)
                    {
                        ClsDocumento docTMP = ClsDocumento.GetDocumentoById(codCategoria, 0, bLog);
                        docTMP.IdDocumento = codDocumento;
                        docTMP.permessoDoc = ClsStrutture.enumPermessi.Vietato;
                        if (bMessaggi)
                        {
                            ClsException.GestException(enumErrore.E2989, enumErrorType.ERRORE);
                        }
                        return docTMP;
                    }
                    #endregion

                    // Bus information and folder links are loaded only for saved documents; new
                    // ones get empty objects in the else branch.
                    doc.BusSalvataggio = ClsInfoBus.Get(codDocumento, codCategoria);
                    doc.Fascicolo = CorpoFascicolo.GetByDocumento(codCategoria, codDocumento);

                    #region IS_FE
                    // IsFE becomes true when an e-invoice console record exists for this category
                    // and document pair.
                    ClsFE_Consolle docFE = new ClsFE_Consolle();
                    docFE = docFE.GetByPkDocumento(doc.idCategoria, doc.idDocumento);
                    doc.IsFE = docFE != null;
                    #endregion

                    #region IS_PEC_FE_PASSIVA
                    ClsFE_Consolle_Notifiche_Passive_Collection notPecFE = new ClsFE_Consolle_Notifiche_Passive_Collection();
                    // IsPecFE_Passiva is true whenever the lookup returns any collection object,
                    // not depending on how many items it holds.
                    notPecFE = ClsFE_Consolle_Notifiche_Passive.GetByPkDocumento(doc.idCategoria, doc.idDocumento);
                    doc.IsPecFE_Passiva = notPecFE != null;
                    #endregion

                    #region FE_PASSIVA
                    if (!doc.isFE)
                    {
                        // A document that is not an e-invoice is marked as a passive invoice when
                        // its category equals the configured passive category. A null setting is
                        // compared as 0.
                        ClsParametri sett = ClsParametri.GetRecordParametri();
                        if (doc.idCategoria == (sett.idCategoriaFePassive ?? 0))
                        {
                            doc.IsFEPassiva = true;
                        }
                    }
                    #endregion

                    #region IS_FE_ARC_MANUALE
                    // Both flags are reset first, so they stay false unless a console record was
                    // found above. Manual archiving means TipoArchiviazione "M".
                    doc.isFE_Arc_Manuale = false;
                    doc.IsFE_Stato_Modificabile = false;
                    if (doc.isFE)
                    {
                        doc.isFE_Arc_Manuale = docFE.TipoArchiviazione == "M"; /*Documento aggiunto a mano*/
                        #region Parametro Stato_Fatture_Elettroniche
                        string paramStatoFE = "";
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.Stato_Fatture_Elettroniche, ClsFramework.CodiceDitta, ClsFramework.Login, out paramStatoFE))
                        {
                            // The status is editable only when the Stato_Fatture_Elettroniche
                            // parameter reads "S" (trimmed, case-insensitive) and the console
                            // status code is ARC or FIR.
                            if (paramStatoFE.Trim().ToLower() == "S".ToLower())
                            {
                                doc.IsFE_Stato_Modificabile = (docFE.StatoCodice == "ARC" || docFE.StatoCodice == "FIR");
                            }
                        }
                        #endregion
                    }
                    #endregion

                    #region IS_FE_SDI
                    // Runs after the flags above, so a document marked as e-invoice only by a
                    // notification record keeps isFE_Arc_Manuale and IsFE_Stato_Modificabile
                    // false.
                    if (!doc.IsFE)
                    {
                        ClsFE_Consolle_Notifiche docFESDI = new ClsFE_Consolle_Notifiche();
                        docFESDI = docFESDI.GetByPkDocumento(doc.idCategoria, doc.idDocumento);
                        doc.IsFE = docFESDI != null;
                    }
                    #endregion

                    if (dt_Categoria != null && dt_Categoria.Rows.Count > 0)
                    {
                        // When no original file name is stored but a path is, the name is taken
                        // from the path and written into the NomeFileOriginale field value, not
                        // into the table.
                        if (dt_Categoria.Rows[0]["NomeFileOriginale"].ToString().Trim().Equals(string.Empty) &&
                            !dt_Categoria.Rows[0]["PathFile"].ToString().Trim().Equals(string.Empty))
                        {
                            string nomeFile = "";
                            ClsGestoreFiles.TrovaNomeFileInPath(dt_Categoria.Rows[0]["PathFile"].ToString().Trim(), out nomeFile);
                            doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomeFile;
                        }
                    }
                }
                else
                {
                    // A new document gets an empty bus info object and an empty folder collection.
                    // The Outlook object is stored before ValorizzaByOutlook, which reads it from
                    // the document.
                    doc.BusSalvataggio = new ClsInfoBus();
                    doc.Fascicolo = new CorpoFascicoli_Collection();
                    doc.objOutlook = _objOutlook;
                    if (doc.objOutlook != null)
                    {
                        ValorizzaByOutlook(codCategoria, _objOutlook, doc);
                    }
                }

                // "S" in the Storicizzato field, trimmed and case-insensitive, marks the document
                // as historicised. The backup code is copied only when the "Codice backup" field
                // is non-empty.
                ValoriCorpoDocumento campo_Storicizzato = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Storicizzato"));
                if (campo_Storicizzato != null && !string.IsNullOrEmpty(campo_Storicizzato.Valore) && campo_Storicizzato.Valore.Trim().ToLower() == "S".ToLower())
                {
                    doc.isStoricizzato = true;
                    ValoriCorpoDocumento campo_backup = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Codice backup"));
                    if (!string.IsNullOrEmpty(campo_backup.Valore))
                    {
                        doc.codBAkUP = campo_backup.Valore;
                    }
                }

                if (doc.idDocumento == 0)
                {
                    // A new document shows the category's protocol type and series in its own
                    // fields, so they carry the values copied from the category above.
                    doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = doc.TipoProtocollo;
                    doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = doc.SerieProtocollo;
                }

                // A GDPR view event is logged only for saved documents and only when bLog is true.
                if (doc.idDocumento > 0 && bLog)
                {
                    ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.VISUALIZZAZIONE, doc.IdCategoria.Value, doc.idDocumento.Value);
                }

                return doc;
            }
            catch (Exception ex)
            {
                // Any unexpected failure is reported with the full exception text and null is
                // returned, even when bMessaggi is false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDocumentoById");
                return null;
            }
        }

        /// <summary>
        /// Returns true without touching the table when the category has no naming rules. Otherwise
        /// each row gets a temporary document built from its columns, and its computed name goes
        /// into NomeFileOriginaleRegola. The table needs IdCampo as int, that target column and one
        /// column per category field. On error, strErrore gets the text and false is returned, and
        /// rows handled before the error keep their new names.
        /// </summary>
        public static bool GetNomeFileconRegola(int codCategoria, ref DataTable dt_CategoriaCompleta, ref string strErrore)
        {
            try
            {
                List<ClsRegolaNomeFile> lstRegole = ClsRegolaNomeFile.GetRegolaFile(codCategoria);
                if (lstRegole == null)
                    return true;
                if (lstRegole.Count == 0)
                    return true;

                ClsCategoria cat = new ClsCategoria(senderStatico);
                cat.ValorizzaClasseCategoriaByCodice(codCategoria);
                //CREA TUTTI I CORPO
                foreach (DataRow dr in dt_CategoriaCompleta.Rows)
                {
                    ClsDocumento doc = new ClsDocumento(senderStatico);
                    doc.IdDocumento = (int)dr["IdCampo"];
                    doc.IdCategoria = codCategoria;
                    List<ValoriCorpoDocumento> listTMP = new List<ValoriCorpoDocumento>();
                    foreach (CorpoCategoria corpoTMP in cat.CorpoCAT)
                    {
                        ValoriCorpoDocumento valoreTMP = new ValoriCorpoDocumento(senderStatico);
                        valoreTMP.Valore = GetValoreByTipo(corpoTMP.Tipo, dr[corpoTMP.Nome].ToString());
                        if (valoreTMP.Valore == "01/01/1800")
                        {
                            // Here the placeholder date becomes today at midnight formatted
                            // "yyyy/MM/dd HH:mm:ss", not the short date that GetDocumentoById
                            // uses.
                            valoreTMP.Valore = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToString("yyyy/MM/dd HH:mm:ss");
                        }
                        valoreTMP.CorpoCat = corpoTMP;
                        listTMP.Add(valoreTMP);
                    }

                    doc.ValoriCorpo = listTMP;
                    // The rule-based name comes from getNomeFile on the temporary document, whose
                    // field values were just set from this row.
                    string nomeFile = doc.getNomeFile(true, true);
                    dr["NomeFileOriginaleRegola"] = nomeFile;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNomeFileconRegola");
                return false;
            }
        }

        /// <summary>
        /// Writes the message id and origin id fields, then maps each property of the stored
        /// Outlook object to category field numbers, using the mapping details for this category
        /// and mail Tipo. Type and properties come from documento.objOutlook, so that must be set
        /// before the call.
        /// </summary>
        public static void ValorizzaByOutlook(int codCategoria, ClsOutlook _objOutlook, ClsDocumento documento)
        {
            documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID email")).Valore = _objOutlook.IdMsgOutlook;
            documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID email origine")).Valore = _objOutlook.X_Riferimento_Message_ID;
            ClsOutlook_Mappatura_Dettaglio_Collection lstDett = ClsOutlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(codCategoria, documento.objOutlook.Tipo);

            Dictionary<int, string> dictCampiValori = new Dictionary<int, string>();
            List<string> lstTmp = documento.objOutlook.GetProperties();
            foreach (string nomeProprieta in lstTmp)
            {
                // Property names are matched after trimming and lower-casing both sides, so
                // "Subject " and "subject" select the same mapping.
                List<ClsOutlook_Mappatura_Dettaglio> lstCampiCategoriaDett = lstDett.FindAll(x => x.CampoOutlook != null && x.CampoOutlook.Trim().ToLower() == nomeProprieta.Trim().ToLower());
                // FindAll returns an empty list, never null, so the value is read for every
                // property; properties with no mapping simply add nothing.
                if (lstCampiCategoriaDett != null)
                {
                    string sValOutlook = documento.objOutlook.GetPropertyValue(nomeProprieta);
                    foreach (ClsOutlook_Mappatura_Dettaglio campo in lstCampiCategoriaDett)
                    {
                        // Dictionary.Add throws when two mappings target the same field number.
                        // That exception is not caught here and reaches the caller, and
                        // GetDocumentoById turns it into null.
                        dictCampiValori.Add(campo.numCampoCategoria, sValOutlook);
                    }
                }
            }

            // The collected values are applied to the document's fields keyed by field number.
            documento.AggionacampiValori(dictCampiValori);
        }

        /// <summary>The barcode read from the file the document is archived from (set by the SDK's barcode archiving).</summary>
        public string ValoreBarcode { get; set; }

        public static bool VerificaMappaturaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode)
        {
            // Shorthand that always shows error messages.
            return VerificaMappaturaBarcode(iCodiceCategoria, iCodiceMappatura, collBarcode, strBarcode, true);
        }

        /// <summary>
        /// Checks every mapping entry in order and returns false at the first failure. Each entry
        /// needs a positive length and a non-negative start. A "C" entry requires the barcode
        /// substring to equal its fixed Valore, and an "A" entry requires the target field to be
        /// long enough and the substring to be valid for the field's type. Other TipoDato values
        /// get only the start and length checks.
        /// </summary>
        public static bool VerificaMappaturaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode, bool bVisualizzaMsg)
        {
            try
            {
                TestaCategoria testataCategoria = TestaCategoria.GetByPk(iCodiceCategoria);
                if (testataCategoria == null)
                {
                    if (bVisualizzaMsg)
                    {
                        ClsException.GestException(enumErrore.E2609, enumErrorType.ERRORE);
                    }
                    return false;
                }
                if (collBarcode == null || collBarcode.Count == 0)
                {
                    if (bVisualizzaMsg)
                    {
                        ClsException.GestException(enumErrore.E1421, enumErrorType.ERRORE);
                    }
                    return false;
                }

                foreach (CorpoMappaturaBarcode corpoMappatura in collBarcode)
                {
                    // Verifica che i valori siano coerenti
                    if (corpoMappatura.Lunghezza <= 0)
                    {
                        if (bVisualizzaMsg)
                        {
                            ClsException.GestException(enumErrore.E2208, enumErrorType.ERRORE, corpoMappatura.Note);
                        }
                        return false;
                    }
                    if (corpoMappatura.Inizio < 0)
                    {
                        if (bVisualizzaMsg)
                        {
                            ClsException.GestException(enumErrore.E2208, enumErrorType.ERRORE, corpoMappatura.Note);
                        }
                        return false;
                    }

                    if (corpoMappatura.TipoDato == "C")
                    {
                        try
                        {
                            // Substring throws when start plus length passes the barcode's end;
                            // the catch maps that to E2481. For example, barcode "AB12" with
                            // Inizio 2 and Lunghezza 5 fails this way.
                            if (!strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza)).Equals(corpoMappatura.Valore))
                            {
                                if (bVisualizzaMsg)
                                {
                                    ClsException.GestException(enumErrore.E726, enumErrorType.ERRORE, corpoMappatura.Valore);
                                }
                                return false;
                            }
                        }
                        catch
                        {
                            if (bVisualizzaMsg)
                            {
                                ClsException.GestException(enumErrore.E2481, enumErrorType.ERRORE, Convert.ToString(corpoMappatura.Lunghezza), Convert.ToString(corpoMappatura.Inizio));
                            }
                            return false;
                        }
                    }
                    else if (corpoMappatura.TipoDato == "A")
                    {
                        // The category is reloaded for every "A" entry. A CodCampo with no
                        // matching field leads to the outer catch, which reports the failure even
                        // when bVisualizzaMsg is false.
                        ClsCategoria cat = new ClsCategoria(senderStatico);
                        cat.ValorizzaClasseCategoriaByCodice(iCodiceCategoria);
                        CorpoCategoria corpoCat = cat.CorpoCAT.Find(c => c.NumCampo == corpoMappatura.CodCampo);

                        if (corpoCat.Lunghezza < corpoMappatura.Lunghezza)
                        {
                            if (bVisualizzaMsg)
                            {
                                ClsException.GestException(enumErrore.E1340, enumErrorType.ERRORE, corpoCat.Descrizione, corpoCat.Lunghezza.ToString(), corpoMappatura.Lunghezza.ToString());
                            }
                            return false;
                        }
                        try
                        {
                            // Example: barcode "AB12345" with Inizio 2 and Lunghezza 5 gives
                            // "12345". That value needs a field of length at least 5 and must pass
                            // ValidaDefaultTipo for the field's type.
                            string valoreGDE = strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza));
                            if (!Tipo.ValidaDefaultTipo(corpoCat.Tipo, valoreGDE))
                            {
                                if (bVisualizzaMsg)
                                {
                                    ClsException.GestException(enumErrore.E907, enumErrorType.ERRORE, valoreGDE);
                                }
                                return false;
                            }
                        }
                        catch
                        {
                            if (bVisualizzaMsg)
                            {
                                ClsException.GestException(enumErrore.E1111, enumErrorType.ERRORE, strBarcode, Convert.ToString(corpoMappatura.Lunghezza), Convert.ToString(corpoMappatura.Inizio));
                            }
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VerificaMappaturaBarcode");
                return false;
            }
        }

        /// <summary>
        /// Validates with messages shown, then copies each "A" entry's substring into the matching
        /// field of this document. ValoriCorpo must already be filled, for example by
        /// GetDocumentoById. If validation fails, nothing is copied and true is still returned;
        /// false comes only from an exception, such as a CodCampo with no field value.
        /// </summary>
        public bool EstraiDatiDaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode)
        {
            try
            {
                if (VerificaMappaturaBarcode(iCodiceCategoria, iCodiceMappatura, collBarcode, strBarcode))
                {
                    foreach (CorpoMappaturaBarcode corpoMappatura in collBarcode)
                    {
                        if (corpoMappatura.TipoDato == "A")
                        {
                            //Ricerco il campo tra i valori
                            ValoriCorpoDocumento campoTMP = this.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == corpoMappatura.CodCampo);
                            // The same Inizio and Lunghezza that passed validation are reused, so
                            // this substring stays within the barcode's bounds.
                            string valoreGDE = strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza));
                            campoTMP.Valore = valoreGDE;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EstraiDatiDaBarcode");
                return false;
            }
        }

        /// <summary>
        /// Normalises a column's text by the field's type letter. Integers lose leading zeros
        /// ("0042" gives "42"), decimals and dates are reformatted in the current culture with the
        /// time dropped, and other types pass through unchanged. Failed conversions, such as an
        /// empty string for an integer, are reported and return null.
        /// </summary>
        private static string GetValoreByTipo(String tipo, string valoreDataTable)
        {
            try
            {
                if (tipo.Equals(Tipo.GetIntero()))
                {
                    return Convert.ToInt32(valoreDataTable).ToString();
                }
                else if (tipo.Equals(Tipo.GetVirgolaMobile()))
                {
                    return Convert.ToDouble(valoreDataTable).ToString();
                }
                else if (tipo.Equals(Tipo.GetData()))
                {
                    return Convert.ToDateTime(valoreDataTable).ToShortDateString();
                }
                return valoreDataTable;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetValoreByTipo");
                return null;
            }
        }

        public static List<int> GetListaDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            // A category code of zero or less returns null instead of a list; otherwise the
            // filters are combined with AND.
            if (codCategoria > 0)
            {
                return GetListaDocumenti(codCategoria, lstFiltri, " AND ");
            }
            else
            {
                return null;
            }
        }

        public bool IsEsisteFileScaricato(string pathCartellaEstratti)
        {
            // The expected file name comes from getNomeFile on this document, joined to the given
            // folder.
            if (ClsGestoreFiles.EsistenzaFile(Path.Combine(pathCartellaEstratti, this.getNomeFile()), false))
            {
                return true;
            }
            return false;
        }

        public static List<int> GetAllListaDocumentiByCodDitta(int codCategoria, string CodiceDitta)
        {
            // Delegates the lookup of every document id in the category for the company code to
            // EntityDinamica.
            return EntityDinamica.GetListaIdDoc(true, "", CodiceDitta, codCategoria, null);
        }

        public static List<int> GetListSort(List<int> lstIdDocNotSort, int idCategoria, int idNumCapOrdinamento)
        {
            // Sorting is done by EntityDinamica, using the field number given as the sort key.
            return EntityDinamica.GetListSort(lstIdDocNotSort, idCategoria, idNumCapOrdinamento);
        }

        /// <summary>
        /// Questo NON metodo effettua ordinamento!
        /// </summary>
        public static List<int> GetListaDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR)
        {
            // Revision filtering is switched on by default in this overload.
            return GetListaDocumenti(codCategoria, lstFiltri, TipoFiltroAndOR, true);
        }


        /// <summary>
        /// Questo NON metodo effettua ordinamento!
        /// </summary>
        public static List<int> GetListaDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bAttivaFiltriRevisione)
        {
            // Passes false as the last argument of the five-parameter overload, which does the
            // actual lookup.
            return GetListaDocumenti(codCategoria, lstFiltri, TipoFiltroAndOR, bAttivaFiltriRevisione, false);
        }
    }
}
