/*
 * Exposes SDK entry points that log a user into a company, then find, version, create, update,
 * read or delete archived documents through ClsDocumento. The first group starts from the save
 * data of a business object (ClsBusSalvataggio): it checks the mapping, then searches the
 * documents linked to that object and can replace their file. The second group takes a company
 * code and a user, calls InitFunzioniGestione first, and then works by category code and document
 * id or by field filters. Several methods share the static ClsException state: they switch
 * TipoMessaggio to DB and clear the message list, so that errors raised by save or login can be
 * read back from that list and joined into the returned message.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using System.Data.Common;
using Lanveren.BusinessObject.Utilities;
using System.Windows.Forms;
using System.IO;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// Integrazione con funzioni SDK di BusinessFile
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region " Gestione tramite i Bus Oggetti "
        /// <summary>
        /// Logs in with the user, company and firm taken from the save data, checks the mapping,
        /// then searches the linked documents. It returns true when the principal search finds at
        /// least one entry, with IsPrincipale set to true. Failing that, and only if
        /// IsVerificaTipoSecondario is set, it returns true when the secondary search finds one,
        /// with IsPrincipale set to false. A failed login or mapping check returns false, with
        /// error holding whatever ControllaMappatura or an exception left in it.
        /// </summary>
        public bool SDK_RicercaDocByBusOggetti(ClsBusSalvataggio informazioniSalvataggio, bool IsVerificaTipoSecondario, out bool IsPrincipale, out string error)
        {
            bool result = false;

            error = string.Empty;
            ClsDocumento doc = null;
            ClsInfoBus busSalvataggio = null;

            string strUtente = informazioniSalvataggio.UtenteBUS;
            string strDitta = informazioniSalvataggio.DittaBUS;

            IsPrincipale = false;
            try
            {
                doc = new ClsDocumento(this);
                if (Login(strUtente, informazioniSalvataggio.AziendaBus, strDitta))
                {
                    //--> Id Suolo (istanza)
                    busSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    // Set informazioni Bus
                    doc.BusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    // The false argument is passed straight through, and error receives the
                    // mapping message, which the caller sees even when no exception occurs.
                    if (doc.ControllaMappatura(doc.BusSalvataggio, false, out error))
                    {
                        busSalvataggio.Serie = doc.BusSalvataggio.Serie;
                        busSalvataggio.Registro = doc.BusSalvataggio.Registro;
                        // -> Lo ripristino
                        doc.BusSalvataggio = busSalvataggio;

                        // The else-if means the secondary search never runs once the principal
                        // search has a result. Example: principal count 0, secondary count 2, flag
                        // true gives true with IsPrincipale false; with the flag false it gives
                        // false.
                        if (doc.BusSalvataggio.GetRicercaDocumenti(true).Count > 0)
                        {
                            IsPrincipale = true;
                            result = true;
                        }
                        else if (IsVerificaTipoSecondario && doc.BusSalvataggio.GetRicercaDocumenti(false).Count > 0)
                        {
                            IsPrincipale = false;
                            result = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception yields false with only its message, and IsPrincipale keeps the
                // value it had reached.
                error = ex.Message;
            }
            finally
            {
                busSalvataggio = null;
                doc = null;
            }

            return result;
        }

        /// <summary>
        /// Repeats the login and mapping steps of the search above, then versions every found
        /// document in codiceCategoria with the file at pathFileDaArchiviare. result starts as true
        /// and is only lowered, so a failure on one document does not stop the loop. Later
        /// documents are still processed, and error keeps the last failure. When the search finds
        /// nothing, the method returns true without changing anything. A failed login or mapping
        /// returns false.
        /// </summary>
        public bool SDK_AggiornaDocByBusOggetti(ClsBusSalvataggio informazioniSalvataggio, 
                                                int codiceCategoria, 
                                                string pathFileDaArchiviare,
                                                bool IsPrincipale,
                                                bool IsMantieniFileOriginale,
                                                out string error)
        {
            bool result = true;

            error = string.Empty;
            ClsDocumento doc = null;
            ClsDocumento docOrig = null;
            ClsInfoBus busSalvataggio = null;

            string strUtente = informazioniSalvataggio.UtenteBUS;
            string strDitta = informazioniSalvataggio.DittaBUS;

            try
            {
                doc = new ClsDocumento(this);
                if (Login(strUtente, informazioniSalvataggio.AziendaBus, strDitta))
                {
                    //--> Id Suolo (istanza)
                    busSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    // Set informazioni Bus
                    doc.BusSalvataggio = SetBusSalvataggio(informazioniSalvataggio);

                    if (doc.ControllaMappatura(doc.BusSalvataggio, false, out error))
                    {
                        busSalvataggio.Serie = doc.BusSalvataggio.Serie;
                        busSalvataggio.Registro = doc.BusSalvataggio.Registro;
                        // -> Lo ripristino
                        doc.BusSalvataggio = busSalvataggio;

                        // Each entry maps a key to a list of document ids. Only the ids are used
                        // here; the keys are ignored.
                        foreach (KeyValuePair<int, List<int>> kp in doc.BusSalvataggio.GetRicercaDocumenti(IsPrincipale))
                        {                            
                            foreach (int idDoc in kp.Value)
                            {
                                docOrig = ClsDocumento.GetDocumentoById(codiceCategoria, idDoc);
                                // Documents whose VersioneAttiva is false are skipped with no
                                // error and no change to result.
                                if (docOrig.VersioneAttiva)
                                {
                                    // For principal documents the whole bus object is replaced.
                                    // For secondary ones only the object code, object type, series
                                    // and register are copied, and the document's other bus fields
                                    // are kept.
                                    if (IsPrincipale)
                                    {
                                        docOrig.BusSalvataggio = busSalvataggio;
                                    }else
                                    {
                                        docOrig.BusSalvataggio.CodiceOggetto = busSalvataggio.CodiceOggetto;
                                        docOrig.BusSalvataggio.TipoOggetto = busSalvataggio.TipoOggetto;
                                        docOrig.BusSalvataggio.Serie = busSalvataggio.Serie;
                                        docOrig.BusSalvataggio.Registro = busSalvataggio.Registro;
                                    }

                                    // Versiono il file
                                    docOrig.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime();
                                    docOrig.MantieniFileOriginale = IsMantieniFileOriginale;

                                    // The new file content, its name and its download path all
                                    // come from the same source path. The download path is set
                                    // again after the attribute update, as the next comment
                                    // explains.
                                    docOrig.LoadStreamFromfile(pathFileDaArchiviare);
                                    docOrig.SetNomeFile(ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare));
                                    docOrig.PathCompletoFileDowload = pathFileDaArchiviare;

                                    // A failed attribute update sets result to false and wraps the
                                    // message in DocumentoNonSalvato, but the save below is still
                                    // attempted.
                                    if (!docOrig.AggiornaAtributiDaMappatura(busSalvataggio.CodiceOggetto, out error))
                                    {
                                        error = clsErrori.GetErrorDescription(enumErrore.DocumentoNonSalvato, new string[] { error });
                                        result = false;
                                    }

                                    // La precedente riassegna il busSalvataggio quindi lo risetto
                                    docOrig.PathCompletoFileDowload = pathFileDaArchiviare;

                                    // On a failed save, the DocumentoNonSalvato description is
                                    // built from whatever error holds at that moment, which may be
                                    // empty or the message already wrapped above.
                                    if (!docOrig.SalvaDocumento())
                                    {
                                        error = clsErrori.GetErrorDescription(enumErrore.DocumentoNonSalvato, new string[] { error });
                                        result = false;
                                    }
                                }
                                // The reference is cleared on every iteration, including for
                                // skipped documents.
                                docOrig = null;
                            }
                        }
                    }
                    else
                    {
                        // Mapping check failed: error already holds the message written by
                        // ControllaMappatura.
                        result = false;
                    }
                }
                else
                {
                    // Login failed: error stays empty here.
                    result = false;
                }

            }
            catch (Exception ex)
            {
                error = ex.Message;
                result = false;
            }
            finally
            {
                busSalvataggio = null;
                doc = null;
            }

            return result;
        }

        /// <summary>
        /// Wraps ClsGestoreFiles.GeneraThumbDocNonVisualizzabile, which fills streamOut. Any
        /// exception becomes false with its message, and streamOut is left as whatever the callee
        /// assigned, or null if nothing was assigned.
        /// </summary>
        public bool SDK_GeneraThumbDocNonVisualizzabile(out Stream streamOut, string estensioneFile, int maxWidth, int maxHeight, out string errore)
        {
            bool result = true;
            errore = string.Empty;
            streamOut = null;

            try
            {
                ClsGestoreFiles.GeneraThumbDocNonVisualizzabile(out streamOut, estensioneFile, maxWidth, maxHeight);
                return result;
            }
            catch (Exception exception)
            {
                errore = exception.Message;
                return false;
            }

        }

        public bool SDK_CC_Failed { get; set; }

        /// <summary>
        /// Writes the static ClsSecurity.cc_PK_NomeForm. A null or empty text is stored unchanged;
        /// any other text is replaced by the result of ClsSecurity.CreateMD5. Because the field is
        /// static, the value is shared by every later ClsSecurity call in the process.
        /// </summary>
        public void SDK_ImpegnoModuliPKNomeForm(string strFormChiamanteTextProperty)
        {
            ClsSecurity.cc_PK_NomeForm = string.IsNullOrEmpty(strFormChiamanteTextProperty) ? strFormChiamanteTextProperty : ClsSecurity.CreateMD5(strFormChiamanteTextProperty);
        }

        /// <summary>
        /// Sets the same static key as SDK_ImpegnoModuliPKNomeForm first, and only then calls
        /// EliminaImpegnoModuliUtente and returns its result.
        /// </summary>
        public bool SDK_EliminaImpegnoModuliLicenzaUtente(string strFormChiamanteTextProperty)
        {
            ClsSecurity.cc_PK_NomeForm = string.IsNullOrEmpty(strFormChiamanteTextProperty) ? strFormChiamanteTextProperty : ClsSecurity.CreateMD5(strFormChiamanteTextProperty);

            return ClsSecurity.EliminaImpegnoModuliUtente();
        }

        /// <summary>
        /// Unlike the method above, it does not touch cc_PK_NomeForm before delegating to the
        /// stored-procedure variant.
        /// </summary>
        public bool SDK_EliminaImpegnoModuliLicenzaUtenteStoredProcedure()
        {
            return ClsSecurity.EliminaImpegnoModuliUtenteStoredProcedure();
        }
        #endregion "Gestione tramite i Bus Oggetti"

        /// <summary>
        /// A fresh ClsSecurity bound to this instance is created for each query and disposed by the
        /// using block before the result is returned.
        /// </summary>
        public bool IsModuloAssegnatoUtente(ClsStrutture.enumModuli modulo, string utente, bool isUtenteBusiness)
        {
            bool result = false;
            using (ClsSecurity sec = new ClsSecurity(this))
            {
                result = sec.IsModuloAssegnatoUtente(modulo, utente, isUtenteBusiness);
            }
            return result;
        }
        /// <summary>
        /// Convenience overload that always passes byModuli as true.
        /// </summary>
        public bool InitFunzioniGestione(string utente, string password, string codDitta, bool controllaPwd, out string Errore)
        {
            bool result = true;
            return InitFunzioniGestione(utente, password, codDitta, controllaPwd, result, out Errore);
        }

        /// <summary>
        /// Keeps the current message type in TipoMessaggioCorrente, clears the error list and
        /// switches to DB, so that errors from LoginBusinessFile can be read back from the list.
        /// This method leaves TipoMessaggio set to DB on both outcomes.
        /// </summary>
        public bool InitFunzioniGestione(string utente, string password, string codDitta, bool controllaPwd, bool byModuli, out string Errore)
        {
            TipoMessaggioCorrente = ClsException.TipoMessaggio;
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = enumMessaggeType.DB;

            bool byPassSkipAutenticaUtente = false;
            string errReply = "";
            Errore = "";
            if (!LoginBusinessFile(codDitta, utente, password, controllaPwd, ref byPassSkipAutenticaUtente, ref errReply, byModuli))
            {
                List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
                string strErrori = "";
                if (listaErrori != null && listaErrori.Count > 0)
                {
                    // Joins the descriptions with Environment.NewLine; for example, two errors "A"
                    // and "B" become "A", newline, "B". With an empty or null list, Errore stays
                    // empty and false is still returned.
                    strErrori =string.Join(System.Environment.NewLine, listaErrori.Select(x =>x.Descrizione.ToString()).ToArray());                    
                }                

                Errore = Errore + strErrori;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Variant used by the WS methods: empty password, no password check, and byModuli true
        /// through the five-argument overload.
        /// </summary>
        public bool InitFunzioniGestione(string utente, string codDitta, out string Errore)
        {
            return InitFunzioniGestione(utente, "", codDitta, false, out Errore);
        }

        /// <summary>
        /// Si collega al db e restituisce un byte[] con il file se esiste, valorizzando il corpo
        /// </summary>
        /// <param name="dtFiltri">Esempio:
        /// DataTable dt = new DataTable();
        /// dt.Columns.Add("NCampo");   // NumCampo nella categoria
        /// dt.Columns.Add("Valore");   // Valore da cercare
        /// 
        /// DataRow dr = dt.NewRow() ;
        /// dr["Valore"] = "14931" ;
        /// dr["NCampo"] = 44 ;
        /// dt.Rows.Add(dr) ;
        /// 
        /// dr = dt.NewRow() ;
        /// dr["Valore"] = "01/22/2018" ;
        /// dr["NCampo"] = 108 ;
        /// dt.Rows.Add(dr) ;
        /// 
        /// Una terza colonna facoltativa indica l'operatore (predefinito "=")
        /// </param>
        public bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out byte[] bytesFileStream, out string MsgError)
        {
            // Delegates to the full overload and discards the original file name.
            string ignoreFileName = null;

            return SDK_Gestione_RicercaGenerica(codDittaBusFile, UtenteBusFile, CodCategoria, dtFiltri, out bytesFileStream, out ignoreFileName, out MsgError);
        }

        /// <summary>
        /// Logs in, turns each row of dtFiltri into a typed filter, adds the company and
        /// latest-revision filters, and returns the content and original name of the last matching
        /// document. A field number not found in the category stops the method with an error
        /// message. No match returns false with MsgError empty. This method has no try block, so
        /// exceptions reach the caller.
        /// </summary>
        public bool SDK_Gestione_RicercaGenerica(string codDittaBusFile, string UtenteBusFile, int CodCategoria, DataTable dtFiltri, out byte[] bytesFileStream, out string nomeFileOriginale, out string MsgError)
        {
            MsgError = string.Empty;
            ClsDocumento doc = new ClsDocumento(null);
            bytesFileStream = null;
            nomeFileOriginale = null;
            if (!InitFunzioniGestione(UtenteBusFile, codDittaBusFile, out MsgError))
            {
                return false;
            }

            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();

            foreach (DataRow dr in dtFiltri.Rows)
            {
                // Columns are read by position, not by name: column 0 must hold the field number
                // and column 1 the value. A non-numeric field number makes Convert.ToInt32 throw.
                int numeroCampo = Convert.ToInt32(dr[0]);
                string filtro = dr[1].ToString();
                string operatore = "=";

                // A missing third column or a blank operator cell both fall back to "=".
                if (dtFiltri.Columns.Count > 2 && !string.IsNullOrEmpty(dr[2].ToString()))
                {
                    operatore = dr[2].ToString();
                }

                // Resolves the field number to its name and type letter within the category; these
                // name and type the filter, not the number.
                ClsStrutturaProspettive sp = ClsStrutturaProspettive.GetByCodiceNumCampo(CodCategoria, numeroCampo);
                if (sp == null)
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareCampoNumCampoNellaCategoriaCodiceCategoria, new string[] { CodCategoria.ToString(), numeroCampo.ToString() });
                    return false;
                }

                ClsFiltroGenerico filtroGenerico = new ClsFiltroGenerico();
                filtroGenerico.NomeFiltro = sp.Nome;
                filtroGenerico.Tipo = Tipo.GetTipoGenericByLettera(sp.Tipo);
                filtroGenerico.Operatore = operatore;
                filtroGenerico.Valore = filtro;

                lstFiltri.Add(filtroGenerico);
            }

            // Aggiungo il codice Ditta del documento di BF
            ClsFiltroGenerico filtroGenericoDitta = new ClsFiltroGenerico();
            // The company filter always uses the code passed by the caller, so documents of other
            // companies never match.
            filtroGenericoDitta.NomeFiltro = "CodiceDitta";
            filtroGenericoDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
            filtroGenericoDitta.Operatore = "=";
            filtroGenericoDitta.Valore = codDittaBusFile;
            lstFiltri.Add(filtroGenericoDitta);

            // Aggiungo il filtro solo agli attivi
            ClsFiltroGenerico filtroGenericoStatus = new ClsFiltroGenerico();
            // Restricts the search to rows whose "Ultima Revisione" equals "S".
            filtroGenericoStatus.NomeFiltro = "Ultima Revisione";
            filtroGenericoStatus.Tipo = Tipo.GetTipoGenericByLettera("A");
            filtroGenericoStatus.Operatore = "=";
            filtroGenericoStatus.Valore = "S";
            lstFiltri.Add(filtroGenericoStatus);

            List<int> lstRicerca = ClsDocumento.GetListaDocumenti(CodCategoria, lstFiltri);
            if (lstRicerca != null && lstRicerca.Count > 0)
            {
                // Takes the last id of the list; for example, ids [12, 40, 57] load document 57.
                ClsDocumento documento = ClsDocumento.GetDocumentoById(CodCategoria, lstRicerca[lstRicerca.Count - 1], false);

                // Ottengo il file da restituire
                MemoryStream stream = ((MemoryStream)documento.StreamFile);
                bytesFileStream = new byte[stream.Length];
                bytesFileStream = stream.ToArray();

                nomeFileOriginale = documento.GetNomeFileOriginale();

                return true;
            }
            return false;
        }

        /// <summary>
        /// Same filter building as SDK_Gestione_RicercaGenerica, but the field numbers come from a
        /// dictionary and are resolved against the category body from ClsCategoria. The operator is
        /// always "=", and the result is a table of documents rather than a file. Exceptions are
        /// rethrown to the caller.
        /// </summary>
        public bool SDK_WS_Gestione_Ricerca(string codDittaBF, string UtenteBF, int CodCategoria, Dictionary<int, string> lstKeyRicerca, ref DataTable dtElencoDocumenti, ref string MsgError)
        {
            try
            {
                MsgError = string.Empty;
                // The table is replaced before login, so the caller gets an empty table on every
                // early false return.
                dtElencoDocumenti = new DataTable();
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out MsgError))
                {
                    return false;
                }

                List<CorpoCategoria> corpoCategoria = new ClsCategoria(null).GetByCodice(CodCategoria);

                if (corpoCategoria == null)
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ImpossibileGenerareCorpoCategoriaConCodiceCategoria, new string[] { CodCategoria.ToString() });
                    return false;
                }

                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();

                foreach (KeyValuePair<int, string> dr in lstKeyRicerca)
                {
                    int numeroCampo = Convert.ToInt32(dr.Key);
                    
                    // Find returns the first field with that number, or null, which triggers the
                    // error below.
                    CorpoCategoria cc = corpoCategoria.Find(x => x.NumCampo == numeroCampo);
                    if (cc == null)
                    {
                        MsgError = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareCampoNumCampoNellaCategoriaCodiceCategoria, new string[] { CodCategoria.ToString(), numeroCampo.ToString() });
                        return false;
                    }

                    string filtro = dr.Value;
                    string operatore = "=";

                    ClsFiltroGenerico filtroGenerico = new ClsFiltroGenerico();
                    filtroGenerico.NomeFiltro = cc.Nome;
                    filtroGenerico.Tipo = Tipo.GetTipoGenericByLettera(cc.Tipo);
                    filtroGenerico.Operatore = operatore;
                    filtroGenerico.Valore = filtro;

                    lstFiltri.Add(filtroGenerico);
                }

                // Aggiungo il codice Ditta del documento di BF
                ClsFiltroGenerico filtroGenericoDitta = new ClsFiltroGenerico();
                filtroGenericoDitta.NomeFiltro = "CodiceDitta";
                filtroGenericoDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroGenericoDitta.Operatore = "=";
                filtroGenericoDitta.Valore = codDittaBF;
                lstFiltri.Add(filtroGenericoDitta);

                // Aggiungo il filtro solo agli attivi
                ClsFiltroGenerico filtroGenericoStatus = new ClsFiltroGenerico();
                filtroGenericoStatus.NomeFiltro = "Ultima Revisione";
                filtroGenericoStatus.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroGenericoStatus.Operatore = "=";
                filtroGenericoStatus.Valore = "S";
                lstFiltri.Add(filtroGenericoStatus);

                // Both the success flag and any message come from GetDatatableDocumenti, which
                // fills dtElencoDocumenti.
                return ClsDocumento.GetDatatableDocumenti(CodCategoria, lstFiltri, ref dtElencoDocumenti, ref MsgError);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Checks that the document exists, then adds its business-object association from
        /// ElencoCampiBus. The company code used is ClsFramework.CodiceDitta as set after login,
        /// not the codDittaBF argument.
        /// </summary>
        public bool SDK_WS_Gestione_AggiungiAssociazioneBus(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, Dictionary<string, string> ElencoCampiBus, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                {
                    return false;
                }

                ClsDocumento docApertura = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (docApertura == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareDocumentoCodiceCategoriaIdDoc, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }

                return ClsInfoBus.AggiungiBusSalvataggioDoc(ClsFramework.CodiceDitta, idCategoria, idDocumento, ElencoCampiBus, ref msgErrore);
            }
            catch (Exception ex)
            {
                // ToString includes the exception type and stack trace, not just the message.
                msgErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Loads the document, applies the field-number-to-value pairs with AggiornaAttributiFissi
        /// and saves it. Errors collected during the save are appended to msgErrore. The earlier
        /// message type is restored when the method returns normally.
        /// </summary>
        public bool SDK_WS_Gestione_AggiornaAttributoDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, Dictionary<int, string> ElencoCampiCategoria, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                {
                    return false;
                }

                ClsDocumento docApertura = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (docApertura == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareDocumentoCodiceCategoriaIdDoc, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }
                if (!docApertura.AggiornaAttributiFissi(ElencoCampiCategoria, out msgErrore))
                {
                    return false;
                }

                // The message type is switched and the list is cleared only after the attribute
                // update, so only errors raised by SalvaDocumento are collected.
                enumMessaggeType tipomessaggio = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = enumMessaggeType.DB;
                ClsException.AzzeraListaMessaggiErrore();

                bool esito = docApertura.SalvaDocumento();
                if (!esito)
                {
                    // Example: with msgErrore empty and two collected errors, the result is
                    // "Salvataggio non effettuato." followed by each description, every part on
                    // its own line.
                    msgErrore = msgErrore + "Salvataggio non effettuato." + System.Environment.NewLine;
                    List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
                    if (listaErrori != null)
                    {
                        foreach (var item in listaErrori)
                        {
                            msgErrore = msgErrore + item.Descrizione + System.Environment.NewLine;
                        }

                    }
                }

                // Clears the list and restores the saved type so that later callers start from
                // their previous state.
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipomessaggio;

                return esito;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Creates a document in the category from id 0 and fills its fields from
        /// ElencoCampiCategoria. It then writes sFile under PathTmp with the name taken from the
        /// NomeFileOriginale field, loads that file and saves. The new id is returned through
        /// idDocumento only on success.
        /// </summary>
        public bool SDK_WS_Gestione_SalvaDocumento(string codDittaBF, string UtenteBF, int idCategoria, string PathTmp, Dictionary<int, string> ElencoCampiCategoria, Stream sFile, ref int idDocumento, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                {
                    return false;
                }

                enumMessaggeType tipomessaggio = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = enumMessaggeType.DB;
                ClsException.AzzeraListaMessaggiErrore();

                //Documento nuovo
                ClsDocumento docNuovo = ClsDocumento.GetDocumentoById(idCategoria, 0, false);

                if (!docNuovo.AggiornaAttributiFissi(ElencoCampiCategoria, out msgErrore))
                {
                    return false;
                }

                // The name is trimmed and reduced to its file part; for example,
                // "C:\in\fattura.pdf " becomes "fattura.pdf". If no NomeFileOriginale field
                // exists, Find returns null and the resulting exception is caught below.
                string desNomeFile = System.IO.Path.GetFileName(docNuovo.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore.Trim());
                if (string.IsNullOrEmpty(desNomeFile))
                {
                    msgErrore = "Attenzione valorizzare il nome file originario tra l'elenco dei campi passati";
                    return false;
                }

                // The incoming stream is written to disk first, because the document is loaded
                // from a file path, not from the stream.
                string str = System.IO.Path.Combine(PathTmp, desNomeFile);
                ClsGestoreFiles.SalvaFileByPathAssoluto(sFile, str, false);

                docNuovo.LoadStreamFromfile(str);
                docNuovo.PathCompletoFile = str;
                docNuovo.PathCompletoFileDowload = str;

                bool esito = docNuovo.SalvaDocumento();
                if (esito)
                {
                    // IdDocumento is read through Value only after a successful save.
                    idDocumento = docNuovo.IdDocumento.Value;
                }
                else
                {
                    msgErrore = msgErrore + "Salvataggio non effettuato." + System.Environment.NewLine;
                    List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
                    if (listaErrori != null)
                    {
                        foreach (var item in listaErrori)
                        {
                            msgErrore = msgErrore + item.Descrizione + System.Environment.NewLine;
                        }

                    }
                }

                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipomessaggio;

                return esito;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Replaces the file of an existing document. The stream is written to PathTmp under
        /// nomeFile, or under the document's original name when nomeFile is empty, and then passed
        /// to AggiornaFileDocumento.
        /// </summary>
        public bool SDK_WS_Gestione_ModificaFileDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, string PathTmp, string nomeFile, Stream sfile, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                {
                    return false;
                }

                ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (doc == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareDocumentoCodiceCategoriaIdDoc, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }

                string pathTmp = PathTmp;
                if (string.IsNullOrEmpty(nomeFile))
                {
                    nomeFile = doc.GetNomeFileOriginale();
                }

                // Only the file-name part is kept; for example, PathTmp "C:\tmp" and nomeFile
                // "a\b.pdf" give "C:\tmp\b.pdf".
                pathTmp = System.IO.Path.Combine(pathTmp, System.IO.Path.GetFileName(nomeFile));

                ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathTmp, false);

                return doc.AggiornaFileDocumento(pathTmp, false, false, ref msgErrore);
                
            }
            catch (Exception ex)
            {
                msgErrore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Returns the bytes of the document's file. A missing document gives false with a
        /// not-found message.
        /// </summary>
        public bool SDK_WS_Gestione_GetDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, ref byte[] bytesFile, ref string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out Errore))
                {
                    return false;
                }

                ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (doc != null)
                {
                    Stream fileStream = doc.StreamFile;
                    // Length is cast to int, and ReadBytes reads up to that many bytes from the
                    // stream's current position.
                    int fileSize = (int)fileStream.Length;  // Gets the file size
                    // Disposing the BinaryReader also closes doc.StreamFile, since the reader is
                    // not created with leaveOpen.
                    using (BinaryReader reader = new BinaryReader(fileStream))
                    {
                        bytesFile = reader.ReadBytes(fileSize);
                    }
                    return true;
                }
                else
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareDocumentoCodiceCategoriaIdDoc, new string[] { idCategoria.ToString(), idDocumento.ToString() });
                    return false;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile restituire l'elenco dei documenti. Err:" + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Deletes a document only when the logged-in user has ControlloCompleto permission on it.
        /// Otherwise it returns false with the no-authorization message; a missing document returns
        /// a not-found message.
        /// </summary>
        public bool SDK_WS_Gestione_CancellaDocumento(string codDittaBF, string UtenteBF, int idCategoria, int idDocumento, ref string msgErrore)
        {
            try
            {
                if (!InitFunzioniGestione(UtenteBF, codDittaBF, out msgErrore))
                {
                    return false;
                }

                ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (doc != null)
                {
                    if (doc.PermessoDoc != ClsStrutture.enumPermessi.ControlloCompleto)
                    {
                        msgErrore = clsErrori.GetErrorDescription(enumErrore.Nessunautorizzazioneeliminareilrecord, new string[] { });

                        return false;
                    }

                    // The three flags are passed as given, and the success flag and message come
                    // straight from CancellaDocumento.
                    return doc.CancellaDocumento(true, false, false, out msgErrore);
                }

                msgErrore = clsErrori.GetErrorDescription(enumErrore.ImpossibileTrovareDocumentoCodiceCategoriaIdDoc, new string[] { idCategoria.ToString(), idDocumento.ToString() });

                return false;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }
    }
}
