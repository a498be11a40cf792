/*
 * Exposes the electronic-invoice gateway entry points of the SDK class and the private helpers
 * they share. Each public SDK_ method clears the static ClsException error list and sets its
 * message mode to ErroreCompleto. It then initializes framework and database for the given user
 * and company through InitFunzioniGestione and delegates to the consolle, notification or document
 * classes. It reports the outcome as a bool plus an error string, appending the collected
 * ClsException descriptions when a save fails. Most entry points save the previous message mode
 * and, in a finally block, restore it and clear the list again, so this shared static state does
 * not carry over into the next call.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using TelerikWinFormGriglie;
using SelmeNix;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// Classe destinata all'interfacciamento col modulo di integrazione Business File SDK (ver. 9)
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Metodo di filtro generale su categoria per id in base al chiavi opzionalmente richieste
        /// </summary>
        /// <param name="idCategoria"></param>
        /// <param name="filtertext"></param>
        /// <param name="offsetRecord"></param>
        /// <param name="topRecord"></param>
        /// <param name="filtri">Lista di oggetti di tipo ClsFiltroGenerico</param>
        /// <param name="dtDocumenti"></param>
        private void FiltroSuCategoria(int idCategoria, string filtertext, int offsetRecord, int topRecord
                                      , List<ClsFiltroGenerico> filtri, out DataTable dtDocumenti)
        {
            // C# requires every out parameter to be assigned before the method can return, so it
            // is set first; it stays null if GetDocumentiCategoria is never reached.
            dtDocumenti = null;
            ClsCategoria objCateg = new ClsCategoria(this);
            // Free-text terms are OR-joined, so a document matches if any alphanumeric field
            // contains any word. Example: "rossi fattura" with fields Nome and Note yields four
            // filters: Nome/rossi, Nome/fattura, Note/rossi and Note/fattura.
            string filterGroupOperator = " OR ";
            try
            {
                // Starts empty, so the query receives an empty filter list when there is neither
                // free text nor any explicit filter.
                List<ClsFiltroGenerico> filtersListGeneric = new List<ClsFiltroGenerico>();

                // Free text takes precedence: when filtertext is non-empty, the filtri argument is
                // ignored entirely.
                if (!string.IsNullOrEmpty(filtertext)) // filtro di ricerca libera su chiavi alfanumeriche
                {
                    // The document is loaded only to enumerate the category's body fields in
                    // ValoriCorpo; the using block disposes it once the filters are built.
                    using (ClsDocumento doc = ClsDocumento.GetDocumentoById(idCategoria, 0, ClsFramework.CodiceDitta, false, false))
                    {
                        // When no document is returned, no filters are added and the query still
                        // runs with the empty list and the OR operator.
                        if (doc != null)
                        {
                            foreach (ValoriCorpoDocumento corpo in doc.ValoriCorpo)
                            {
                                // Only fields the user can see, that are not hidden and that have
                                // type letter "A" receive a "contiene" filter; other field types
                                // are never searched by free text.
                                if (!corpo.CorpoCat.NascondiAdUtente && corpo.CorpoCat.Visibile && corpo.CorpoCat.Tipo.Equals("A"))
                                {
                                    // The split is on single spaces, so consecutive spaces produce
                                    // empty strings, and each becomes a filter with an empty
                                    // Valore.
                                    string[] tmpArray = filtertext.Split(Convert.ToChar(" "));
                                    foreach (string val in tmpArray)
                                    {
                                        ClsFiltroGenerico fSplittato = new ClsFiltroGenerico();
                                        fSplittato.NomeFiltro = corpo.CorpoCat.Nome;
                                        fSplittato.Operatore = "contiene";
                                        // The filter type is derived from the field's own type
                                        // letter, so every generated filter carries the type of
                                        // the field it targets.
                                        fSplittato.Tipo = Tipo.GetTipoGenericByLettera(corpo.CorpoCat.Tipo);
                                        fSplittato.Valore = val;
                                        filtersListGeneric.Add(fSplittato);
                                        fSplittato = null;
                                    }
                                }
                            }
                        }
                    }
                }
                else //se la ricerca è per filtri aggiungo tutti i filtri ticati nella griglia
                {
                    // A null or empty filtri list leaves the empty list and the OR operator in
                    // place.
                    if (filtri != null && filtri.Count > 0)
                    {
                        // Explicit filters chosen in the grid must all hold, hence AND instead of
                        // the free-text OR.
                        filterGroupOperator = " AND ";
                        // The caller's list object is passed on as it is, not a copy of it.
                        filtersListGeneric = filtri;
                    }
                }
                // Results are ordered by most recently modified first, with IdCampo descending as
                // tie-breaker; offsetRecord and topRecord select the page.
                dtDocumenti = objCateg.GetDocumentiCategoria(idCategoria, filtersListGeneric
                                                              , offsetRecord, topRecord
                                                              , " DataUltimaModifica DESC, IdCampo DESC "
                                                              , filterGroupOperator);
            }
            catch (Exception ex)
            {
                // Any failure propagates to the caller; dtDocumenti is not returned in that case.
                throw ex;
            }
            finally
            {
                objCateg = null;
            }

        }
        /// <summary>
        /// Salva un contenuto file codificato Base64 al percorso indicato su file system
        /// </summary>
        /// <param name="base64FileContent"></param>
        /// <param name="pathFileName"></param>
        /// <param name="file">Stream dell'allegato salvato (se non è necessario passare null)</param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool SaveBase64ToFileSystem(string base64FileContent, string pathFileName
                                           , out Stream file, out string errore)
        {
            // Both out values are set up front, so on any failure the caller gets file == null
            // together with a false result.
            errore = "";
            file = null;
            try
            {
                // Convert.FromBase64String throws FormatException on malformed input and
                // ArgumentNullException on null; both are caught below and end in a false result
                // with the message in errore.
                Stream fileStream = new MemoryStream(Convert.FromBase64String(base64FileContent));
                // The two false flags suppress on-screen messages. If the save reports failure, no
                // exception is raised, so the method returns false with errore still empty.
                if (ClsGestoreFiles.SalvaFileByPathAssoluto(fileStream, pathFileName, false, false)) //senza messaggi
                {
                    // The stream is handed to the caller only on success; the caller then owns it.
                    file = fileStream;
                    return true;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore SaveBase64ToFileSystem(): " + ex.Message;
            }
            return false;
        }
        /// <summary>
        /// Controlla che due stringhe passate come parametro (valorizzate da un chiave criptata) corrispondano.
        /// </summary>
        /// <param name="valoreCrypt1"></param>
        /// <param name="valoreCrypt2"></param>
        /// <param name="errore"></param>
        /// <returns></returns>

        private bool VerifyCheck(string valoreCrypt1, string valoreCrypt2, out string errore)
        {
            // Comparison is plain ordinal string equality: two nulls count as matching, while null
            // and "" do not.
            errore = string.Empty;
            try
            {
                if (valoreCrypt1 == valoreCrypt2)
                {
                    return true;
                }
                else
                {
                    // A mismatch is reported as a purchased-megabyte problem, the message the
                    // caller gets for any pair of values that differ.
                    errore = "Attenzione! Problemi con i MB acquistati";
                }
            }
            catch (Exception ex)
            {
                errore = "Errore CoerenzaCampi(): " + ex.Message;
            }
            return false;
        }
        /// <summary>
        /// Decodifica i megabytes acquistati
        /// </summary>
        /// <param name="valoreCrypt"></param>
        /// <param name="totMegabytes"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool DecryptTotMega(string valoreCrypt, out double totMegabytes, out string errore)
        {
            errore = string.Empty;
            // Zero is the value the caller sees whenever decryption or parsing fails.
            totMegabytes = 0.0;
            string valoreDaCriptare = string.Empty;
            double valoreCnv = 0.0;
            try
            {
                // If ClsCrypt.Decrypt returns false, no message is produced: the method returns
                // false with errore empty.
                if (ClsCrypt.Decrypt(valoreCrypt, out valoreDaCriptare, false))
                {
                    // double.TryParse uses the current culture, matching ToString in
                    // EncryptTotMega. A value such as 1.5 round-trips only when both run under the
                    // same culture, where it may be written as "1,5".
                    if (double.TryParse(valoreDaCriptare, out valoreCnv))
                    {
                        totMegabytes = valoreCnv;
                        return true;
                    }
                    // On a parse failure, the decrypted text itself is appended to the error
                    // message.
                    errore = "Errore DecryptTotMega(): " + valoreDaCriptare;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore DecryptTotMega(): " + ex.Message;
            }
            return false;
        }
        /// <summary>
        /// Cifra i megabytes acquistati
        /// </summary>
        /// <param name="totMegabytes"></param>
        /// <param name="valoreCrypt"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool EncryptTotMega(double totMegabytes, out string valoreCrypt, out string errore)
        {
            errore = string.Empty;
            valoreCrypt = string.Empty;
            string valoreCrypt2 = string.Empty;
            try
            {
                // The number is written with the current culture's ToString before encryption, so
                // DecryptTotMega must parse under that same culture.
                if (ClsCrypt.Crypta(totMegabytes.ToString(), out valoreCrypt2, false))
                {
                    // valoreCrypt keeps its empty default unless encryption succeeds; a false from
                    // Crypta returns false with errore empty.
                    valoreCrypt = valoreCrypt2;
                    return true;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore EncryptTotMega(): " + ex.Message;
            }
            return false;
        }
        /// <summary>
        /// Metodo per verificare se i tag di sicurezza devono essere valorizzati
        /// </summary>
        /// <returns></returns>
        private bool IsModuloCryptAttivo()
        {
            // Both conditions must hold: the FullText module must be on the license and
            // GDPR_Modulo must be true; otherwise the method returns false.
            bool result = false;
            using (var sec = new ClsSecurity(null))
            {
                if (sec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.FullText))
                {
                    if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                    {
                        result = true;
                    }
                }
            }
            return result;
        }

        #region SDK FE PASSIVA

        /// <summary>
        /// Metodo generale per inizializzare fw e db.
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <param name="ditta"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_Initialize(string username, string password, string ditta, out string errore)
        {
            // The static error list and message mode are reset here but, unlike the per-operation
            // methods, the previous message mode is not restored afterwards.
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            errore = string.Empty;
            //
            ClsSecurity _security = new ClsSecurity(this);
            // Login is validated before initialization; if it fails, errore carries the reason and
            // InitFunzioniGestione is never called.
            if (!_security.ValidaLoginBySHA2(username, password, out errore))
            {
                return false;
            }
            // This entry point forwards the real password to InitFunzioniGestione, while the
            // per-operation methods pass null.
            if (!InitFunzioniGestione(username, password, ditta, false, out errore))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Metodo per leggere tutte le ditte associate al codice importatore
        /// </summary>
        /// <param name="parametriFe">Parametri di tutte le ditte con codice importatore impario a quello acquistato</param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_GetParametriDitteImpInf(out List<ClsFE_Parametri> parametriFe, out string errore)
        {
            errore = string.Empty;
            // The list starts empty, so a caller that gets false still receives a non-null list.
            parametriFe = new List<ClsFE_Parametri>();
            ClsDitte.Ditte_Collection ditte = new ClsDitte.Ditte_Collection();
            ClsFE_Parametri parametro = new ClsFE_Parametri();
            //devo leggere le ditte
            if (SDK_BFile_GetElencoDitte(out ditte, out errore))
            {
                foreach (ClsDitte obj in ditte)
                {
                    // Each company is looked up by its preferred associated record; companies
                    // without one are skipped silently.
                    using (ClsASZalveNixAnagrafiDitte anagrafeImp = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(obj.Codice))
                    {
                        try
                        {
                            if (anagrafeImp != null)
                            {
                                // GetParametri fills parametro by reference from the associated
                                // record's code; a false result skips the company without failing
                                // the whole call.
                                if (GetParametri(anagrafeImp.Codice, ref parametro, ref errore))
                                {
                                    // The listing company's code and description are stamped on
                                    // the parameters before they are added.
                                    parametro.DittaBfCod = obj.Codice;
                                    parametro.DittaBfDescr = obj.Descrizione;
                                    parametriFe.Add(parametro);
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            // An exception for one company does not stop the loop; errore keeps
                            // only the most recent message.
                            errore = "SDK_FEGateway_GetParametriDitteImpInf(). Errore: " + ex.Message;
                        }
                    }
                }
                // True means the company list was read, not that every company produced
                // parameters, so callers should also check errore.
                return true;
            }
            return false;
        }

        /// <summary>
        /// Archivia un documento in BF;
        /// il documento è già in chiaro se si tratta di archivio sostitutivo;
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="codCategoria"></param>
        /// <param name="pathTmp"></param>
        /// <param name="pathTmpInChiaro"></param>
        /// <param name="numCampoAnnoProtocollo"></param>
        /// <param name="numCampoNumProtocollo"></param>
        /// <param name="idDocumento"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_ArchiviaDocumento(string dittaBf, string utenteBf, int codCategoria, string pathTmp, string pathTmpInChiaro, int vAnnoProtocollo, int vNumProtocollo, int numCampoAnnoProtocollo, int numCampoNumProtocollo, out int idDocumento, out string err)
        {
            err = null;
            idDocumento = 0;
            //
            DateTime dataProt = new DateTime();
            string strFlagSemaforo = null;
            string strSiglaProt = null;
            string xluogoProtoc = null;
            string xClassificazioneProt = null;
            string xFaldoneProt = null;
            //
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                // A null password is passed here, so initialization works from user and company
                // alone; if it fails, err holds the reason and false is returned.
                if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
                {
                    using (ClsDocumento oggettoDocumento = ClsDocumento.GetDocumentoById(codCategoria, 0, false))
                    {
                        // Attributes are read from the plain-text copy at pathTmpInChiaro, while
                        // the archived content comes from pathTmp further down; the ref locals are
                        // only filled and then discarded.
                        if (!oggettoDocumento.ValorizzaAttributiFEdaFile(String.Empty, pathTmpInChiaro, false
                                                                    , ref dataProt, ref strFlagSemaforo, ref strSiglaProt
                                                                    , ref xluogoProtoc, ref xClassificazioneProt, ref xFaldoneProt
                                                                    , ref err))
                        {
                            err = "SDK_FEGateway_ArchiviaDocumento(). Impossibile valorizzare gli attributi da file FE Passiva";
                            return false;
                        }
                        //valorizzo il Numero e Anno Protocollo se sono a zero
                        ValoriCorpoDocumento documentValoreCorpo = oggettoDocumento.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == numCampoAnnoProtocollo);
                        if (documentValoreCorpo != null)
                        {
                            if (documentValoreCorpo.Valore.Trim() == "0")
                                documentValoreCorpo.Valore = vAnnoProtocollo.ToString();
                        }
                        else
                        {
                            // A missing field is treated as a configuration error in the caller's
                            // numCampo parameters and stops the archive before any save.
                            err = "SDK_FEGateway_ArchiviaDocumento(). Il campo Anno Protocollo non è stato trovato con il NumeroCampo specificato nei parametri";
                            return false;
                        }
                        // The protocol number follows the same rule as the year, looked up by its
                        // own field number.
                        documentValoreCorpo = oggettoDocumento.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == numCampoNumProtocollo);
                        if (documentValoreCorpo != null)
                        {
                            if (documentValoreCorpo.Valore.Trim() == "0")
                                documentValoreCorpo.Valore = vNumProtocollo.ToString();
                        }
                        else
                        {
                            err = "SDK_FEGateway_ArchiviaDocumento(). Il campo Numero Protocollo non è stato trovato con il NumeroCampo specificato nei parametri";
                            return false;
                        }

                        oggettoDocumento.MantieniFileOriginale = true;
                        // Only the file name of pathTmp is stored. For example, a path ending in
                        // "\abc.xml.p7m" yields "abc.xml.p7m".
                        oggettoDocumento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = Path.GetFileName(pathTmp);
                        // The content saved is the file at pathTmp, which may differ from the
                        // plain-text copy used for attributes.
                        oggettoDocumento.LoadStreamFromfile(pathTmp, false);

                        oggettoDocumento.PathCompletoFile = pathTmp;
                        oggettoDocumento.PathCompletoFileDowload = pathTmp;
                        // IdDocumento is read only after a successful save, which is what assigns
                        // it.
                        if (oggettoDocumento.SalvaDocumento())
                        {
                            idDocumento = oggettoDocumento.IdDocumento.Value;
                            return true;
                        }
                        else
                        {
                            err = "SDK_FEGateway_ArchiviaDocumento(). Salvataggio del documento in Business File non effettuato ";
                            // The collected error descriptions are appended one per line after the
                            // fixed message, so the caller sees the underlying reasons.
                            List<ClsErrore> listaMessaggi = ClsException.GetListaMessaggiErrore();
                            if (listaMessaggi != null)
                            {
                                foreach (ClsErrore er in listaMessaggi)
                                {
                                    err += (er.Descrizione + Environment.NewLine);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An exception replaces any earlier err text with its own message.
                err = ex.Message;
            }
            finally
            {
                // Clearing and restoring here keeps this call's messages from reaching the next
                // SDK call.
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = previousTipoMessaggio;
            }
            return false;
        }

        /// <summary>
        /// Importa una fattura elettronica
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="nomeFatturaCompleto">es. Name.xml.p7m</param>
        /// <param name="nomeFatturaEstensione">es. NameUnique.xml</param>
        /// <param name="idConsolle"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_ImportaFattElettManuale(string dittaBf, string utenteBf, string nomeFatturaCompleto, string nomeFatturaEstensione, out int idConsolle, out string err)
        {
            err = null;
            idConsolle = 0;
            //
            string idPaeseimpronta = null;
            string codiceFiscImpronta = null;
            string pIvaImpronta = null;
            string assjioIvaiscrImpronta = null;
            string paeseidTmp = null;
            string codiceFiscTmp = null;
            string pIvaTmp = null;
            bool isFatturaEmessa = false;
            DateTime dataProt = new DateTime();
            //
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();

            // Initialization sits outside the try block, so its failure skips the finally block
            // and returns false with err from InitFunzioniGestione.
            if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
            {
                // This placeholder is passed by reference and may be replaced by the document
                // built from the invoice file; the finally block disposes whichever instance ends
                // up here.
                ClsDocumento _documento = new ClsDocumento(null);

                try
                {
                    ClsFE_TipoDocumento docTipo = new ClsFE_TipoDocumento();
                    // The callee sets err on failure, so it is returned unchanged.
                    if (!ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(nomeFatturaCompleto, false, true, ref idPaeseimpronta, ref isFatturaEmessa, ref docTipo, ref err, ref _documento, ref dataProt, ref codiceFiscImpronta, ref pIvaImpronta, ref assjioIvaiscrImpronta, ref paeseidTmp, ref codiceFiscTmp, ref pIvaTmp))
                    {
                        return false;
                    }
                    // The stored name is nomeFatturaEstensione, the unique .xml name, not the full
                    // received name.
                    _documento.SetNomeFile(nomeFatturaEstensione);
                    _documento.MantieniFileOriginale = true;
                    //
                    string msgVideoOperatore = null;
                    // The save collects operator text in msgVideoOperatore instead of showing it;
                    // that text is put in front of the ClsException descriptions.
                    if (!_documento.SalvaDocumentoNoMessaggiVideo(ref msgVideoOperatore))
                    {
                        err = "SDK_FEGateway_ImportaFattElettManuale(). Salvataggio del documento in Business File non effettuato. " + msgVideoOperatore;
                        List<ClsErrore> listaMessaggi = ClsException.GetListaMessaggiErrore();
                        if (listaMessaggi != null)
                        {
                            foreach (ClsErrore er in listaMessaggi)
                            {
                                err += (er.Descrizione + Environment.NewLine);
                            }
                        }
                        return false;
                    }
                    // The consolle is updated only after the document is saved, because it
                    // receives the saved _documento, and idConsolle comes from this step. If this
                    // step fails, the saved document is not removed here.
                    if (!ClsFE_Consolle.AggiornaConsollePostImport(true, idPaeseimpronta, isFatturaEmessa, docTipo, _documento, ref idConsolle, ref msgVideoOperatore))
                    {
                        err = "SDK_FEGateway_ImportaFattElettManuale(). Aggiornamento della Consolle non effettuato. " + msgVideoOperatore;
                        List<ClsErrore> listaMessaggi = ClsException.GetListaMessaggiErrore();
                        if (listaMessaggi != null)
                        {
                            foreach (ClsErrore er in listaMessaggi)
                            {
                                err += (er.Descrizione + Environment.NewLine);
                            }
                        }
                        return false;
                    }
                    return true;
                }
                catch (Exception ex)
                {
                    err = ex.Message;
                }
                finally
                {
                    // Disposal happens on every path once initialization has succeeded, including
                    // early returns and exceptions.
                    if (_documento != null)
                        _documento.Dispose();
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = previousTipoMessaggio;
                }
            }
            return false;
        }
        #endregion

        #region SDK FEATTIVA: Invio Sdi

        /// <summary>
        /// Invia gli allegati associati, al cliente/fornitore, a documenti già archiviati
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="idConsolle"></param>
        /// <param name="numFattInviate"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_InviaFattElettSdi(string dittaBf, string utenteBf, int idConsolle, out int numFattInviate, out string err)
        {
            err = null;
            numFattInviate = 0;
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
                {
                    // The list receives at most one entry, the consolle record identified by
                    // idConsolle.
                    List<DocumentoFE> listaDocInterfacciaFEAttiva = new List<DocumentoFE>();
                    //
                    ClsFE_Consolle obj = new ClsFE_Consolle();
                    obj = obj.GetByPk(idConsolle);
                    // When GetByPk finds nothing, the empty list is still passed to InvioSdi, and
                    // the result depends on that method.
                    if (obj != null)
                    {
                        int codCategoria = obj.CodiceCategoria.Value;
                        int idRecord = obj.ChiaveRecordCategoria.Value;
                        string ditta = obj.CodiceDittaZalveNixormatica;
                        string nForig = obj.NomeFileOriginale;
                        // The DocumentoFE is built from the record's category, record key,
                        // company, original file name and record id.
                        listaDocInterfacciaFEAttiva.Add(new DocumentoFE(codCategoria, idRecord, ditta, nForig, obj.ID_Record.Value));
                    }

                    // The result and numFattInviate come straight from InvioSdi, which also fills
                    // err by reference.
                    return Cls_FE_GestioneNotifiche.InvioSdi(listaDocInterfacciaFEAttiva, ref numFattInviate, ref err);
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = previousTipoMessaggio;
            }
            return false;
        }

        #endregion

        #region SDK FEATTIVA: Invio DocEasy

        /// <summary>
        /// Invio a DocEasy di una fattura elettronica attiva via id consolle
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="idConsolle"></param>
        /// <param name="numFattInviate"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_InviaFattElettDocEasy(string dittaBf, string utenteBf, int idConsolle, out int numFattInviate, out string err)
        {
            err = null;
            numFattInviate = 0;
            //
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
                {
                    List<DocumentoFE> listaDocInterfacciaFEAttiva = new List<DocumentoFE>();
                    ClsFE_Consolle_Collection classConsolleCollection = new ClsFE_Consolle_Collection();

                    // GetByPk replaces the newly constructed instance with the loaded record.
                    ClsFE_Consolle obj = new ClsFE_Consolle();
                    obj = obj.GetByPk(idConsolle);

                    // The record is marked as selected and wrapped in a one-item collection, the
                    // form ChekPreInvioDocEasy takes as input.
                    obj.Selezionato = true;
                    classConsolleCollection.Add(obj);

                    bool isScanFattAttiva = true;
                    // The check fills listaDocInterfacciaFEAttiva and may change dittaBf by
                    // reference, so the send call below uses the company value as it stands after
                    // the check.
                    if (!FE_Utility.ChekPreInvioDocEasy(classConsolleCollection, false, true
                                                        , ref dittaBf, ref listaDocInterfacciaFEAttiva, ref err
                                                        , isScanFattAttiva))
                    {
                        return false;
                    }
                    //
                    new doceasy().DocEasy_InvioFatture(listaDocInterfacciaFEAttiva, dittaBf, ref numFattInviate, ref err);
                    // The send call's return value is not used, so success is judged only by err
                    // staying empty.
                    if (!string.IsNullOrEmpty(err))
                    {
                        err = "SDK_FEGateway_InviaFattElettDocEasy(). Invio fattura a DocEasy non effettuato " + err;
                        return false;
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = previousTipoMessaggio;
            }
            return false;
        }
        /// <summary>
        /// Controlla stato di una fattura elettronica attiva inviata a DocEasy via id consolle
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="idConsolle"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_ControllaStatoDocEasy(string dittaBf, string utenteBf, int idConsolle, out string err)
        {
            err = null;
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
                {
                    List<DocumentoFE> listaDocInterfacciaFEAttiva = new List<DocumentoFE>();
                    ClsFE_Consolle_Collection consolleCollection = new ClsFE_Consolle_Collection();

                    ClsFE_Consolle obj = new ClsFE_Consolle();
                    obj = obj.GetByPk(idConsolle);

                    // As in the send method, the single record is marked selected and placed in a
                    // collection for the pre-check.
                    obj.Selezionato = true;
                    consolleCollection.Add(obj);

                    // The last argument to the pre-check is false here, while the send method
                    // passes true.
                    bool isFatturaAttiva = false;
                    if (!FE_Utility.ChekPreInvioDocEasy(consolleCollection, false, true
                                                        , ref dittaBf, ref listaDocInterfacciaFEAttiva, ref err
                                                        , isFatturaAttiva))
                    {
                        return false;
                    }
                    //
                    new doceasy().DocEasy_CheckStatoFattureDocEasy(listaDocInterfacciaFEAttiva, dittaBf, ref err);
                    // Success is again decided only by err being empty after the status check.
                    if (!string.IsNullOrEmpty(err))
                    {
                        err = "SDK_FEGateway_ControllaStatoDocEasy(). Controllo stato fattura DocEasy non effettuato " + err;
                        return false;
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = previousTipoMessaggio;
            }
            return false;
        }

        #endregion

        #region SDK FEATTIVA: Controllo e Import

        /// <summary>
        /// Metodo di controllo e import fatture elettroniche emesse usando i parametri di connessione Binded Request
        /// </summary>
        /// <param name="dittaBf"></param>
        /// <param name="utenteBf"></param>
        /// <param name="isPubbAmm"></param>
        /// <param name="elaboraTuttiStati">se true elabora anche le fatture che non sono da leggere nello stato</param>
        /// <param name="fE_Consolle"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(string dittaBf, string utenteBf
                                                                        , bool isPubbAmm, bool elaboraTuttiStati, out List<ClsFE_Consolle> fE_Consolle
                                                                        , out string err)
        {
            err = null;
            // The list starts empty, so the caller gets a non-null list when initialization fails.
            fE_Consolle = new List<ClsFE_Consolle>();
            var previousTipoMessaggio = ClsException.TipoMessaggio;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            ClsException.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, null, dittaBf, false, out err))
                {
                    // The work is delegated to ClsFEGateway, which fills both out parameters; on
                    // failure its err is kept but prefixed with this method's name.
                    if (!ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(dittaBf, isPubbAmm, elaboraTuttiStati
                                                                            , out fE_Consolle, out err))
                    {
                        err = "SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(). Errore lettura fatture elettroniche emesse consolle: " + err;
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = previousTipoMessaggio;
            }
            return false;
        }

        #endregion

        #region BFLive

        /// <summary>
        /// Metodo generale per inizializzare fw e db.
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <param name="ditta"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool SDK_BFLive_Initialize(string username, string password, string ditta, out string errore)
        {
            // Same sequence as SDK_FEGateway_Initialize: reset the shared error state, validate
            // the login, then initialize with the password.
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            errore = string.Empty;
            //
            ClsSecurity _security = new ClsSecurity(this);
            if (!_security.ValidaLoginBySHA2(username, password, out errore))
            {
                return false;
            }
            if (!InitFunzioniGestione(username, password, ditta, false, out errore))
            {
                return false;
            }
            return true;
        }
        /// <summary>
        /// Dato un oggetto di tipo ClsDitte restituisce col parametro di out Ditte_Collection l'elenco delle ditte.
        /// Restituisce false se ci sono problemi. Nel parametro di out errore una stringa che identifica il problema
        /// </summary>
        /// <param name="errore"></param>
        /// <returns>Vero se non ci sono problemi</returns>
        public bool SDK_BFLive_GetElencoDitte(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            // The message mode is set to ErroreCompleto and not restored, as in the Initialize
            // methods.
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.ErroreCompleto;
            errore = "";
            ClsDitte ditte = new ClsDitte();
            elencoDitte = new ClsDitte.Ditte_Collection();
            try
            {
                elencoDitte = ditte.GetAllCollection();
                // Errors raised while loading are read from the shared ClsException list after the
                // load.
                List<ClsErrore> errori = ClsException.GetListaMessaggiErrore();
                //serializzare eventuali errori
                if (errori != null && errori.Count > 0)
                {
                    // Collected messages are joined one per line, for example "A" and "B" become
                    // "A" + newline + "B", yet the method still returns true, so errore can be
                    // non-empty on success.
                    errore = string.Join(Environment.NewLine, errori.Select(x => x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDitte(): " + ex.Message;
            }
            finally
            {
                ditte = null;
            }
            return false;
        }
        #endregion

        /// <summary>
        /// Mostra la consolle delle fatture elettroniche in un proprio ciclo di messaggi
        /// </summary>
        private sealed class ConsolleFormHost
        {
            /// <summary>
            /// Must be set before ShowConsolleForm, because it is passed to the form's constructor.
            /// </summary>
            public List<ClsFiltroFatturaElettronica> filtriFe;

            internal void ShowConsolleForm()
            {
                frm_FE_Consolle form = new frm_FE_Consolle(filtriFe);
                // Application.Run() is started without a form, so this handler is what ends that
                // message loop when the form closes; without it Run would not return.
                form.FormClosing += (s, e) => System.Windows.Forms.Application.ExitThread();
                // Show is non-modal; the following Application.Run() then pumps messages on this
                // thread until ExitThread is called.
                form.Show();
                System.Windows.Forms.Application.Run();
            }
        }
    }
}
