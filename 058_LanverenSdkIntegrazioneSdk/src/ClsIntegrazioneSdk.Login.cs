/*
 * Handles logging in to the document archive from mapped Business codes or direct archive codes,
 * checks module enablement and mappings, forwards barcode-string and PDF requests to helper
 * classes, and runs document operations such as deleting, downloading, barcode linking across
 * categories and overwrite-style indexing. The overloads of Login and LoginBusinessFile each fill
 * in one default flag and pass the call on, ending at the nine-parameter LoginBusinessFile. That
 * overload runs ClsSecurity.ValidaLoginBusinessFile with TipoMessaggio set to DB, then optionally
 * checks one module. Several public methods call Login first and touch archive data only once it
 * succeeds. Errors are reported either through out or ref message strings or through ClsException,
 * which holds an error list and a TipoMessaggio that chooses between a Windows message box and
 * GestException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// ATTENZIONE: Testare tutti i metodi chiamare quindi principalmente dove c'è più di un parametro per capire
    /// se una modiifca o implementazione non fa sbagliare nulla a chi chiama il metodo
    /// ogni volta
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// 
        /// </summary>        
        /// <param name="nomeUtenteBusiness"></param>
        /// <param name="aziendaBusiness"></param>
        /// <param name="nomeDittaBusiness"></param>
        /// <param name="bymoduli"></param>
        /// <param name="bSaltaControlloApplicazioneFix"></param>
        /// <returns></returns>
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness, bool bymoduli, bool bSaltaControlloApplicazioneFix)
        {
            // This overload leaves the update check active by passing false for it, and forwards
            // everything else unchanged to the six-parameter Login.
            bool bSaltaControlloAggiornamento = false;
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness, bymoduli, bSaltaControlloApplicazioneFix, bSaltaControlloAggiornamento);

        }
        /// <summary>
        /// 
        /// </summary>        
        /// <param name="nomeUtenteBusiness"></param>
        /// <param name="aziendaBusiness"></param>
        /// <param name="nomeDittaBusiness"></param>
        /// <param name="bymoduli"></param>
        /// <param name="bSaltaControlloApplicazioneFix"></param>
        /// <returns></returns>
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness, bool bymoduli, bool bSaltaControlloApplicazioneFix, bool bSaltaControlloAggiornamento)
        {

            // Both the company and the user are looked up before either is tested, so both queries
            // always run; when both mappings are missing, only the company error is reported.
            ClsBusDitte busDitta = ClsBusDitte.GetByDittaBusiness(nomeDittaBusiness, aziendaBusiness);
            ClsBusUtenti busUtenti = ClsBusUtenti.GetByUtenteBusiness(nomeUtenteBusiness);

            // A missing mapping adds an error that carries the offending Business code to
            // ClsException under "Login" and returns false, so no archive login is attempted.
            if (busDitta == null)
            {
                ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.ELENCO_ERRORI_BUSINESS_FILE_DITTA_NON_VALIDA, nomeDittaBusiness), "Login");
                return false;
            }

            if (busUtenti == null)
            {
                ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.ELENCO_ERRORI_BUSINESS_FILE_UTENTE_NON_VALIDO, nomeUtenteBusiness), "Login");
                return false;
            }

            // The mapped DittaBed and UtenteBed codes go to LoginBusinessFile with an empty
            // password and the password-check flag off. noPermessi and DescrDitta are local
            // variables and their values are dropped after the call.
            string nomeDittaBed = busDitta.DittaBed;
            string UtenteBed = busUtenti.UtenteBed;
            bool noPermessi = false;
            string DescrDitta = "";
            return LoginBusinessFile(nomeDittaBed, UtenteBed, "", false, ref noPermessi, ref DescrDitta, bymoduli, bSaltaControlloApplicazioneFix, bSaltaControlloAggiornamento);

        }        

        public void SetDisabilitaControlliDocFascicoli(bool bDisabilitaControlli)
        {
            // This is a static call on ClsSecurity, so the setting does not depend on this
            // instance's state.
            ClsSecurity.SetBypassControlliDocFascicoli(bDisabilitaControlli);
        }
        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd, ref bool bNoPermessi, ref string descrDitta)
        {
            // The six-parameter public overload sets ByModuli to true, so module enablement is
            // checked after a successful validation unless the caller picks an overload that takes
            // ByModuli.
            bool bByModuli = true;
            return LoginBusinessFile(nomeDitta, nomeUtente, password, bControlloPwd, ref bNoPermessi, ref descrDitta, bByModuli);

        }

        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd, ref bool bNoPermessi, ref string descrDitta, bool ByModuli)
        {
            // The fix-application check is not skipped by default.
            bool bSaltaControlloApplicazioneFix = false;

            return LoginBusinessFile(nomeDitta, nomeUtente, password, bControlloPwd, ref bNoPermessi, ref descrDitta, ByModuli, bSaltaControlloApplicazioneFix);

        }


        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd, ref bool bNoPermessi, ref string descrDitta, bool ByModuli, bool bSaltaControlloApplicazioneFix)
        {
            // The update check is not skipped by default. A call that enters through the
            // six-parameter overload ends with ByModuli true and both skip flags false.
            bool bSaltaControlloAggiornamento = false;


            return LoginBusinessFile(nomeDitta, nomeUtente, password, bControlloPwd, ref bNoPermessi, ref descrDitta, ByModuli, bSaltaControlloApplicazioneFix, bSaltaControlloAggiornamento);

        }
        /// <summary>
        /// Esegue la Login a BusinessFile per le chiamate successive
        /// </summary>
        /// <param name="nomeDitta">
        /// Codice Ditta
        /// </param>
        /// <param name="nomeUtente">
        /// Codice Utente
        /// </param>
        /// <param name="password">
        /// Password dell'utente
        /// </param>
        /// <param name="bControlloPwd">
        /// se <c>true</c>,attiva il controllo sulla gestione della Password.
        /// </param>
        /// <param name="bNoPermessi">se <c>true</c>,l'utente non ha i permessi sulla ditta corrente.</param>
        /// <param name="descrDitta">Descrizione della Ditta.</param>
        /// <returns>
        /// <c>true</c> Se la Login ha avuto esito positivo, <c>false</c> se avvengono errori durante la Login.
        /// </returns>
        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd, ref bool bNoPermessi, ref string descrDitta, bool ByModuli, bool bSaltaControlloApplicazioneFix, bool bSaltaControlloAggiornamento)
        {
            // The current TipoMessaggio is saved, forced to DB for the validation call and
            // restored right afterwards. The restore comes before the failure branch, so the
            // reporting below runs with the caller's setting again.
            enumMessaggeType TipoMessaggioBk = TipoMessaggio;
            bool bRiavviaProcessi = false;
            bool SaltaControllaProcessiInBackground = false;
            string ErrorBusinessIdDocfascicoli = "";
            TipoMessaggio = enumMessaggeType.DB;
            bool bNoPermessiValidazione;
            // The skip-background-processes flag is false and the hard-coded false and SDK
            // provenance are fixed. The validation result for permissions lands in
            // bNoPermessiValidazione and is not copied to the caller's ref bNoPermessi, so
            // bNoPermessi and descrDitta come back as the caller passed them.
            bool LoginOk = ClsSecurity.ValidaLoginBusinessFile(nomeUtente, password, nomeDitta, out bNoPermessiValidazione, SaltaControllaProcessiInBackground, bControlloPwd, ByModuli, false , enumTipoProvenienzaLog.SDK, ref bRiavviaProcessi, bSaltaControlloAggiornamento, bSaltaControlloApplicazioneFix);
            TipoMessaggio = TipoMessaggioBk;
            if (!LoginOk)
            {
                // On failure the last entry of ClsException.lstErrore is taken as the message. It
                // is shown in a message box when ClsException.TipoMessaggio is WINDOWS or logged
                // as ERR through GestException when it is DB. With an empty list nothing is
                // reported, but false is still returned.
                if (ClsException.lstErrore.Count > 0)
                {
                    ErrorBusinessIdDocfascicoli = ClsException.lstErrore[ClsException.lstErrore.Count - 1].Descrizione;
                    if (ClsException.TipoMessaggio == enumMessaggeType.WINDOWS)
                        System.Windows.Forms.MessageBox.Show(ErrorBusinessIdDocfascicoli);
                    else if (ClsException.TipoMessaggio == enumMessaggeType.DB)
                        ClsException.GestException(ErrorBusinessIdDocfascicoli, enumErrorType.ERR, "LoginBusinessFile");
                }
                return false;
            }

            // The ClsSecurity instance is built around this object and disposed by the using block
            // on every exit, including the early returns inside it.
            using (ClsSecurity busSecurity = new ClsSecurity(this))
            {
                // With ByModuli false the module check is skipped, and a successful validation
                // alone makes the login succeed.
                if (ByModuli)
                {
                    // ClsSecurity.bChiaveLanveRenValida decides which module must be enabled:
                    // Business when it is true, Fascicoli otherwise. Only one of the two is
                    // checked per login.
                    if (ClsSecurity.bChiaveLanveRenValida)
                    {
                        if (!busSecurity.IsUtenteAbilitatoModulo(enumModuli.Business, false))
                        {
                            // The message names the module through GetNomeModuloFromId and is
                            // routed by ClsException.TipoMessaggio the same way as validation
                            // failures.
                            ErrorBusinessIdDocfascicoli = "Modulo: " + busSecurity.GetNomeModuloFromId(enumModuli.Business) + " non abilitato su questo computer.";
                            if (ClsException.TipoMessaggio == enumMessaggeType.WINDOWS)
                                System.Windows.Forms.MessageBox.Show(ErrorBusinessIdDocfascicoli);
                            else if (ClsException.TipoMessaggio == enumMessaggeType.DB)
                                ClsException.GestException(ErrorBusinessIdDocfascicoli, enumErrorType.ERR, "LoginBusinessFile");
                            else if (ClsException.TipoMessaggio == enumMessaggeType.DB)
                                ClsException.AddErrore(ErrorBusinessIdDocfascicoli, "LoginBusinessFile");
                            return false;
                        }
                    }
                    else
                    {
                        if (!busSecurity.IsUtenteAbilitatoModulo(enumModuli.Fascicoli, false))
                        {
                            ErrorBusinessIdDocfascicoli = "Modulo: " + busSecurity.GetNomeModuloFromId(enumModuli.Fascicoli) + " non abilitato su questo computer.";
                            if (ClsException.TipoMessaggio == enumMessaggeType.WINDOWS)
                                System.Windows.Forms.MessageBox.Show(ErrorBusinessIdDocfascicoli);
                            else if (ClsException.TipoMessaggio == enumMessaggeType.DB)
                                ClsException.GestException(ErrorBusinessIdDocfascicoli, enumErrorType.ERR, "LoginBusinessFile");
                            else if (ClsException.TipoMessaggio == enumMessaggeType.DB)
                                ClsException.AddErrore(ErrorBusinessIdDocfascicoli, "LoginBusinessFile");
                            return false;
                        }
                    }
                }
            }

            // Reached only when validation passed and, if ByModuli was set, the chosen module is
            // enabled.
            return true;
        }

        /// <summary>
        /// Copies the fields of the first entry flagged bPrincipale into every non-principal entry
        /// without overwriting keys those entries already hold. The entries are changed in place
        /// and the same list is returned. Example: principal {A:1, B:2} and other {B:9} make the
        /// other {B:9, A:1}.
        /// </summary>
        private List<ClsInfoSalvataggio> InserisciCampiDaPrincipale(List<ClsInfoSalvataggio> busSalvataggioSDK)
        {
            // -1 marks that no principal entry was found. In that case the list is returned
            // untouched, and only the first principal entry serves as the source.
            int indicePrincipale = -1;
            for (int i = 0; i < busSalvataggioSDK.Count; i++)
            {
                if (busSalvataggioSDK[i].bPrincipale)
                {
                    indicePrincipale = i;
                    break;
                }
            }
            if (indicePrincipale > -1)
            {
                for (int i = 0; i < busSalvataggioSDK.Count; i++)
                {
                    if (!busSalvataggioSDK[i].bPrincipale)
                    {
                        foreach (KeyValuePair<string, string> item in busSalvataggioSDK[indicePrincipale].ListCampiValore)
                        {
                            // The ContainsKey test keeps the entry's own value and stops Add from
                            // throwing on a key that is already present.
                            if (!busSalvataggioSDK[i].ListCampiValore.ContainsKey(item.Key))
                                busSalvataggioSDK[i].ListCampiValore.Add(item.Key, item.Value);
                        }
                    }
                }
            }
            return busSalvataggioSDK;
        }
        // questo metodo solitamente utilizzato per cancellare in caso di errori
        // o (bCancellaOLyBus) perchè non si vuole proprio vedere il documento in bf ma solo in esame ottico
        // solo il documento bus
        private static bool CancellaDocBus(Dictionary<int, List<int>> listaDocumentiSDK, bool bCancellaOLyBus)
        {
            // This overload passes false for bDelFirmato, so a signed document is never fully
            // deleted here; at most its Business save data is removed.
            bool bDelFirmato = false;
            return CancellaDocBus(listaDocumentiSDK, bCancellaOLyBus, bDelFirmato);
        }

        // questo metodo solitamente utilizzato per cancellare in caso di errori
        // o (bCancellaOLyBus) perchè non si vuole proprio vedere il documento in bf ma solo in esame ottico
        // solo il documento bus
        // oppure
        // il parametro bDelFirmato a true serve quando non votiamo vedere il documento firmato ma solo il barcode
        // e quindi cancellare sempre anche se il documento è firmato 
        private static bool CancellaDocBus(Dictionary<int, List<int>> listaDocumentiSDK, bool bCancellaOLyBus, bool bDelFirmato)
        {
            // An exception while loading or deleting ends the run with false. Documents deleted
            // before the failure stay deleted, because nothing is undone.
            try
            {
                string errore = "";
                // Keys are category ids and values are the ids of the documents within each
                // category. An empty dictionary gives true.
                foreach (var item in listaDocumentiSDK)
                {
                    foreach (var iddoc in item.Value)
                    {
                        ClsDocumento d = ClsDocumento.GetDocumentoById(item.Key, iddoc,false);
                        bool bIsDocCancellabile = d.IsDocCancellabile();

                        // A full delete through CancellaDocumento needs three things: the document
                        // is unsigned or bDelFirmato is set, bCancellaOLyBus is false, and
                        // IsDocCancellabile is true. Otherwise, if the document is still
                        // deletable, only its Business save data is removed. Example: a signed,
                        // deletable document with both flags false keeps the document and loses
                        // only the Business data.
                        if ((!d.IsFirmato || bDelFirmato) && !bCancellaOLyBus && bIsDocCancellabile)
                        {
                            // cancello se il doc non è firmato
                            if (!d.CancellaDocumento())
                                return false;
                        }
                        else 
                        {
                            if (bIsDocCancellabile)
                            {
                                // The first failed delete stops processing and returns false, and
                                // its errore text is not passed back to the caller. IdDocumento
                                // and IdCategoria are unwrapped with Value, so a null one throws
                                // and is caught below as false.
                                if (!d.BusSalvataggio.delete(d.IdDocumento.Value, d.IdCategoria.Value, out errore))
                                    return false;
                            }
                        }
                    }
                }
                // Reached only when every listed document was handled without a failed delete.
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// For each category id in a comma-separated list, finds the documents carrying the
        /// barcode. For each one not already linked, it adds the entries of a clone of the current
        /// save info, marked principal with Barcode provenance, and saves. Returns true once at
        /// least one document has been processed; error text comes back in errore.
        /// </summary>
        private bool SalvaDocumentoBarcodeAltreCategorie(ClsInfoBus infoBusSalvataggio, string barcodeDaCercare, string elencoIdCategParametro, out string errore)
        {
            errore= string.Empty;
            bool passato = false;
            try
            {
                // A null or empty category list returns false with an empty errore and makes no
                // lookups.
                if (!string.IsNullOrEmpty(elencoIdCategParametro))
                {
                    bool bGetPrincipali = false;
                    // The starting map holds documents already linked to this save info, not just
                    // principal ones, so a barcode match already linked is not processed again.
                    Dictionary<int, List<int>> lstDictIdCatIdDocSalvati = infoBusSalvataggio.GetRicercaDocumenti(bGetPrincipali);

                    foreach (string catParametro in elencoIdCategParametro.Split(','))
                    {
                        int idCategoriaParametro = 0;
                        // A token that fails to parse leaves 0, and zero or negative ids are
                        // skipped. TryParse accepts surrounding spaces, so "12, 7,x,0" processes
                        // categories 12 and 7 only.
                        Int32.TryParse(catParametro, out idCategoriaParametro);
                        if (idCategoriaParametro > 0)
                        {
                            Dictionary<int, string> documentiConBarcodeInAltreCategorie = ClsDocumento.GetListaIdDocumentiNomeFileByBarcode(idCategoriaParametro, barcodeDaCercare, this);

                            if (documentiConBarcodeInAltreCategorie.Count > 0)
                            {
                                foreach (KeyValuePair<int, string> item in documentiConBarcodeInAltreCategorie)
                                {
                                    int idDocumentoTrovatoConBarcode = item.Key;
                                    List<int> lstIdDocTrovati;
                                    if (!lstDictIdCatIdDocSalvati.TryGetValue(idCategoriaParametro, out lstIdDocTrovati)) lstIdDocTrovati = new List<int>();
                                    // The found id is recorded in the map before saving, so a
                                    // document is processed at most once per category even if the
                                    // lookup or the list repeats it.
                                    if (lstIdDocTrovati.FindAll(x => x == idDocumentoTrovatoConBarcode).Count == 0)
                                    {
                                        // Remove followed by Add replaces the category's entry.
                                        // When the list came from TryGetValue it is the same list
                                        // object, re-inserted with the new id added.
                                        lstDictIdCatIdDocSalvati.Remove(idCategoriaParametro);
                                        lstIdDocTrovati.Add(idDocumentoTrovatoConBarcode);
                                        lstDictIdCatIdDocSalvati.Add(idCategoriaParametro, lstIdDocTrovati);
                                        using (ClsDocumento d = ClsDocumento.GetDocumentoById(idCategoriaParametro, idDocumentoTrovatoConBarcode, false, false))
                                        {
                                            // Provenance and the principal flag are set on the
                                            // object returned by SetBusSalvataggioClone, and its
                                            // first entry becomes the principal one. An empty
                                            // ListaInfoSalvataggio would throw here and end the
                                            // loop through the catch.
                                            ClsInfoBus busSalvataggioClone = SetBusSalvataggioClone(infoBusSalvataggio);
                                            busSalvataggioClone.Provenienza = enumTipoProvenienza.Barcode;
                                            busSalvataggioClone.ListaInfoSalvataggio[0].bPrincipale = true;

                                            if (d.BusSalvataggio != null)
                                                busSalvataggioClone.ListaInfoSalvataggio.ForEach(x => d.BusSalvataggio.ListaInfoSalvataggio.Add(x));
                                            // passato becomes true after this call whatever salva
                                            // returns. The outcome of each save shows up only in
                                            // errore, which holds the text from the last call.
                                            d.BusSalvataggio.salva(Convert.ToInt32(d.IdDocumento), Convert.ToInt32(d.IdCategoria), out errore);
                                            passato = true;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }      
            }
            catch (Exception Ex)
            {
                // The exception text goes to errore while passato keeps its value, so the method
                // can return true with a non-empty errore if an earlier document was already
                // processed.
                errore = Ex.ToString();
            }

            return passato;
        }

        /// <summary>
        /// Ritorna <c>true</c> se l'utente corrente è abilitato al modulo passato come parametro.
        /// </summary>
        /// <returns>True/False</returns>
        public bool IsUtenteAbilitatoModulo(enumModuli modulo, string utenteBusiness, bool bImpegnaModuli)
        {
            bool retVal = false;
            using (ClsSecurity busSecurity = new ClsSecurity(this))
            {
                retVal = busSecurity.IsUtenteAbilitatoModulo(modulo, utenteBusiness, bImpegnaModuli);
                // After each check, ClsSecurity.CC_Failed is copied to SDK_CC_Failed, so callers
                // can read the outcome from this instance.
                SDK_CC_Failed = ClsSecurity.CC_Failed;
            }
            return retVal;
        }

        public bool IsUtenteAbilitatoModuloPerIntegrazioneBusiness(enumModuli modulo, string utenteBusiness, bool bImpegnaModuli)
        {
            bool retVal = false;
            using (ClsSecurity busSecurity = new ClsSecurity(this))
            {
                // The body is the same as IsUtenteAbilitatoModulo above: the same result and the
                // same SDK_CC_Failed update.
                retVal = busSecurity.IsUtenteAbilitatoModulo(modulo, utenteBusiness, bImpegnaModuli);
                SDK_CC_Failed = ClsSecurity.CC_Failed;
            }
            return retVal;
        }
           
        
        public bool IsDittaMappataInBF(string aziendaBusiness, string nomeDittaBusiness)
        {
            bool dittaMappataInBF = false;
            // The looked-up company record is disposed by using. A using over a null reference is
            // allowed in C#, so a missing mapping simply gives false.
            using (ClsBusDitte busDitta = ClsBusDitte.GetByDittaBusiness(nomeDittaBusiness, aziendaBusiness))
            {
                if (busDitta == null)
                    dittaMappataInBF = false;
                else
                    dittaMappataInBF = true;
            }
            return dittaMappataInBF;
                        
        }

        /// <summary>
        /// Ritorna true se il codice utente passato in input è mappato in BF
        /// </summary>
        /// <param name="nomeUtenteBusiness"></param>
        /// <returns></returns>
        public bool IsUtenteMappatoInBF(string nomeUtenteBusiness)
        {
            // A user counts as mapped exactly when GetByUtenteBusiness returns a non-null record.
            if (ClsBusUtenti.GetByUtenteBusiness(nomeUtenteBusiness) == null)
                return false;
            return true;

        }

        /// <summary>
        /// Metodo per le stringhe barcode ai clienti o fornitori
        /// 
        /// porta alla stringa del barcode il PrefissoCodiciInterni e il codCliente di input
        /// questa stringa verrà usata nel seguente modo:
        /// stringaPerBarcode.Substring(0, ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni) -> codice
        /// stringaPerBarcode.Substring(ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni,ClsBarcodeUtility.LunghezzaCodice_Interni) -> getidentityint
        /// 
        /// </summary>
        /// <param name="codClienteFornitore"></param>
        /// <param name="stringaPerBarcode"></param>
        /// <param name="strErrori"></param>
        /// <returns></returns>
        public bool CosruisciStringaPerBarcode_CliForn(int codClienteFornitore, ref string stringaPerBarcode, ref string strErrori)
        {
            // This is pure delegation: the built string and any error text come back through the
            // ref parameters, and the bool reports success.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CliForn(codClienteFornitore, ref stringaPerBarcode, ref strErrori);
        }

        /// <summary>
        /// porta alla stringa del barcode il PrefissoCodiciInterni e il codCliente di input
        /// questa stringa verrà usata nel seguente modo:
        /// stringaPerBarcode.Substring(0, ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni) -> codice
        /// stringaPerBarcode.Substring(ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni,ClsBarcodeUtility.LunghezzaCodice_Interni) -> getidentityint
        /// </summary>
        /// <returns></returns>

        public bool CosruisciStringaPerBarcode_CS_Matricole(string codArticolo, string codMatricola, ref string stringaPerBarcode, ref string strErrori)
        {
            // The article code and the serial number are both handed on, and ClsBarcodeUtility
            // decides how they are combined.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CS_Matricole(codArticolo, codMatricola, ref stringaPerBarcode, ref strErrori);
        }
        /// <summary>
        /// porta alla stringa del barcode il PrefissoCodiciInterni e il codCliente di input
        /// 
        /// questa stringa verrà usata nel seguente modo:
        /// stringaPerBarcode.Substring(0, ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni) -> codice
        /// stringaPerBarcode.Substring(ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni,ClsBarcodeUtility.LunghezzaCodice_Interni) -> getidentityint
        /// 
        /// </summary>
        /// <returns></returns>
        public bool CosruisciStringaPerBarcode_Articoli(string codArticolo, ref string stringaPerBarcode, ref string strErrori)
        {
            // Only the article code is passed on, and the result is returned through the ref
            // parameters.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Articoli(codArticolo, ref stringaPerBarcode, ref strErrori);
        }

        /// <summary>
        /// porta alla stringa del barcode il PrefissoCodiciInterni e il Cespite di input
        /// 
        /// questa stringa verrà usata nel seguente modo:
        /// stringaPerBarcode.Substring(0, ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni) -> codice
        /// stringaPerBarcode.Substring(ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni,ClsBarcodeUtility.LunghezzaCodice_Interni) -> getidentityint
        /// 
        /// </summary>
        /// <returns></returns>
        public bool CosruisciStringaPerBarcode_Cespiti(int codCespite, ref string stringaPerBarcode, ref string strErrori)
        {
            // The asset code is an int and is passed on unchanged to ClsBarcodeUtility.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Cespiti(codCespite, ref stringaPerBarcode, ref strErrori);
        }

        /// <summary>
        /// porta alla stringa del barcode il PrefissoCodiciInterni e il Vettori di input
        /// 
        /// questa stringa verrà usata nel seguente modo:
        /// stringaPerBarcode.Substring(0, ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni) -> codice
        /// stringaPerBarcode.Substring(ClsBarcodeUtility.LunghezzaPrefissoCodici_Interni,ClsBarcodeUtility.LunghezzaCodice_Interni) -> getidentityint
        /// 
        /// </summary>
        /// <returns></returns>
        public bool CosruisciStringaPerBarcode_Vettori(int codVettore, ref string stringaPerBarcode, ref string strErrori)
        {
            // The carrier code is an int and is passed on unchanged to ClsBarcodeUtility.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Vettori(codVettore, ref stringaPerBarcode, ref strErrori);
        }

        public bool SDKCreaPdf(string fileDaCopiare, int daPagina, int aPagina, string pathFinale, bool bSaltaPaginaBianca, ref string msgErrore)
        {

            // A new ClsGestorePdf is created per call. The blank-page tolerance is read from
            // ClsParametriBarcode each time instead of coming from the caller, and the page range
            // and blank-page skip flag are passed through.
            return new ClsGestorePdf().CreaPdf(fileDaCopiare, daPagina, aPagina, pathFinale, bSaltaPaginaBianca, ClsParametriBarcode.GetPercentualeTolleranzaPaginaBianca(), ref msgErrore);
        }

        /// <summary>
        /// Serve solo per creare il file di log nel path indicato.
        /// Inizializza il componente per la gestione delle eccezioni.
        /// </summary>
        /// <param name="PathLog">Path del file di log</param>
        /// <returns>booleano</returns>
        public bool SDK_LOG_CreateFileLog(string PathLog)
        {
            // The result of ClsException.CreateFileLog is returned as is.
            return ClsException.CreateFileLog(PathLog);

        }

        /// <summary>
        /// Metodo fake per testare il log all'avvio da BUS
        /// </summary>
        /// <returns></returns>
        public bool SDK_Bus_BF00_Log(string Bus_Utente,
                                string BUS_Azienda,
                                string BUS_Ditta,
                                string OperazOggetto,
                                string Operaz,
                                string note)
        {
            // Any exception, from Login or from Insert, is swallowed and gives false. A failed
            // login still returns true without writing a row.
            try
            {
                if (Login(Bus_Utente, BUS_Azienda, BUS_Ditta))
                {
                    using (ClsBus_BF00_Log bus_BF00_Log = new ClsBus_BF00_Log())
                    {
                        bus_BF00_Log.AziendaBusiness = BUS_Azienda;
                        bus_BF00_Log.DittaBusiness = BUS_Ditta;
                        bus_BF00_Log.UtenteBusiness = Bus_Utente;
                        bus_BF00_Log.OperazOggetto = OperazOggetto;
                        bus_BF00_Log.Operaz = Operaz;
                        // The insertion time is the local clock from DateTime.Now.
                        bus_BF00_Log.DtInserimento = DateTime.Now;
                        bus_BF00_Log.Note = note;
                        bus_BF00_Log.Insert();
                    }
                }

                return true;
            }
            catch { }
            return false;
        }

        /// <summary>
        /// Metodo di download dei file archivati (SENZA PASSARE IL PARAMETRO DEL ID) attraverso il businness di classificazione passato come parametro 
        /// </summary>
        /// <returns></returns>
        /// <param name="busSalvataggioSDK">ClsBusSalvataggio --> business di salvataggio popolato con IdCategoria, Serie, Registro
        ///                                  per scaricare tutti i file di un fascicolo, o solo il principale</param>
        /// <param name="pathSalvataggio">string --> Path in cui dowloadare i files della ricerca</param>
        /// <param name="bArchAutomatica">bool --> parametro passato al metodo della ricerca che manda in errore se non firmati o archiviati automaticamente</param>
        ///      <param name="fileret">List<string> --> elenco file scaricati localmente</param> 
        /// <param name="MsgError">string -->restituisce la stringa di errore</param>
        /// <returns>booleano</returns>
        public bool SDK_ScaricaFile_ByBusF(ClsBusSalvataggio busSalvataggioSDK, string pathSalvataggio, bool bPrincipale, bool bArchAutomatica, bool bArchBarcode, out List<string> fileret, ref string MsgError)
        {
            // fileret starts empty and MsgError is cleared, so every exit leaves defined outputs.
            fileret = new List<string>();
            bool e = true;
            MsgError = string.Empty;

            string utenteBusiness = busSalvataggioSDK.UtenteBUS;
            string dittaBusiness = busSalvataggioSDK.DittaBUS;
            // The document object is created before the login, and its BusSalvataggio is later
            // replaced by the search info built from the SDK parameters.
            ClsDocumento d = new ClsDocumento(this);
            //creo la ditta corrente
            if (Login(utenteBusiness, busSalvataggioSDK.AziendaBus, dittaBusiness))
            {
                ClsInfoBus visInfoBusSearch = SetBusSalvataggio(busSalvataggioSDK);
                d.BusSalvataggio = visInfoBusSearch;
                // ControllaMappatura writes its own text to MsgError. On failure that text is
                // replaced by the standard invalid-mapping description.
                e = d.ControllaMappatura(d.BusSalvataggio, false, out MsgError);
                if (e)
                {
                    // Serie and Registro are read back from d.BusSalvataggio after the mapping
                    // check and stored on the search info, which is then reassigned before the
                    // search runs.
                    visInfoBusSearch.Serie = d.BusSalvataggio.Serie;
                    visInfoBusSearch.Registro = d.BusSalvataggio.Registro;
                    d.BusSalvataggio = visInfoBusSearch;
                    // bPrincipale, bArchAutomatica and bArchBarcode are passed to the search,
                    // which returns the map from category id to document ids that DowloadFile
                    // consumes.
                    Dictionary<int, List<int>> listaDocumentiSDK = d.BusSalvataggio.GetRicercaDocumenti(bPrincipale, bArchAutomatica, bArchBarcode);
                    // The download runs with impersonation off, and its result becomes this
                    // method's result.
                    return DowloadFile(listaDocumentiSDK, pathSalvataggio, out fileret, false, ref MsgError);
                }
                else
                {
                    e = false;
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ELENCO_ERRORI_SALVATAGGIO_NON_eSEGUITO_MAPPATURA_NON_VALIDA);
                }
            }
            else
            {
                // A failed login gives the standard login-failed description without touching the
                // mapping.
                MsgError = clsErrori.GetErrorDescription(enumErrore.ELENCO_ERRORI_BUSINESS_FILE_LOGIN_FAILED);
                e = false;
            }
            return e;
        }


        /// <summary>
        /// Downloads each listed document into pathSalvataggio and adds only successful downloads
        /// to fileret. A download that returns false is skipped silently, while an exception stops
        /// the loop with false and the error description.
        /// </summary>
        private bool DowloadFile(Dictionary<int, List<int>> listaDocumentiSDK, string pathSalvataggio, out List<string> fileret, bool bImpersonateDestinazione, ref string MsgError)
        {
            fileret = new List<string>();
            try
            {
                foreach (var item in listaDocumentiSDK)
                {
                    foreach (var iddoc in item.Value)
                    {
                        ClsDocumento d = ClsDocumento.GetDocumentoById(item.Key, iddoc,false);
                        string filesalvato = "";
                        // The target is the folder plus a backslash plus only the file-name part
                        // of the stored name.
                        filesalvato = pathSalvataggio + "\\" + Path.GetFileName(d.getNomeFile());
                        // On a name clash, the files matching name*ext in the folder are counted
                        // and the count is appended in parentheses. Example: with only report.pdf
                        // present the count is 1 and the new file is report(1).pdf; with
                        // report.pdf and report(1).pdf present it becomes report(2).pdf.
                        if (File.Exists(filesalvato))
                        {
                            FileInfo fileinfo = new FileInfo(filesalvato);
                            string cerca = Path.GetFileNameWithoutExtension(filesalvato) + "*" + fileinfo.Extension;
                            DirectoryInfo di = new DirectoryInfo(fileinfo.Directory.FullName);
                            int nf = di.GetFiles(cerca).Count();
                            string c = "(" + nf.ToString() + ")";
                            filesalvato = Path.Combine(fileinfo.Directory.FullName, Path.GetFileNameWithoutExtension(filesalvato) + c + Path.GetExtension(filesalvato));

                        }
                        if (d.DowloadFile(filesalvato, bImpersonateDestinazione))
                            fileret.Add(filesalvato);
                    }
                }
                // true once every document has been attempted without an exception, even if some
                // downloads returned false. Callers can compare fileret with what they expected.
                return true;
            }
            catch (Exception ex)
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.ELENCO_ERRORI_DOWNLOAD_NON_ESEGUITO, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Metodo di ricerca dei documenti attravso il businness di classificazione passato come parametro
        /// </summary>
        /// <returns></returns>
        /// <param name="busSalvataggioSDK">ClsBusSalvataggio --> business di salvataggio popolato con IdCategoria, Serie, Registro
        ///                                  con tutti i parametri di ricerca ( passando false al parametro bPrincipale)
        ///                                  oppure filtri da -> a xxxx</param>
        /// <param name="lstFiltri">Dictionary<int, string> -->Lista degli attributi e i relativi filtri</param>        
        /// <param name="MsgError">string -->restituisce la stringa di errore</param>
        /// <returns>booleano</returns>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, int CodCategoria, Dictionary<int, string> lstFiltri, string PathZip, bool bTutti, bool bPrimo, out List<string> ElencoFile, out string MsgError)
        {
            // This overload sets bArchAutomatica to true and forwards to the overload that takes
            // it.
            bool bArchAutomatica = true;
            return SDKRicerca(busSalvataggioSDK, CodCategoria, lstFiltri, PathZip, bTutti, bPrimo, bArchAutomatica, out ElencoFile, out MsgError);
        }
        /// <summary>
        /// Archives a file and replaces the content of an existing document that has the same
        /// original name in the same category. If the check for automatically archived files fails,
        /// plain automatic indexing runs instead. Otherwise the new document is indexed, the
        /// category is searched, and one hit is overwritten, several hits are an error, and none
        /// leads to plain indexing.
        /// </summary>
        public bool SDKIndicizzazioneAutomaticaSovrascrittura(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, out string MsgError)
        {
            List<int> ListaCampi = new List<int>();
            bool bEliminaDocente;
            bool valore_1;
            bool valore_2;

            MsgError = "";
            //flag
            bool bSalvaNuovoDocOk = false;
            //sh controllo
            if (!SDKCheckVecchiFilesArchiviatiAutomaticamente(busSalvataggioSDK, codiceCategoria, out ListaCampi, out bEliminaDocente, out valore_1, out valore_2, out MsgError))
                return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, false, codiceCategoria, out MsgError);

            // read is replaced by the out value of IndicizzazioneBase. A failed IndicizzazioneBase
            // returns false with its message.
            ClsDocumento read = new ClsDocumento(this);

            // archivio il nuovo documento
            if (!IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out read, out MsgError))
                return false;
                
            //creo la txtCondizioneWhere ed effettuo la ricerca per il nominefile
            List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();
            ClsFiltroGenerico CodiceDitta = new ClsFiltroGenerico();
            CodiceDitta.NomeFiltro = "CodiceDitta";
            CodiceDitta.Operatore = "=";
            // The current company code from ClsFramework limits the search to the company of the
            // logged-in session.
            CodiceDitta.Valore = ClsFramework.CodiceDitta;
            CodiceDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
            listaFiltri.Add(CodiceDitta);

            ClsFiltroGenerico FiltroNomefile = new ClsFiltroGenerico();
            FiltroNomefile.NomeFiltro = "NomeFileOriginale";
            FiltroNomefile.Operatore = "=";
            // Matching uses the file name without its folder, so the same name coming from a
            // different folder finds the same document.
            FiltroNomefile.Valore = Path.GetFileName(PathFile);
            FiltroNomefile.Tipo = Tipo.GetTipoGenericByLettera("A"); //Tipo per codice è DBString
            listaFiltri.Add(FiltroNomefile);

            ClsFiltroGenerico UltimaRevisione = new ClsFiltroGenerico();
            UltimaRevisione.NomeFiltro = "Ultima Revisione";
            UltimaRevisione.Operatore = "=";
            UltimaRevisione.Valore = "S";
            UltimaRevisione.Tipo = Tipo.GetTipoGenericByLettera("A"); //Tipo per codice è DBString
            listaFiltri.Add(UltimaRevisione);

            ClsFiltroGenerico FiltroCampo = new ClsFiltroGenerico();
            FiltroCampo.NomeFiltro = "IdCampo";
            FiltroCampo.Operatore = "in";
            // The field ids are joined with ", " for the in operator; ListaCampi {3, 8} gives "3,
            // 8".
            string[] temp = ListaCampi.Select(i => i.ToString()).ToArray();
            FiltroCampo.Valore = String.Join(", ", temp);
            FiltroCampo.Tipo = Tipo.GetTipoGenericByLettera("N");
            listaFiltri.Add(FiltroCampo);
            // TipoMessaggio is DB both before and after GetListaDocumenti.
            ClsException.TipoMessaggio = enumMessaggeType.DB;
            List<int> retVal = ClsDocumento.GetListaDocumenti(codiceCategoria, listaFiltri);
            ClsException.TipoMessaggio = enumMessaggeType.DB;

            // ho trovato dei documenti
            if ((retVal != null))
            {
                // Several documents matching all four filters are treated as a duplicate, and the
                // file name is reported.
                if (retVal.Count > 1)
                {
                    MsgError = "nome file duplicato. File:" + FiltroNomefile.Valore;
                    return false;
                }
                else if (retVal.Count == 1)
                {
                    // The single match is loaded and its content is swapped: the stream is read
                    // from PathFile, both paths point to PathFile, the name is taken from the
                    // path, and MantieniFileOriginale is cleared before SalvaDocumento.
                    ClsDocumento documentoEsistente = ClsDocumento.GetDocumentoById(codiceCategoria, retVal[0],false, false);
                    if ((documentoEsistente != null))
                    {                        
                        documentoEsistente.LoadStreamFromfile(PathFile, false);
                        documentoEsistente.PathCompletoFile = PathFile;
                        documentoEsistente.PathCompletoFileDowload = PathFile;
                        string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                        documentoEsistente.SetNomeFile(nomefile);
                        documentoEsistente.MantieniFileOriginale = false;
                        if (!documentoEsistente.SalvaDocumento())
                            return false;
                    }
                    else
                    {
                        // A match id that cannot be loaded is an error, and nothing else is saved.
                        MsgError = "Non è stato possibile caricare il file preesistente.";
                        return false;
                    }
                }
                else if (retVal.Count == 0)
                {
                     // An empty result behaves like a null one: the plain indexing below still
                     // runs.
                     bSalvaNuovoDocOk = true;
                    // nessun documento trovato. forzo SalvaNuovoDocOk = true;
                    // va ugualmente creato il nuovo documento
                }
            }
            else
            {
                // nessun documento trovato. forzo SalvaNuovoDocOk = true;
                // va ugualmente creato il nuovo documento
                bSalvaNuovoDocOk = true;
            }

            // After an existing document has been overwritten, true is returned without another
            // indexing run. Otherwise plain automatic indexing runs with bArchiviazioneMassiva
            // false.
            if (!bSalvaNuovoDocOk)
                return true;
            else
                return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, false, codiceCategoria, out MsgError);
        }
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, Dictionary<int, string> ListaValoriAttributi, out int idDocumentoRet, out string MsgError)
        {
            // This overload adds an empty barcode and turns multi-category barcode archiving off.
            string barcode = "";
            bool bArchiviazioneBarCodeMultiCategoria = false;
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, ListaValoriAttributi, barcode, bArchiviazioneBarCodeMultiCategoria, out idDocumentoRet, out MsgError);
        }
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, Dictionary<int, string> ListaValoriAttributi, string barcode, bool bArchiviazioneBarcodeMultiCategoria, out int idDocumentoRet, out string MsgError)
        {

            // This overload adds MantieniFile set to false, so the original file is not kept by
            // default.
            bool bMantieniFileOriginale = false;
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, ListaValoriAttributi, barcode, bArchiviazioneBarcodeMultiCategoria, bMantieniFileOriginale, out idDocumentoRet, out MsgError);
        }

        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, bool bArchiviazioneMassiva, int codiceCategoria, Dictionary<int, string> ListaValoriAttributi, string barcode, bool bArchiviazioneBarcodeMultiCategoria, bool MantieniFile, out int idDocumentoRet, out string MsgError)
        {
            // This overload adds bIndicBarcodeSenzaFile set to false. Each overload supplies one
            // more default until the call reaches the full overload.
            bool bIndicBarcodeSenzaFile = false;
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, ListaValoriAttributi, barcode, bArchiviazioneBarcodeMultiCategoria, MantieniFile, bIndicBarcodeSenzaFile, out idDocumentoRet, out MsgError);
        }

    }
}
