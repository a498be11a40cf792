using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using System;
using System.Collections.Generic;
using System.IO;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// Questa classe è pensata per gestire l'integrazione SDK.
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Metodi Barcode

        /// <summary>
        /// Metodo che permette di archiviare un file in base ai dati in un barcode.
        /// </summary>
        /// <param name="nomeUtenteBus">Utente BUSINESS</param>
        /// <param name="AziendaBus">Azienda BUSINESS</param>
        /// <param name="DittaBUS">Ditta BUSINESS</param>
        /// <param name="codCagoria">Codice Categoria FrameWork</param>
        /// <param name="codMappatura">Codice Mappatura FrameWork</param>
        /// <param name="barcode">Barcode da cui estrarre i dati di mappatura</param>
        /// <param name="PathFile">Percorso Completo del file</param>
        /// <param name="MantieniFile">Mantiene il file su disco (True/False) - imposta a false il file cancella il file dopo l'archiviazione</param>
        /// <param name="bBarcodepersonalizzati">Se true non viene effettuato il Login</param>
        /// <param name="opzioniArchSeEsistente"> enum con opzioni per gestire il comportamento se è già presente un file archiviato con il barcode</param>
        /// <param name="idDoc">Valore di ritorno - Id del doc su FrameWork</param>
        /// <param name="MsgError"> Valore di ritorno contenete il Messaggio di errore</param>
        /// <returns>All'uscita viene restituito True  se il documento archiviato qui il documento viene archiviato nella categoria del framework indicata.</returns>
        public bool SDK_ArchiviaDocumentoInCategoriaDaBarcode(string nomeUtenteBus, string AziendaBus, string DittaBUS, int codCagoria, int codMappatura, string barcode, string PathFile, bool MantieniFile, bool bBarcodepersonalizzati, sdkOpzioniArchSeFilePresente opzioniArchSeEsistente, out int idDoc, out string MsgError)
        {

            idDoc = -1;
            MsgError = String.Empty;
            
            // The login is skipped only when bBarcodepersonalizzati is true. In that case the
            // caller must already have an active session, because the mapping and category reads
            // below run against it.
            if (!bBarcodepersonalizzati && (!Login(nomeUtenteBus, AziendaBus, DittaBUS, false)))
            { 
                return false; // Effetua il Login    
            }

            Dictionary<string, object> lstObject = new Dictionary<string, object>();
            CorpoMappaturaBarcode_Collection lstMappatura = new CorpoMappaturaBarcode_Collection();
            // These mapping rows say which slice of the barcode feeds which category field. The
            // rows come from the category and mapping codes passed in.
            lstMappatura = CorpoMappaturaBarcode.GetByCategoriaTestata(codCagoria, codMappatura);
            List<CorpoCategoria> lstCatCorpo = new ClsCategoria(this).GetByCodice(codCagoria);
            // Only rows of data type "A" are read here. Rows of any other type add nothing to
            // lstObject.
            foreach (CorpoMappaturaBarcode corpoMappatura in lstMappatura)
            {
                // Each row is guarded on its own, so a bad row is skipped without stopping the
                // others. A Substring out of range, a bad Inizio or Lunghezza value, or a
                // duplicate field name all land in the empty catch, and no error message is set.
                try
                {
                    if (corpoMappatura.TipoDato == "A")
                    {
                        // Inizio is a zero-based start and Lunghezza is a character count. For
                        // barcode "ABCDEFGH" with Inizio 2 and Lunghezza 3, the value is "CDE". A
                        // barcode too short for the slice throws, and that row is dropped.
                        string value = barcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza)); // Substring a partire da x per y caratteri
                        // The mapping's CodCampo is matched against the category field number
                        // NumCampo. A mapped field the category lacks is ignored.
                        CorpoCategoria corpoCat = lstCatCorpo.Find(x => x.NumCampo == corpoMappatura.CodCampo);
                        if (corpoCat != null)
                        {
                            // Dictionary.Add throws when two rows map to the same field name. The
                            // catch then keeps the first value and drops the later ones.
                            lstObject.Add(corpoCat.Nome, value);
                        }
                    }
                }
                catch { }
            }
            idDoc = -1;
            MsgError = String.Empty;

            try
            {
                ClsDocumento objDoc = null;
                // The existing-document check runs only for these two options. With any other
                // option a new document is always created, even if the barcode is already filed in
                // the category.
                if (opzioniArchSeEsistente == sdkOpzioniArchSeFilePresente.NON_ARCHIVIARE || opzioniArchSeEsistente == sdkOpzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE)
                {
                    // The lookup is done by category and full barcode string. The field values
                    // extracted above play no part in it.
                    List<int> lstDoc = ClsDocumento.FiltroBarcode(codCagoria, barcode);
                    if (lstDoc != null && lstDoc.Count > 0)
                    {
                        // With this option any earlier document carrying the same barcode makes
                        // the call fail. Nothing is written.
                        if (opzioniArchSeEsistente == sdkOpzioniArchSeFilePresente.NON_ARCHIVIARE)
                        {
                            MsgError += "La categoria (" + codCagoria.ToString() + ") ove doveva essere archiviato il file possiede già dei file archiviati tramite lo stesso barcode: '" + barcode + "'";
                            return false;
                        }
                        else if (lstDoc.Count > 1)
                        {
                            MsgError += "La categoria (" + codCagoria.ToString() + ") ove doveva essere archiviato il file possiede più di un file archiviato tramite lo stesso barcode: '" + barcode + "'";
                            return false;
                        }

                        // From here exactly one existing document is being replaced. Its id is the
                        // single entry in lstDoc.
                        objDoc = ClsDocumento.GetDocumentoById(codCagoria, lstDoc[0], false);

                        // A signed document, or one in a lot that is not open, is never
                        // overwritten. The call fails with a message and leaves the document
                        // untouched.
                        if (objDoc.IsFirmato)
                        {
                            MsgError += "Il documento che era stato  precedentemente archiviati automaticamente tramite barcode, risulta firmato pertanto non modificabile.";
                            return false;
                        }
                        else if (objDoc.IsInLottoNonAperto())
                        {
                            MsgError += "Il documento che era stato  precedentemente archiviati automaticamente tramite barcode, risulta associatop a un lotto non aperto e quindi  non modifcabile.";
                            return false;
                        }
                    }
                }
                // objDoc is still null here when no match was found or when the option does not
                // check. Either way a new document is built.
                if (objDoc == null)
                {
                    // Id 0 asks for a new, empty document of the category. It gets a real id only
                    // when SalvaDocumento succeeds.
                    objDoc = ClsDocumento.GetDocumentoById(codCagoria, 0, false);
                }

                // When MantieniFile is false, the source file may be removed once archiving is
                // done.
                objDoc.MantieniFileOriginale = MantieniFile;

                objDoc.ValoreBarcode = barcode;
                // The document must have a field named "BarcodeNTSP" (the same text as
                // CampoBarcodeNtsp). If it does not, Find returns null and this line throws. The
                // outer catch then returns false with the exception text.
                objDoc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("BarcodeNTSP")).Valore = barcode;
                // Each extracted value is written to every document field whose name matches the
                // mapped category field. Fields with no extracted value keep what they had:
                // defaults on a new document, old values on a replaced one.
                foreach (var item in lstObject)
                {
                    for (int i = 0; i < objDoc.ValoriCorpo.Count; i++)
                    {
                        if (item.Key == objDoc.ValoriCorpo[i].CorpoCat.Nome)
                        {
                            // Fields of type "d" (any case) are stored as a date with the time
                            // part dropped. Text that Convert.ToDateTime cannot parse throws here
                            // and fails the whole call, not only that field.
                            if (string.Equals(objDoc.ValoriCorpo[i].CorpoCat.Tipo, "d", StringComparison.OrdinalIgnoreCase))
                            {
                                objDoc.ValoriCorpo[i].Valore = Convert.ToString(Convert.ToDateTime(item.Value).Date);
                            }
                            else 
                            {
                                objDoc.ValoriCorpo[i].Valore = item.Value.ToString();
                            }
                        }
                    }
                }
                // The file content is loaded first. The paths and the file name are then set from
                // the same PathFile, so the stored name always matches the loaded content.
                objDoc.LoadStreamFromfile(PathFile);
                objDoc.PathCompletoFile = PathFile;
                objDoc.PathCompletoFileDowload = PathFile;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                // The name comes from the last segment of PathFile.
                objDoc.SetNomeFile(nomeFile);

                // This step can append text to MsgError and still let the save go ahead. A true
                // result may therefore come with a non-empty MsgError.
                objDoc.AggiornaAtributiDaTabelleBase(out MsgError);
                // A failed save returns false, and idDoc stays -1.
                if (!objDoc.SalvaDocumento())
                {
                    return false;
                }

                // IdDocumento is filled by a successful save. Its value is returned as the archive
                // id.
                idDoc = objDoc.IdDocumento.Value;

                return true;
            }
            catch (Exception ex)
            {
                // Any exception replaces whatever MsgError held before with the exception text.
                MsgError = ex.Message;
                return false;
            }
        }

        public static string LoginBF
        {
            get
            {
                // This reads the login of the current framework session, so it reflects the last
                // successful login.
                return ClsFramework.Login;
            }
        }

        public static string DittaBF
        {
            get
            {
                // This reads the company code of the current framework session.
                return ClsFramework.CodiceDitta;
            }
        }

        /// <summary>
        /// Metodo utilizzato per la sostituzione di stringhe per barcode al contrario.
        /// </summary>
        /// <param name="bDecodifica">Booleano che indica se la sostituzione è inversa o normale</param>
        /// <param name="tipoTranscodifica">Transcodifica da effettuare</param>
        /// <param name="partialStringBarcode_Input">Valore di partenza</param>
        /// <param name="bSostituzioniEffettuate">Valore di ritorno</param>
        /// <param name="partialStringBarcode_Output">Valore di ritorno</param>
        /// <returns>Se questo Booleano ritorna true allora ha effettuato tutte le sostituzioni settate</returns>
        public bool StringaSostitutivaInBarcode(bool bDecodifica, ClsBarcodeTranscodifiche.enumTipologieTranscodifiche tipoTranscodifica, string partialStringBarcode_Input, ref bool bSostituzioniEffettuate, ref string partialStringBarcode_Output)
        {
            // A new transcoder instance is made on each call. The result and both ref outputs come
            // straight from it.
            return new ClsBarcodeTranscodifiche().StringaSostitutivaInBarcode(bDecodifica, tipoTranscodifica, partialStringBarcode_Input, ref bSostituzioniEffettuate, ref partialStringBarcode_Output);
        }
        #endregion

        public static string CampoBarcodeNtsp
        {
            get
            {
                // This must stay equal to the field name searched in
                // SDK_ArchiviaDocumentoInCategoriaDaBarcode.
                return "BarcodeNTSP";
            }
        }

        /// <summary>
        /// The keys of lstFiltri are category field numbers and the values are the text to match.
        /// Every filter is an "=" comparison, and the filters combine into one query.
        /// </summary>
        public static DateTime GetDataUltMod(string login, string codDitta, string strAzinedaBusiness, int idCategoria, Dictionary<int, string> lstFiltri, ref string msgErrore)
        {
            List<ClsFiltroGenerico> lstFiltriFramework = new List<ClsFiltroGenerico>();
            // An empty filter dictionary sends no filters, and the search covers the whole
            // category.
            foreach (var item in lstFiltri)
            {

                ClsStrutturaProspettive objProsp = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, item.Key);
                if (objProsp == null)
                {
                    // One unknown field number stops everything. DateTime.MinValue is the failure
                    // marker, so callers must test for it before using the date.
                    msgErrore = clsErrori.GetErrorDescription(enumErrore.MANCA_CAMPO_CATEGORIA, idCategoria.ToString(), item.Key.ToString());
                    return DateTime.MinValue;
                }
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = objProsp.Nome;
                // The filter type comes from the field's type letter, so each value is compared as
                // that field's type.
                filtro.Tipo = Tipo.GetTipoGenericByLettera(objProsp.Tipo);
                filtro.Operatore = "=";
                filtro.Valore = item.Value;
                lstFiltriFramework.Add(filtro);
            }
            return ClsDocumento.GetDataUltMod(login, codDitta, strAzinedaBusiness, idCategoria, lstFiltriFramework);
        }
        /// <summary>
        /// Returns what ClsDocumento.setZipByCategoria returns. Every failure detected here returns
        /// "" and sets msgErrore.
        /// </summary>
        public static string setZipByCategoria(string login, string codDitta, string strAzinedaBusiness, int idCategoria, Dictionary<int, string> lstFiltri, string pathZip, ref string msgErrore)
        {
            string codDittaBF = "";
            string errore = "";
            List<ClsFiltroGenerico> lstFiltriFramework = new List<ClsFiltroGenerico>();
            // The filters are built the same way as in GetDataUltMod: one "=" filter per field
            // number. An unknown field number fails the call.
            foreach (var item in lstFiltri)
            {

                ClsStrutturaProspettive objProsp = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, item.Key);
                if (objProsp == null)
                {
                    msgErrore = "Campo non trovato per la categoria:" + idCategoria.ToString() + "numero:" + item.Key.ToString();
                    return "";
                }
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = objProsp.Nome;
                filtro.Tipo = Tipo.GetTipoGenericByLettera(objProsp.Tipo);
                filtro.Operatore = "=";
                filtro.Valore = item.Value;
                lstFiltriFramework.Add(filtro);
            }
            // The business company and ditta codes are mapped to the archive company. Without a
            // mapping nothing is exported.
            ClsBusDitte objDittaBus = ClsBusDitte.GetByDittaBusiness(codDitta, strAzinedaBusiness);
            if (objDittaBus == null)
            {
                msgErrore = "Nessuna ditta BusinessFile associata all'azienda Bus: " + strAzinedaBusiness + " e ditta Bus:" + codDitta;
                return "";
            }
            else
            {
                codDittaBF = objDittaBus.DittaBed; // Ditta BusinessFile
            }
            // A new instance is used only to open the session. The static calls after it rely on
            // that session being active.
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
            if (sdk.InitFunzioniGestione(login, codDittaBF, out errore) == true)
            {
                // The export runs under the mapped archive company, not the business ditta code
                // passed in.
                return ClsDocumento.setZipByCategoria(login, codDittaBF, strAzinedaBusiness, idCategoria, lstFiltriFramework, pathZip, ref msgErrore);
            }
            else
            {
                // The reason returned by InitFunzioniGestione is appended directly after the fixed
                // text.
                msgErrore = "Login fallito!" + errore;
                return "";
            }
        }

        /// <summary>
        /// Same flow as setZipByCategoria: filters, company mapping, then session. Only the final
        /// call differs.
        /// </summary>
        public static string setDowloadByCategoria(string login, string codDitta, string strAzinedaBusiness, int idCategoria, Dictionary<int, string> lstFiltri, string pathZip, ref string msgErrore)
        {
            string codDittaBF = "";
            string errore = "";
            List<ClsFiltroGenerico> lstFiltriFramework = new List<ClsFiltroGenerico>();
            // Field numbers are turned into "=" filters. An unknown number returns "" with a
            // message.
            foreach (var item in lstFiltri)
            {

                ClsStrutturaProspettive objProsp = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, item.Key);
                if (objProsp == null)
                {
                    msgErrore = "Campo non trovato per la categoria:" + idCategoria.ToString() + "numero:" + item.Key.ToString();
                    return "";
                }
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = objProsp.Nome;
                filtro.Tipo = Tipo.GetTipoGenericByLettera(objProsp.Tipo);
                filtro.Operatore = "=";
                filtro.Valore = item.Value;
                lstFiltriFramework.Add(filtro);
            }
            // The business company and ditta codes are mapped to the archive company.
            ClsBusDitte objDittaBus = ClsBusDitte.GetByDittaBusiness(codDitta, strAzinedaBusiness);
            if (objDittaBus == null)
            {
                msgErrore = "Nessuna ditta BusinessFile associata all'azienda Bus: " + strAzinedaBusiness + " e ditta Bus:" + codDitta;
                return "";
            }
            else
            {
                codDittaBF = objDittaBus.DittaBed; // Ditta BusinessFile
            }
            // A new instance opens the session for the static call that follows.
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
            if (sdk.InitFunzioniGestione(login, codDittaBF, out errore) == true)
            {
                return ClsDocumento.setDowloadByCategoria(login, codDittaBF, strAzinedaBusiness, idCategoria, lstFiltriFramework, pathZip, ref msgErrore);
            }
            else
            {
                msgErrore = "Login fallito!" + errore;
                return "";
            }
        }

        #region Metodi Fascicoli

        /// <summary>
        /// Metodo utilizzato per ottenere il codice fascicolo a cui è associata la commessa.
        /// </summary>
        /// <param name="codDitta">Ditta Business (codice azienda)</param>
        /// <param name="codAzBusiness">Codice Azienda Business</param>
        /// <param name="codCommessa">Codice Commessa</param>
        /// <param name="codiceFascicolo">Ritorna il codice fascicolo associato alla commessa</param>
        /// <param name="errore">Ritorna il valore dell'errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_GetCodiceFascicoloByCodiceCommessa(string codDitta, string codAzBusiness, int codCommessa, ref int codiceFascicolo, ref string errore)
        {
            bool isExecuted = false;

            try
            {
                // codiceFascicolo is assigned whatever the lookup returns, even when it also
                // reports an error. Check the return value before using it.
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodCommessa(codDitta, codAzBusiness, codCommessa, out errore);

                // Success means only that no error text came back. An exception leaves isExecuted
                // false, with the message in errore.
                if (string.IsNullOrEmpty(errore))
                {
                    isExecuted = true;
                }

            }
            catch (Exception ex)
            {

                errore = ex.Message;

            }


            return isExecuted;

        }

        /// <summary>
        /// Metodo utilizzato per ottenere il codice del fascicolo associato all'opportunità in input.
        /// </summary>
        /// <param name="codDitta">Ditta Business (codice azienda)</param>
        /// <param name="codAzBusiness">Codice Azienda Business</param>
        /// <param name="codOppo">Codice Opportunità</param>
        /// <param name="codiceFascicolo">Ritorna il codice fascicolo associato all'opportunità</param>
        /// <param name="errore">Ritorna il valore dell'errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_GetCodiceFascicoloByCodiceOppo(string codDitta, string codAzBusiness, int codOppo, ref int codiceFascicolo, ref string errore)
        {
            bool isExecuted = false;

            try
            {
                // Same rule as the lookup by commessa: success means errore is still empty after
                // the call.
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodOppo(codDitta, codAzBusiness, codOppo, out errore);

                if (string.IsNullOrEmpty(errore))
                {
                    isExecuted = true;
                }

            }
            catch (Exception ex)
            {

                errore = ex.Message;

            }


            return isExecuted;
        }

        /// <summary>
        /// Metodo utilizzato per ottenere il codice fascicolo associato all'offerta in input.
        /// </summary>
        /// <param name="codDitta">Ditta Business (codice azienda)</param>
        /// <param name="codAzBusiness">Codice Azienda Business</param>
        /// <param name="td_anno">Anno offerta</param>
        /// <param name="td_numord">Numero Offerta</param>
        /// <param name="td_serie">Serie Offerta</param>
        /// <param name="td_tipork">Tipo Offerta</param>
        /// <param name="codiceFascicolo">Ritorna il codice del fascicolo associato all'offerta</param>
        /// <param name="errore">Ritorna l'eventuale errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_GetCodiceFascicoloByCodiceOfferta(string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork, ref int codiceFascicolo, ref string errore)
        {
            bool isExecuted = false;

            try
            {
                // Same rule: a non-empty errore makes the result false, even though
                // codiceFascicolo has been assigned.
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodOfferta(codDitta, codAzBusiness, td_anno, td_numord, td_serie, td_tipork, out errore);

                if (string.IsNullOrEmpty(errore))
                {
                    isExecuted = true;
                }

            }
            catch (Exception ex)
            {

                errore = ex.Message;

            }

            return isExecuted;
        }

        /// <summary>
        /// Metodo utilizzato per bloccare o meno il fascicolo
        /// </summary>
        /// <param name="fascicolo_testa_ID">ID del fascicolo</param>
        /// <param name="isBloccato">Booleano per bloccare o sbloccare il fascicolo</param>
        /// <param name="errore">Ritorna l'eventuale errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_SetBloccoFascicolo(int fascicolo_testa_ID, bool isBloccato, ref string errore)
        {
            bool isExecuted = false;

            try
            {
                // The result comes straight from SetBloccoFascicolo. An exception turns it into
                // false, with the message in errore.
                isExecuted = ClsFascicolo.SetBloccoFascicolo(fascicolo_testa_ID, isBloccato, out errore);
            }
            catch (Exception ex)
            {

                errore = ex.Message;
                
            }

            return isExecuted;
        }

        /// <summary>
        /// Metodo utilizzato per la duplicazione di un fascicolo. Possibilità di scegliere se Clonarla o Duplicala
        /// </summary>
        /// <param name="codFasc">ID del fascicolo logico</param>
        /// <param name="idFascicoloDestinazione">Codice Fascicolo di Destinazione</param>
        /// <param name="IsDuplica">Booleano per duplicare(True) o clonare(False)  il fascicolo</param> 
        /// <param name="errore">Ritorna l'eventuale errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_DuplicaFascicolo(int codFasc, int idFascicoloDestinazione, bool IsDuplica, ref string errore)
        {
            bool isExecuted = false;

            try
            {
                // IsDuplica true duplicates the dossier and false clones it, as the parameter
                // describes. Exceptions become false plus a message.
                isExecuted = ClsFascicolo.DuplicaFascicolo(codFasc, idFascicoloDestinazione, IsDuplica, out errore);
            }
            catch (Exception ex)
            {

                errore = ex.Message;

            }

            return isExecuted;
        }

        /// <summary>
        /// Metodo utilizzato per impostare la revisione delle offerte del CRM
        /// </summary>
        /// <param name="codDitta">Ditta Business (codice azienda)</param>
        /// <param name="codAzBusiness">Codice Azienda Business</param>
        /// <param name="td_anno">Anno offerta</param>
        /// <param name="td_numord">Numero Offerta</param>
        /// <param name="td_serie">Serie Offerta</param>
        /// <param name="td_tipork">Tipo Offerta</param>
        /// <param name="IsSposta">Booleano per indicare se la categoria revisione cambia</param>
        /// <param name="codCagtOrig">Codice della Categoria Attuale</param>
        /// <param name="codCagtDest">Codice della Categoria dove si sposterà la revisione</param>
        /// <param name="errore">Ritorna l'eventuale errore</param>
        /// <returns>Ritorna True se il metodo è eseguito senza alcun tipo di errore altrimenti ritorna False</returns>
        public bool SDK_SetRevisioneCRM_Offerta(string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork, bool IsSposta, int codCagtOrig, int codCagtDest, ref string errore)
        {
            bool isExecuted = false;
            // The instance is made before the try, so only the call itself is guarded.
            ClsInfoBus clsInfobus = new ClsInfoBus();
            try
            {
                isExecuted = clsInfobus.SetRevisioneCRM_Offerta(codDitta, codAzBusiness, td_anno, td_numord, td_serie, td_tipork, IsSposta, codCagtOrig, codCagtDest, ref errore);
            }
            catch (Exception ex)
            {

                errore = ex.Message;

            }

            return isExecuted;
        }


        #endregion

        #region Metodi DocEasy

        /// <summary>
        /// Metodo che permette di effettuare il CheckOut di un documento aggiungendogli un Lock.
        /// </summary>
        /// <param name="idCategoria">Id della categoria FrameWork</param>
        /// <param name="idDocumento">Id del Documento FrameWork</param>
        /// <param name="percorsoFileEstrazione">Path del file da effettuare l'estrazione</param>
        /// <param name="percorsoFileEstratto">Path dove viene esportato il file</param>
        /// <param name="errore">Parametro di ritorno contenente l'eventuale errore</param>
        /// <returns>Se questo booleano ritorna true allora effettua il CheckOut con successo</returns>
        public bool SDK_DocumentoCheckout(int idCategoria, int idDocumento, string percorsoFileEstrazione, ref string percorsoFileEstratto, ref string errore)
        {
            // The out values are cleared first. A missing document therefore returns false with an
            // empty errore and an empty path.
            bool isCheckout = false;
            errore = string.Empty;
            percorsoFileEstratto = string.Empty;
            try
            {
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDoc != null)
                {
                    // A document already extracted by anyone cannot be checked out again. The
                    // message names the folder and the user that hold it.
                    if (!objDoc.IsLockFileEstratto)
                    {
                        ClsUtenti objUtente = new ClsUtenti();
                        // The extraction folder defaults only when the caller passes none. The
                        // user's CartellaEstratti is used first, then PATH_LOCAL_USER. If the user
                        // lookup fails, the passed path is used as it is.
                        if (objUtente.GetUtente(ClsFramework.Login, out objUtente))
                        {
                            if (string.IsNullOrEmpty(percorsoFileEstrazione))
                            {
                                if (string.IsNullOrEmpty(objUtente.CartellaEstratti))
                                {
                                    percorsoFileEstrazione = ClsFramework.PATH_LOCAL_USER;
                                }
                                else
                                {
                                    percorsoFileEstrazione = objUtente.CartellaEstratti;
                                }
                            }
                        }

                        // The path is the folder plus a backslash plus the stored file name. For
                        // folder C:\Estratti and name a.pdf it is C:\Estratti\a.pdf.
                        percorsoFileEstratto = percorsoFileEstrazione + "\\" + objDoc.getNomeFile();

                        objDoc.PathCartellaEstratti = percorsoFileEstrazione;
                        // The lock, the user and the time are recorded before the download. A
                        // download that fails or throws still leaves the document marked as
                        // extracted.
                        objDoc.IsLockFileEstratto = true;
                        objDoc.UtenteFileEstratto = objUtente.Login;
                        objDoc.DataFileEstratto = DateTime.Now;
                        objDoc.AggiornaEstrazioneFile();

                        // The result of the download alone decides the returned value.
                        isCheckout = objDoc.DowloadFile(percorsoFileEstratto, false);
                    }
                    else
                    {
                        errore = string.Format("Il file {0} risulta estratto da {1}", objDoc.PathCartellaEstratti, objDoc.UtenteFileEstratto);
                    }
                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }

            return isCheckout;
        }

        /// <summary>
        /// Metodo utilizzato per rimuovere il lock di un documento (CheckIn).
        /// </summary>
        /// <param name="idCategoria">Id della categoria FrameWork</param>
        /// <param name="idDocumento">Id del Documento FrameWork</param>
        /// <param name="pathFileEstrazione">Path del file da effettuare l'estrazione</param>
        /// <param name="errore">Parametro di ritorno contenente l'eventuale errore</param>
        /// <returns>Se questo booleano ritorna vero allora il file è stato archiviato correttamente</returns>
        public bool SDK_DocumentoCheckin(int idCategoria, int idDocumento, string pathFileEstrazione, ref string errore)
        {
            bool isCheckin = false;
            errore = string.Empty;

            try
            {
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDoc != null)
                {
                    // Check-in is accepted only for a document that is currently extracted.
                    if (objDoc.IsLockFileEstratto)
                    {
                        // Only the user who extracted the file may check it in. Login names are
                        // compared without regard to case.
                        if (ClsFramework.Login.ToLower() == objDoc.UtenteFileEstratto.ToLower())
                        {
                            // The file is looked for in the given folder under the stored file
                            // name. Callers must pass the same folder used at checkout.
                            string percorsoFile = pathFileEstrazione + "\\" + objDoc.getNomeFile();

                            if (!string.IsNullOrEmpty(percorsoFile))
                            {
                                // The content to save is read from the extracted copy.
                                objDoc.PathCompletoFileDowload = percorsoFile;

                                // The local copy is deleted only after a successful save. If the
                                // save fails, the copy stays and false is returned with an empty
                                // errore.
                                if (objDoc.SalvaDocumento())
                                {
                                    ClsGestoreFiles.DeleteFile(percorsoFile, false);

                                    isCheckin = true;
                                }
                            }

                        }
                        else
                        {
                            errore = string.Format("Impossibile archiviare il file {0} perchè estratto da altro utente '{1}'", objDoc.PathCartellaEstratti, objDoc.UtenteFileEstratto);
                        }

                    }
                    else
                    {
                        errore = string.Format("Il file {0} non risulta estratto", objDoc.PathCartellaEstratti);
                    }
                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }

            return isCheckin;
        }

        /// <summary>
        /// Metodo utilizzato per trovare i documenti che risultano essere estratti da un utente
        /// </summary>
        /// <param name="idCategoria">Id della categoria FrameWork</param>
        /// <param name="idDocumento">Id del Documento FrameWork</param>
        /// <param name="messaggio">Parametro di ritorno contentente il risultato della query</param>
        /// <param name="errore">Parametro di ritorno contenente l'eventuale errore</param>
        /// <returns>Se ritorna true allora il file è estratto da un utente</returns>
        public bool SDK_DocumentoIsEstratto(int idCategoria, int idDocumento, ref string messaggio, ref string errore)
        {
            bool isEstratto = false;
            errore = string.Empty;
            messaggio = string.Empty;

            try
            {
                // A missing document returns false with no error. Callers cannot tell it apart
                // from a document that is not extracted.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDoc != null)
                {
                    if (objDoc.IsLockFileEstratto)
                    {
                        // The message reports the full extracted path: the folder plus the file
                        // name.
                        messaggio = string.Format("Il file {0} risulta estratto da {1}", objDoc.PathCartellaEstratti + "\\" + objDoc.getNomeFile(), objDoc.UtenteFileEstratto);
                        isEstratto = true;
                    }
                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                messaggio = string.Empty;
                errore = ex.Message;
            }

            return isEstratto;
        }

        /// <summary>
        /// Metodo utilizzato per effettuare una ricerca documentale
        /// </summary>
        /// <param name="busSalvataggioSDK">Oggetto inizializzato dalla classe ClsBusSalvataggio necessario per effettuare una ricerca</param>
        /// <param name="codCateg">Codice Categoria dove effettuare la ricerca</param>
        /// <param name="documentiTrovati">Parametro di ritorno contentente il risultato della ricerca</param>
        /// <param name="error">Parametro di ritorno contenente l'eventuale errore</param>
        /// <returns>Se ritorna True allora ha effettuato la ricerca correttamente altrimenti se ritorna False vi è stato almeno un errore nell'esecuzione del metodo</returns>
        public bool SDK_RicercaDocByCategoria(ClsBusSalvataggio busSalvataggioSDK, int codCateg, out Dictionary<int, List<int>> documentiTrovati, out string error)
        {
            bool isSuccess = false;
            error = string.Empty;
            documentiTrovati = new Dictionary<int, List<int>>();
            // busSalvataggioSDK is read before the try, so a null argument throws to the caller
            // instead of being reported in error.
            string username = busSalvataggioSDK.UtenteBUS;
            string codDitta = busSalvataggioSDK.DittaBUS;

            try
            {
                ClsDocumento o_ClsDocumento = new ClsDocumento(this);
                // A failed login returns false. error is left empty here.
                if (Login(username, busSalvataggioSDK.AziendaBus, codDitta))
                {
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);

                    o_ClsDocumento.BusSalvataggio = busSalvataggio;
                    // The mapping check also fills in Serie and Registro. They are copied onto the
                    // fresh ClsInfoBus so the search uses them.
                    isSuccess = o_ClsDocumento.ControllaMappatura(o_ClsDocumento.BusSalvataggio, false, out error);

                    if (isSuccess)
                    {
                        busSalvataggio.Serie = o_ClsDocumento.BusSalvataggio.Serie;
                        busSalvataggio.Registro = o_ClsDocumento.BusSalvataggio.Registro;
                        o_ClsDocumento.BusSalvataggio = busSalvataggio;

                        // The search returns document ids grouped by category id.
                        Dictionary<int, List<int>> dicDocumenti = o_ClsDocumento.BusSalvataggio.GetRicercaDocumenti(false);

                        // Only the requested category is kept. Results from other categories are
                        // dropped, and an empty result still returns true.
                        foreach (KeyValuePair<int, List<int>> item in dicDocumenti)
                        {
                            if (item.Key == codCateg)
                            {
                                documentiTrovati.Add(item.Key, item.Value);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                error = ex.Message;
            }

            return isSuccess;
        }
        #endregion

        #region variabili/costanti visualizzatore

        public static bool VisualizzaMessaggi
        {
            get { return ClsException.VisualizzaMessaggio; }
            set { ClsException.VisualizzaMessaggio = value; }
        }

        public static ClsStrutture.enumMessaggeType TipoMessaggio
        {
            get { return ClsException.TipoMessaggio; }
            set
            {
                ClsException.TipoMessaggio = value;
                // Choosing Silent sets VisualizzaMessaggi to true, and every other type sets it to
                // false. Set VisualizzaMessaggi after TipoMessaggio if another combination is
                // needed.
                if (value == ClsStrutture.enumMessaggeType.Silent)
                    VisualizzaMessaggi = true;
                else
                    VisualizzaMessaggi = false;
            }
        }

        public static void AzzeraListaMessaggiErrore()
        {
            ClsException.AzzeraListaMessaggiErrore();
        }
        public static List<ClsErrore> GetListaMessaggiErrore()
        {
            return ClsException.GetListaMessaggiErrore();
        }

        public static ClsStrutture.enumMessaggeType TipoMessaggioAttuale
        {
            get { return ClsException.TipoMessaggioAttuale; }
            set { ClsException.TipoMessaggioAttuale = value; }
        }
        #endregion variabili/costanti visualizzatore

        #region Metodi x modulo WEBGATE


        /// <summary>
        /// Metodo per ricerca di una categoria.
        /// Le informazioni con ForzaRicerca impostato vengono ricercate anche singolarmente.
        /// </summary>
        /// <returns>bool Esito Dati</returns>
        public bool SDK_Ricerca(ClsBusSalvataggio busSalvataggioSDK, out Dictionary<int, List<int>> lstListaDocumentiSDK, out string MsgError)
        {
            // If the login fails, this method returns false with MsgError left empty.
            bool isSuccess = true;
            lstListaDocumentiSDK = null;
            MsgError = String.Empty;
            try
            {
                string username = busSalvataggioSDK.UtenteBUS;
                string codDitta = busSalvataggioSDK.DittaBUS;
                ClsDocumento o_ClsDocumento = new ClsDocumento(this);
                if (Login(username, busSalvataggioSDK.AziendaBus, codDitta))
                {
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);

                    o_ClsDocumento.BusSalvataggio = busSalvataggio;
                    isSuccess = o_ClsDocumento.ControllaMappatura(o_ClsDocumento.BusSalvataggio, false, out MsgError);
                    if (isSuccess)
                    {
                        // Serie and Registro resolved by the mapping check are carried over before
                        // the search runs.
                        busSalvataggio.Serie = o_ClsDocumento.BusSalvataggio.Serie;
                        busSalvataggio.Registro = o_ClsDocumento.BusSalvataggio.Registro;
                        o_ClsDocumento.BusSalvataggio = busSalvataggio;
                        Dictionary<int, List<int>> lstListaDocumenti = o_ClsDocumento.BusSalvataggio.GetRicercaDocumenti(false);
                        // A null search result is treated as empty, so the merge below can add to
                        // it.
                        if (lstListaDocumenti == null)
                            lstListaDocumenti = new Dictionary<int, List<int>>();
                        // Each item marked ForzaRicerca is searched on its own: it is made the
                        // only principal item and the search runs in forced mode. Its results are
                        // then merged in.
                        foreach (var item in busSalvataggio.ListaInfoSalvataggio)
                        {
                            if (!item.ForzaRicerca)
                                continue;

                            // The principal flags are cleared on every item so that only the
                            // current one counts. After the loop the flags still point at the last
                            // forced item.
                            foreach (var item1 in busSalvataggio.ListaInfoSalvataggio)
                            {
                                item1.bPrincipale = false;
                            }
                            item.bPrincipale = true;
                            o_ClsDocumento.BusSalvataggio = busSalvataggio;

                            Dictionary<int, List<int>> lstListaDocumentiAppo = o_ClsDocumento.BusSalvataggio.GetRicercaDocumenti(true);
                            if (lstListaDocumentiAppo != null)
                            {
                                // The merge is a union per category. Ids already present are not
                                // added twice.
                                foreach (var docAppo in lstListaDocumentiAppo)
                                {
                                    bool isGiaPresente = false;
                                    foreach (var doc in lstListaDocumenti)
                                    {
                                        if (doc.Key == docAppo.Key)
                                        {
                                            isGiaPresente = true;
                                            for (int i = 0; i < docAppo.Value.Count; i++)
                                            {
                                                // For example, {5: [1, 2]} merged with {5: [2, 3],
                                                // 7: [9]} gives {5: [1, 2, 3], 7: [9]}.
                                                if (!doc.Value.Contains(docAppo.Value[i]))
                                                    doc.Value.Add(docAppo.Value[i]);
                                            }
                                        }
                                    }
                                    // A category not seen before is added using the forced
                                    // search's own list.
                                    if (!isGiaPresente)
                                        lstListaDocumenti.Add(docAppo.Key, docAppo.Value);
                                }
                            }
                        }

                        // The custom category filter runs only when a business DLL is configured
                        // and there is something to filter. It may remove categories from the
                        // merged result.
                        if (lstListaDocumenti.Count > 0 && busSalvataggioSDK.DLL_Business != String.Empty)
                        {
                            RimuoviCategorieFiltroPersonalizzazione(busSalvataggioSDK, lstListaDocumenti);
                        }

                        // An empty result after filtering is reported as a failure with the "no
                        // document found" message. It is not returned as an empty dictionary.
                        if (lstListaDocumenti.Count > 0)
                        {
                            lstListaDocumentiSDK = lstListaDocumenti;
                            return true;
                        }
                        else
                        {
                            isSuccess = false;
                            MsgError = clsErrori.GetErrorDescription(enumErrore.NESSSUN_DOCUMENTO_TROVATO);
                        }
                    }
                    else
                    {
                        return false; // Controllo Mappature
                    }
                }
                else
                {
                    isSuccess = false; //Errore
                }
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
            return isSuccess;
        }

        #region Metodi x anteprima immagini

        /// <summary>
        /// Metodo che genera uno sreamOut(ByRef) di un '.jpg' partendo da uno streamIn(ByRef) di un file '.pdf'.
        /// Questo metodo restituisce uno sreamOut(ByRef) di '.jpg' generato da una singola pagina, pagina selezionabile.
        /// </summary>
        /// <param name="streamIn">stream di input in ByRef</param>
        /// <param name="streamOut">stream di output in ByRef</param>
        /// <param name="estensioneFile">estensione de file in ingresso.</param>
        /// <param name="numPagePdf">numero pagina da ottenere</param>
        /// <param name="maxWidth">dimensione massima della larghezza in output</param>
        /// <param name="maxHeight">dimensione massima dell'altezza in output</param>
        /// <param name="pages">può uscire PAGINE : indica il numero di pagine del file originale(solo per i PDF)</param>
        /// <param name="errore">può uscire ERRORE : Indica un errore d(esecuzione</param>
        /// <returns>Restituisce sempre True; l'eventuale errore è riportato in errore</returns>
        public bool SDK_GeneraThumbnail(Stream streamIn, out Stream streamOut, string estensioneFile, short numPagePdf, int maxWidth, int maxHeight, out int pages, out string errore)
        {
            bool isSuccess = true;
            errore = string.Empty;
            streamOut = null;
            pages = 0;

            try
            {
                // The image library must be registered first. If registration fails, no image is
                // made, streamOut stays null and errore holds the reason.
                if (ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out errore))
                {
                    // streamOut and pages are filled by the file manager. pages counts the pages
                    // of the source file, and only PDF files report it.
                    ClsGestoreFiles.GeneraThumbnail(streamIn, out streamOut, estensioneFile, numPagePdf, maxWidth, maxHeight, out pages);
                }
                // The return value is always true, whether or not a thumbnail was made. Callers
                // must check errore and streamOut.
                return isSuccess;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return isSuccess;
            }
        }

        /// <summary>
        /// Metodo che genera uno sreamOut(ByRef) di un '.jpg' partendo da uno streamIn(ByRef) di un file '.pdf'.
        /// Questo metodo restituisce uno sreamOut(ByRef) di '.jpg' generato da una test pdf(anteprima documento).
        /// </summary>
        /// <param name="streamIn">stream di input in ByRef</param>
        /// <param name="streamOut">stream di output in ByRef</param>
        /// <param name="estensioneFile">estensione de file in ingresso.</param>
        /// <param name="errore">può uscire ERRORE : Indica un errore d(esecuzione</param>
        /// <returns>Restituisce sempre True; l'eventuale errore è riportato in errore</returns>
        public bool SDK_GeneraAnteprimaDocumento(Stream streamIn, out Stream streamOut, string estensioneFile, out string errore)
        {
            bool isSuccess = true;
            errore = string.Empty;
            streamOut = null;

            try
            {
                // As with thumbnails, no preview is made unless the image library registers.
                // errore then explains why.
                if (ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out errore))
                {
                    bool TXT;
                    // The input stream is passed by ref and may be replaced by a processed
                    // version. The preview below is built from that result. The TXT flag is not
                    // used afterwards.
                    ClsGestoreFiles.ElaboraAnteprimaDocumento(ref streamIn, estensioneFile, out TXT);
                    ClsGestoreFiles.GeneraAnteprimaDocumento(streamIn, out streamOut, estensioneFile);
                }
                // The result is always true. Check errore and streamOut for the outcome.
                return isSuccess;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return isSuccess;
            }
        }

        #endregion
        #endregion
    }
}
