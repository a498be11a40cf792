/*
 * Exposes the electronic-invoice operations of the SDK as public methods that take the business
 * company, firm and operator codes, return a success flag and report failures by appending text to
 * a ref error string. Most methods first call InitBf06, which runs GetDatiBF and then
 * ChekLoginAndB06, and only then delegate to the invoice business objects, so that gate must pass
 * before any data access. Methods that act on a selection turn console record ids into a
 * collection with GetObjCollectionConsolle and flag each row Selezionato. FE_Utility checks then
 * build a DocumentoFE list and a company code, which go to the provider or document-exchange
 * classes. Several overloads only fill in default arguments and forward to a fuller overload.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {

        /// <summary>
        /// Reads the number of days used for recovering messages from ClsParametri, but only after
        /// InitBf06 succeeds. On any failure ggRecupero keeps the value the caller passed in, and
        /// the reason is added to strErrori.
        /// </summary>
        public bool SDK_FE_GetNumeroGiorniRecuperoEmail(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            ref int ggRecupero,
            ref string strErrori)
        {
            try
            {
                // If the gate fails, the method returns at once and leaves in strErrori whatever
                // text that call added; the parameter is never read.
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                ggRecupero = ClsParametri.getNumeroGiorniRecuperoEmail();
                return true;
            }
            catch (Exception exc)
            {
                // Text is appended rather than assigned, so messages the caller already placed in
                // strErrori are kept in front of the exception message.
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Fixes the end of the window at midnight after today, DateTime.Today.AddDays(1), so the
        /// range always reaches past the whole current day. For example, a call on any day D with a
        /// start of D minus 7 covers D minus 7 up to D+1 at 00:00.
        /// </summary>
        public bool SDK_FE_RecuperoNotifiche(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            DateTime dtInizioRecupero,
            bool MantieniNotifiche,
            ref string strErrori
            )
        {
            /// il metodo controlla se inizializzare il framework e importa nel db tutte le notifiche che rileva nella casella PEC
            /// sono parametrizzate dentro al DB: CodiceUtente,Password, Server del framework
            DateTime dtFineRecupero = DateTime.Today.AddDays(1);
            return SDK_FE_RecuperoNotifiche(aziendaBus, dittaBus, operatoreBus, dtInizioRecupero, dtFineRecupero, MantieniNotifiche, ref strErrori);
        }

        /// <summary>
        /// Collects the distinct company codes found in the console table and asks
        /// Cls_FE_GestioneNotifiche.LetturaNotifiche to read notifications for all of them within
        /// the given dates. MantieniNotifiche is passed through unchanged.
        /// </summary>
        public bool SDK_FE_RecuperoNotifiche(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            DateTime dtInizioRecupero,
            DateTime dtFineRecupero,
            bool MantieniNotifiche,
            ref string strErrori
            )
        {
            /// il metodo controlla se inizializzare il framework e importa nel db tutte le notifiche che rileva nella casella PEC
            /// sono parametrizzate dentro al DB: CodiceUtente,Password, Server del framework
            try
            {

                if (!InitBf06(
                     aziendaBus,
                     dittaBus,
                     operatoreBus,
                     ref strErrori
                    ))
                {
                    return false;
                }
                //-------------- DI SEGUITO LETTURA NOTIFICHE DA PEC -----------------
                //Leggo codici ditte impronta da clsFE_consolle 

                List<string> listcodiceDitaImprontaNotifiche = new List<string>();

                // The null argument means no filter is applied here, so rows of every company
                // present in the table are loaded, not only those of dittaBus.
                ClsFE_Consolle_Collection listFeConsolle = ClsFE_Consolle.GetAllCollection(null);
                foreach (ClsFE_Consolle feConsolle in listFeConsolle)
                {
                    // Keeps the list free of duplicates. Rows with codes A, A, B produce the list
                    // [A, B], so each company is read once.
                    if (!listcodiceDitaImprontaNotifiche.Contains(feConsolle.CodiceDittaZalveNixormatica))
                    {
                        listcodiceDitaImprontaNotifiche.Add(feConsolle.CodiceDittaZalveNixormatica);
                    }
                }

                // With an empty console table no code is collected and the call fails with the
                // description of ERR_FE_NO_RECORD_FATTURE_ATTIVE, before any reading is attempted.
                if (listcodiceDitaImprontaNotifiche == null || listcodiceDitaImprontaNotifiche.Count <= 0)
                {
                    strErrori += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_FE_NO_RECORD_FATTURE_ATTIVE);
                    return false;
                }

                // The date bounds and the keep flag are passed as received. Any failure text is
                // written by LetturaNotifiche into the same strErrori.
                if (!Cls_FE_GestioneNotifiche.LetturaNotifiche(listcodiceDitaImprontaNotifiche, dtInizioRecupero, dtFineRecupero, ref strErrori,
                                                                                    MantieniNotifiche))
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Runs the same two steps as InitBf06 inline, GetDatiBF and then ChekLoginAndB06, and then
        /// lets GetValuesTipoNotificaSDI fill dictSDI. The result of that last call is returned
        /// directly.
        /// </summary>
        public bool SDK_FE_GetValueTipoNotificaSDI(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            ref Dictionary<int, string> dictSDI,
            ref string strErrori
            )
        {
            try
            {
                string DitaImpr; string Utente;
                // GetDatiBF takes the firm code first and the company code second, the reverse of
                // this method's parameter order. DitaImpr and Utente are its outputs and feed
                // ChekLoginAndB06.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out DitaImpr, out Utente, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, DitaImpr, Utente))
                {
                    return false;
                }

                // The dictionary is passed by ref, so the callee may replace the caller's instance
                // rather than only adding entries to it.
                return Cls_FE_GestioneNotifiche.GetValuesTipoNotificaSDI(ref dictSDI, ref strErrori);
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Same gate as the SDI variant, but the dictionary is filled by GetValuesTipoNotificaPec.
        /// </summary>
        public bool SDK_FE_GetValueTipoNotificaPec(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            ref Dictionary<int, string> dictPec,
            ref string strErrori
            )
        {
            try
            {
                string DitaImpr; string Utente;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out DitaImpr, out Utente, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, DitaImpr, Utente))
                {
                    return false;
                }

                return Cls_FE_GestioneNotifiche.GetValuesTipoNotificaPec(ref dictPec, ref strErrori);
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// After the same gate, ClsFE_Consolle_Notifiche.GetNotificheByIdRecord fills dtNotifiche
        /// with the notifications of idRecord. bViewObsolete is forwarded unchanged.
        /// </summary>
        public bool SDK_FE_GetNotificheByIdRecord(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int idRecord,
            bool bViewObsolete,
            ref DataTable dtNotifiche,
            ref string strErrori
            )
        {
            try
            {

                string DitaImpr; string Utente;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out DitaImpr, out Utente, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, DitaImpr, Utente))
                {
                    return false;
                }
                return ClsFE_Consolle_Notifiche.GetNotificheByIdRecord(idRecord, bViewObsolete, ref dtNotifiche, ref strErrori);
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Loads one notification by key and opens a modal viewer on the document it points to. The
        /// document is identified by the category code and record key stored on the notification.
        /// Without both values nothing is shown and the call fails.
        /// </summary>
        public bool SDK_FE_ViewNotifica(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int idNotifica,
            ref string strErrori
            )
        {
            try
            {
                if (!InitBf06(
                      aziendaBus,
                      dittaBus,
                      operatoreBus,
                      ref strErrori
                     ))
                {
                    return false;
                }
                // Maps a category code to the list of record keys to show. Here it holds at most
                // one entry with one key.
                Dictionary<int, List<int>> ListDepotenzialeVisualizzatore = new Dictionary<int, List<int>>();

                // If GetByPk returns null, the property read on the next line throws, and the
                // catch below reports it with the full exception text.
                var objNotifica = ClsFE_Consolle_Notifiche.GetByPk(idNotifica);

                // Both nullable fields must have a value. If either is missing the dictionary
                // stays empty and the else branch reports "Nessun documento trovato."
                if (objNotifica.CodiceCategoria.HasValue)
                {
                    if (objNotifica.ChiaveRecordCategoria.HasValue)
                    {
                        ListDepotenzialeVisualizzatore.Add(objNotifica.CodiceCategoria.Value, new List<int>() { objNotifica.ChiaveRecordCategoria.Value });
                    }
                }
                if (ListDepotenzialeVisualizzatore.Count > 0)
                {
                    /// bApriInEdit non c'è la facco a parametrizzarlo per i clienti si apre sempre bApriInEdit = false
                    bool bApriInEdit = false;
                    // The viewer gets the negation of bApriInEdit, so this argument is always true
                    // for this call.
                    TelerikWinFormGriglie.frm_Visualizzatore frm_Visualizzatore = new TelerikWinFormGriglie.frm_Visualizzatore(ListDepotenzialeVisualizzatore, !bApriInEdit);
                    // Hands the viewer this class's
                    // SDK_EliminaModuliLicenzaImpegnatiVisualizzatore as its CC_Elimina callback.
                    frm_Visualizzatore.CC_Elimina = SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                    frm_Visualizzatore.WindowState = FormWindowState.Normal;
                    // ShowDialog blocks until the user closes the viewer. The form is disposed
                    // only afterwards, and true is returned once it closes.
                    frm_Visualizzatore.ShowDialog();
                    frm_Visualizzatore.Dispose();
                }
                else
                {
                    strErrori += "Nessun documento trovato.";
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                // Unlike most catches in this class, this one appends exc.ToString(), so the stack
                // trace goes into strErrori along with the message.
                strErrori += exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Shared gate used by most entry points: it resolves the firm data with GetDatiBF and then
        /// runs ChekLoginAndB06 with them. It returns true only when both succeed, and turns any
        /// exception into appended text and false.
        /// </summary>
        public bool InitBf06(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            ref string strErrori)
        {
            try
            {
                string DitaImpr; string Utente;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out DitaImpr, out Utente, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, DitaImpr, Utente))
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// After the gate, deletes the notification by key through ClsFE_Consolle_Notifiche.Delete
        /// and returns that call's result.
        /// </summary>
        public bool SDK_FE_DeleteNotifica(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int idNotifica,
            ref string strErrori
            )
        {
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                return ClsFE_Consolle_Notifiche.Delete(idNotifica, ref strErrori);
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Asks the provider to read the status of the selected console rows. Rows are loaded by id
        /// and flagged selected, the user must be enabled for the FattureElettroniche module, and
        /// the selection is checked by CheckSelezioneOmogenea. Only rows with a document reference
        /// are then sent to Provider_LetturaStato.
        /// </summary>
        public bool SDK_FE_LetturaStatoProvider(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            List<int> ListIdConsolle,
            ref string strErrori
            )
        {
            try
            {
                //Controllo business
                string DitaImpr = "";
                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                List<DocumentoFE> generadocs = new List<DocumentoFE>();
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                // Every loaded row is flagged Selezionato before the collection is handed to the
                // FE_Utility check.
                colConsolleSelected.ForEach(x =>
                {
                    x.Selezionato = true;
                });

                // HO SPOSTATO TUTTA LA LOGICA APPLICATIVA DENTRO AL FRAMEWORK IN MODO TALE CHE NON VA RIPRODOTTA MA RIUTILIZZATA QUI
                ClsSecurity objClsSecurity = new ClsSecurity(null);
                // A new ClsSecurity built with null checks module enablement. On refusal strErrori
                // is assigned, not appended, so any earlier text in it is replaced by the module
                // message.
                if (!objClsSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FattureElettroniche, false))
                {
                    strErrori = Utility.clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FE_NotificaModuloControllo,
                                                                      objClsSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.FattureElettroniche));
                    return false;
                }
                // The selection has to be homogeneous, and gives the company code in DitaImpr. On
                // failure no message is set, so the caller gets false with no text appended.
                if (!FE_Utility.CheckSelezioneOmogenea(colConsolleSelected, true, ref DitaImpr))
                {
                    return false;
                }
                // Rows lacking a category code or a record key are skipped without a message. With
                // three selected rows, one of them without ChiaveRecordCategoria, two documents
                // reach the provider.
                generadocs.AddRange(colConsolleSelected.Where(x => x.CodiceCategoria.HasValue && x.ChiaveRecordCategoria.HasValue)
                    .Select(x => new DocumentoFE(x.CodiceCategoria.Value, x.ChiaveRecordCategoria.Value, x.CodiceDittaZalveNixormatica, x.NomeFileOriginale, x.ID_Record.Value)));

                // A separate local keeps only the provider's own messages. Any non-empty text from
                // it counts as failure and is appended to strErrori.
                string strErrors = "";
                // The provider receives the selected documents and their company code.
                new WelreNia.clsProvider_FE_Attive().Provider_LetturaStato(generadocs, DitaImpr, ref strErrors);
                if (!string.IsNullOrEmpty(strErrors))
                {
                    strErrori += strErrors;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }

        }

        /// IL METODO PORTA TUTTE LE FATTURE AL NUOVO STATO "IN ATTESA DI FIRMA"
        /// PRE-REQUISITO PER POI INVIARLE ALL'ENTE TERZO
        public bool SDK_FE_InvioFattureProvider(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            List<int> ListIdConsolle,
            ref int inumFattInviate,
            ref string strErrori
            )
        {
            /// pre-condizione è che tutte le righe da processare devono avere:
            /// CodiceFiscale Cedente
            /// PartitaIva
            /// Stato a (Fatture emesse ) e codice stato diverso da (In attesa di firma)
            /// i parametri della categoria devono essere già stati impostati
            /// file XML obbligatorio
            ///
            try
            {
                // Filled by ChekPreInvioFE together with ListaDoc. These are the company code and
                // documents that the provider send uses.
                string strDittaImpr = "";
                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                List<DocumentoFE> ListaDoc = new List<DocumentoFE>();
                // Rows come back in the order of ListIdConsolle and are all flagged selected
                // before validation.
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                colConsolleSelected.ForEach(x =>
                {
                    x.Selezionato = true;
                });

                // Validates the selection and builds the document list. If it returns false its
                // messages are already in strErrori and nothing is sent.
                if (!FE_Utility.ChekPreInvioFE(colConsolleSelected, false, true, ref strDittaImpr, ref ListaDoc, ref strErrori))
                {
                    return false;
                }
                // The counter is reset only after validation passes. A failed check leaves the
                // caller's value untouched, and the provider then updates it by ref.
                inumFattInviate = 0;

                string errori = "";

                // Success is judged on the provider's error text, not on the count. A non-empty
                // errori returns false even though inumFattInviate keeps whatever the provider
                // set.
                new WelreNia.clsProvider_FE_Attive().Provider_InvioFatture(ListaDoc, strDittaImpr, ref inumFattInviate, ref errori);
                if (!string.IsNullOrEmpty(errori))
                {
                    strErrori += errori;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }

        }






        /// <summary>
        /// Same flow as the provider send, but validation goes through ChekPreInvioDocEasy with the
        /// pending-signature status check turned on. The documents go to DocEasy_InvioFatture on
        /// SelmeNix.doceasy.
        /// </summary>
        public bool SDK_FE_InvioFattureDocEasy(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            List<int> ListIdConsolle,
            ref int inumFattInviate,
            ref string strErrori
            )
        {
            /// pre-condizione è che tutte le righe da processare devono avere:
            /// CodiceFiscale Cedente
            /// PartitaIva
            /// Stato a (Fatture emesse )
            /// i parametri della categoria devono essere già stati impostati
            /// file XML obbligatorio
            ///
            try
            {
                string strDittaImpr = "";
                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                List<DocumentoFE> ListaDoc = new List<DocumentoFE>();
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                colConsolleSelected.ForEach(x =>
                {
                    x.Selezionato = true;
                });

                /// gestione controllo su stato "In attesa di firma" su versione core FE predisposta per DocEasy
                bool b_ControllaStatoInAttesaDiFirma = true;

                // The last argument is true here and in the archiving method, and false in
                // SDK_FE_ControlloStatoDocEasy. That is the only difference between these call
                // sites besides the second boolean.
                if (!FE_Utility.ChekPreInvioDocEasy(colConsolleSelected, false, true, ref strDittaImpr, ref ListaDoc, ref strErrori, b_ControllaStatoInAttesaDiFirma))
                {
                    return false;
                }
                inumFattInviate = 0;

                string errori = "";
                /// Metodo da progetto Intesi allimento l'hotfolder Indexing of DocEasy
                new SelmeNix.doceasy().DocEasy_InvioFatture(ListaDoc, strDittaImpr, ref inumFattInviate, ref errori);
                if (!string.IsNullOrEmpty(errori))
                {
                    strErrori += errori;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }

        }

        /// <summary>
        /// Builds a collection by loading each id in turn. The order follows ListIdConsolle, a
        /// repeated id yields a repeated row, and an empty list gives an empty collection. A null
        /// list throws in the foreach, inside the caller's try.
        /// </summary>
        static ClsFE_Consolle_Collection GetObjCollectionConsolle(List<int> ListIdConsolle)
        {
            ClsFE_Consolle_Collection objClsFE_Consolle_Collection = new ClsFE_Consolle_Collection();
            foreach (int idConsolle in ListIdConsolle)
            {
                // The fresh instance is only a handle for calling GetByPk. Its return value
                // replaces it, and that value is added as returned, without a null check.
                ClsFE_Consolle objClsFE_Consolle = new ClsFE_Consolle();
                objClsFE_Consolle = objClsFE_Consolle.GetByPk(idConsolle);
                objClsFE_Consolle_Collection.Add(objClsFE_Consolle);
            }

            return objClsFE_Consolle_Collection;
        }



        /// <summary>
        /// Questo metodo invoca apposito motod del PROVIDER
        /// Effettua il controllo sullo stato delle fatture  DocEasy 
        /// stato Preparato -> Garantito
        /// stato Firmato	-> Inviato SDI
        /// stato Inviato SDI -> Notifica di Consegna
        /// </summary>
        public bool SDK_FE_ControlloStatoDocEasy(
           string aziendaBus,
           string dittaBus,
           string operatoreBus,
           List<int> ListIdConsolle,
           ref string strErrori
           )
        {
            // Collects only the messages of DocEasy_CheckStatoFattureDocEasy, so text already in
            // strErrori does not decide the outcome.
            string errore = "";
            string strDittaImpr = "";
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                List<DocumentoFE> generadocs = new List<DocumentoFE>();
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                colConsolleSelected.ForEach(x =>
                {
                    x.Selezionato = true;
                });
                /// gestione controllo su stato "In attesa di firma" su versione core FE predisposta per DocEasy
                bool b_ControllaStatoInAttesaDiFirma = false;
                // Both booleans are false here and the pending-signature check is off. The call
                // still fills strDittaImpr and generadocs, which the status check needs.
                if (!FE_Utility.ChekPreInvioDocEasy(colConsolleSelected, false, false, ref strDittaImpr, ref generadocs, ref strErrori, b_ControllaStatoInAttesaDiFirma))
                {
                    return false;
                }

                // The status check receives the validated documents and company code. Any text it
                // writes into errore is appended and makes the method return false.
                new SelmeNix.doceasy().DocEasy_CheckStatoFattureDocEasy(generadocs, strDittaImpr, ref errore);
                if (!string.IsNullOrEmpty(errore))
                {
                    strErrori += errore;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }




        /// <summary>
        /// Questo metodo effettua un recupero dei dati del DB sulla tabella FE_storicoStati_DocEasy
        /// in cui e presente il PNETWORKID : codice univoco della fattura su feasy
        /// </summary>
        public bool SDK_FE_AllineamentoRecordDocEasy(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            DateTime? dataInizioRicerca,
            DateTime? dataFineRicerca,
            ref string strErrori
            )
        {
            // Both start as null. IsNullOrEmpty below treats a null strErrore as no error.
            string strErrore = null;
            string strDittaImpr = null;
            try
            {
                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                // Resolves the company code in steps: business firm, then its DittaBed, then the
                // associated preferred record, whose Codice is trimmed. If no such record exists,
                // strDittaImpr stays null and is passed on as null. The using block disposes the
                // record, and a null value in a using is skipped without error.
                using (ClsASZalveNixAnagrafiDitte objClsASZalveNixAnagrafiDitte = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus).DittaBed))
                {
                    if (objClsASZalveNixAnagrafiDitte != null)
                    {
                        strDittaImpr = objClsASZalveNixAnagrafiDitte.Codice.Trim();
                    }
                }
                // The nullable search dates are forwarded unchanged, so either bound may be
                // absent.
                new SelmeNix.doceasy().DocEasy_AllineamentoRecord(strDittaImpr, dataInizioRicerca, dataFineRicerca, ref strErrore);
                if (!string.IsNullOrEmpty(strErrore))
                {
                    strErrori += strErrore;
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Questo metodo applica la modifica di stato direttamente nel DB di BF (es. PREPARATO ->GARANTITO)
        /// </summary>
        public bool SDK_FE_ModificaStatiDocEasy(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            List<int> ListIdConsolle,
            string nuovoStatoDocEasy,
            ref string strErrori
            )
        {
            try
            {
                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                // Each row needs both CodiceCategoria and ChiaveRecordCategoria. A missing one
                // throws InvalidOperationException on .Value, and the catch below reports it.
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                foreach (ClsFE_Consolle consolle in colConsolleSelected)
                {
                    using (ClsDocumento doc = ClsDocumento.GetDocumentoById(consolle.CodiceCategoria.Value, consolle.ChiaveRecordCategoria.Value))
                    {
                        // Every document shares strErrori and the loop does not stop on a failed
                        // update. Messages from all documents accumulate before the outcome is
                        // decided.
                        doc.AggiornaDocEasy(null, nuovoStatoDocEasy, "", true, true, ref strErrori);
                    }
                }
                // The outcome depends only on strErrori being empty. Any text the caller passed in
                // therefore also makes the method return false, even when every update succeeded.
                if (string.IsNullOrEmpty(strErrori))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }


        public bool SDK_FE_ArchiviazioneFattureDocEasy(
          string aziendaBus,
          string dittaBus,
          string operatoreBus,
          List<int> ListIdConsolle,
          ref int inumFattInviate,
          ref string strErrori
          )
        {
            // The counter is reset before anything else, so even a failed gate returns it as 0.
            // The send methods reset it only after validation.
            inumFattInviate = 0;
            /// pre-condizione è che tutte le righe da processare devono avere:
            /// CodiceFiscale Cedente
            /// PartitaIva
            /// Stato a (Fatture emesse )
            /// i parametri della categoria devono essere già stati impostati
            /// file XML obbligatorio
            ///
            string strDittaImpr = "";
            string strErrore = "";
            // Passed as the extra last argument to ChekPreInvioDocEasy, which the plain DocEasy
            // send does not supply.
            bool b_ControllaStatoArchiviazioneFatture = true;
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                List<DocumentoFE> ListaFatture = new List<DocumentoFE>();
                ClsFE_Consolle_Collection colConsolleSelected = GetObjCollectionConsolle(ListIdConsolle);
                colConsolleSelected.ForEach(x =>
                {
                    x.Selezionato = true;
                });
                /// gestione controllo su stato "In attesa di firma" su versione core FE predisposta per DocEasy
                bool b_ControllaStatoInAttesaDiFirma = true;
                // Validation also takes the archiving flag. When it fails, its messages are in
                // strErrori and nothing is sent.
                if (!FE_Utility.ChekPreInvioDocEasy(colConsolleSelected, false, true, ref strDittaImpr, ref ListaFatture, ref strErrori, b_ControllaStatoInAttesaDiFirma, b_ControllaStatoArchiviazioneFatture))
                {
                    return false;
                }

                /// Istruzione presa dal progetto InfoCert
                ListaFatture.ForEach(x =>
                {
                    // Every validated document is flagged IsArchiviato before going to the same
                    // DocEasy_InvioFatture used for sending. At this call site, that flag is what
                    // separates archiving from a normal send.
                    x.IsArchiviato = true;
                });

                new SelmeNix.doceasy().DocEasy_InvioFatture(ListaFatture, strDittaImpr, ref inumFattInviate, ref strErrore);
                if (!string.IsNullOrEmpty(strErrore))
                {
                    strErrori += strErrore;
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }
        /// <summary>
        /// Metodo che lancia la stampa del file .html fe che utilizza il foglio
        /// di stile per rendere il file .pdf IL FILE HTML NON E' FIRMATO
        /// DIGITALMENTE. IL FILE FIRMATO SARA' IL .XML IN FORMATO P7M
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int IdConsolle,
            ref string PathFileHtmlOut,
            ref string strErrori)
        {
            // Forwards with newLayout set to false.
            return SDK_FE_StampaPdfDaFEXML(aziendaBus, dittaBus, operatoreBus, IdConsolle, ref PathFileHtmlOut, ref strErrori, false);

        }

        /// <summary>
        /// Finds the console row, downloads its document, and renders the stored XML to an HTML
        /// file through Cls_FE_GestioneNotifiche.StampaHtml. The output path comes back in
        /// PathFileHtmlOut.
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int IdConsolle,
            ref string PathFileHtmlOut,
            ref string strErrori,
            bool newLayout)
        {
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }

                ClsFE_Consolle FEConsole = new ClsFE_Consolle(this);
                // The instance built with this is only used to call GetByPk, whose result replaces
                // it.
                FEConsole = FEConsole.GetByPk(IdConsolle);
                if (FEConsole == null)
                {
                    // Assigned rather than appended, so earlier text in strErrori is replaced.
                    strErrori = "Id record non trovato.";
                    return false;

                }


                if (FEConsole.ChiaveRecordCategoria.HasValue)
                {
                    if (FEConsole.CodiceCategoria.HasValue)
                    {
                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById(FEConsole.CodiceCategoria.Value, FEConsole.ChiaveRecordCategoria.Value, false);
                        bool b_ret = objDoc.DowloadFile();
                        // A failed download still returns true, leaving PathFileHtmlOut and
                        // strErrori as the caller passed them. Callers must check the path as well
                        // as the result.
                        if (!b_ret)
                        {
                            return true;
                        }
                        else
                        {
                            string PathFileXMLIn = objDoc.PathCompletoFileDowload;

                            string nomefileOriginale = FEConsole.NomeFileOriginale;

                            string errori = "";

                            // Cleared before rendering, so a failed StampaHtml returns false with
                            // an empty output path.
                            PathFileHtmlOut = "";
                            // The original file name from the console row is passed with the
                            // downloaded path. The fixed false, 0, 0 arguments come before the
                            // layout flag.
                            bool b_ok = Cls_FE_GestioneNotifiche.StampaHtml(PathFileXMLIn, nomefileOriginale, ref PathFileHtmlOut, ref errori, false, 0, 0, newLayout);
                            if (!b_ok)
                            {
                                strErrori += errori;
                                return false;
                            }

                        }
                        return true;
                    }
                }

                // Reached when either the record key or the category code is missing.
                strErrori += "Documento non trovato";
                return false;
            }
            catch (Exception exc)
            {
                // The full exception text replaces whatever strErrori held before.
                strErrori = exc.ToString();
                return false;
            }
        }



        /// <summary>
        /// Questo metodo prelevare il file xmlFE dal repository documentale, in caso sia firmato digitalmente
        /// effettua un accesso e legge il file xmlFe ORIGINARIO presente dentro il file come buste binarie
        /// </summary>
        public bool SDK_FE_GetFileDaFE(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int IdConsolle,
            ref string PathFile,
            ref string strErrori
           )
        {
            string nomeFileOriginale = "";
            // Forwards with a local that receives the original file name and is then dropped.
            return SDK_FE_GetFileDaFE(aziendaBus, dittaBus, operatoreBus, IdConsolle, ref PathFile, ref nomeFileOriginale, ref strErrori);
        }

        /// <summary>
        /// Returns in PathFile a readable XML path for the console row. For an unsigned document
        /// that is the downloaded file itself. For a signed one it is the file extracted from the
        /// signed envelope by SDK_EstraiFileOriginarioDaFileFirmato.
        /// </summary>
        public bool SDK_FE_GetFileDaFE(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int IdConsolle,
            ref string PathFile,
            ref string nomefileOriginale,
            ref string strErrori
           )
        {
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }
                ClsFE_Consolle FEConsole = new ClsFE_Consolle(this);
                FEConsole = FEConsole.GetByPk(IdConsolle);

                if (FEConsole == null)
                {
                    strErrori = "Id record non trovato.";
                    return false;
                }

                if (FEConsole.ChiaveRecordCategoria.HasValue)
                {
                    if (FEConsole.CodiceCategoria.HasValue)
                    {
                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById(FEConsole.CodiceCategoria.Value, FEConsole.ChiaveRecordCategoria.Value, false);
                        // As in the print method, a failed download returns true with PathFile and
                        // nomefileOriginale unchanged.
                        bool b_ret = objDoc.DowloadFile();
                        if (!b_ret)
                        {
                            return true;
                        }
                        else
                        {
                            // The name is taken from the document, not from the console row's
                            // NomeFileOriginale.
                            nomefileOriginale = objDoc.getNomeFile();
                            if (!objDoc.IsFirmato)
                            {
                                PathFile = objDoc.PathCompletoFileDowload;
                                return true;
                            }
                            // Extraction may fail with a message in strErrori, which returns
                            // false.
                            if (!SDK_EstraiFileOriginarioDaFileFirmato(objDoc.PathCompletoFileDowload, ref PathFile, ref strErrori))
                            {
                                return false;
                            }
                            // If extraction succeeded but gave no path, the downloaded signed file
                            // is returned instead.
                            if (string.IsNullOrEmpty(PathFile))
                            {
                                PathFile = objDoc.PathCompletoFileDowload;
                            }
                        }
                        return true;
                    }
                }

                strErrori += "Documento non trovato";
                return false;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Prints from a document addressed directly by category and field keys, with no console
        /// row lookup. The original file name is read from the document body values. No layout flag
        /// is passed to StampaHtml.
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int IdCategoria,
            int IdCampo,
            ref string PathFileHtmlOut,
            ref string strErrori)
        {
            try
            {

                if (!InitBf06(
                    aziendaBus,
                    dittaBus,
                    operatoreBus,
                    ref strErrori
                   ))
                {
                    return false;
                }

                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(IdCategoria, IdCampo, false);
                // A null document is the only case reported as "Documento non trovato". A failed
                // download skips the rendering and still ends in true.
                if (objDoc != null)
                {
                    if (objDoc.DowloadFile())
                    {
                        string PathFileXMLIn = objDoc.PathCompletoFileDowload;

                        string strnomefileOriginale = "";

                        // Takes the first body value whose category name equals
                        // "NomeFileOriginale" exactly. Without such a value the name stays empty.
                        ValoriCorpoDocumento objVCD = objDoc.ValoriCorpo.Find(delegate (ValoriCorpoDocumento objValoriCorpoDocumento)
                        {
                            return objValoriCorpoDocumento.CorpoCat.Nome.Equals("NomeFileOriginale");
                        });

                        if (objVCD != null)
                        {
                            strnomefileOriginale = objVCD.Valore;
                        }

                        string errori = "";

                        PathFileHtmlOut = "";
                        bool b_ok = Cls_FE_GestioneNotifiche.StampaHtml(PathFileXMLIn, strnomefileOriginale, ref PathFileHtmlOut, ref errori, false, 0, 0);
                        if (!b_ok)
                        {
                            strErrori += errori;
                            return false;
                        }
                    }
                }
                else
                {
                    strErrori += "Documento non trovato";
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                strErrori = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Questo metodo marginale ci permette di recuperare i dati dal framework di fatture
        /// nella tabella fe_stati
        /// </summary>
        public bool SDK_FE_Stati_GetAllCollectionDataTable(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            ref DataTable dt,
            ref string strErrori)
        {
            try
            {
                // After the gate, ClsFE_Stati.GetAllCollectionDataTable fills dt and gives the
                // result.
                if (!InitBf06(
                  aziendaBus,
                  dittaBus,
                  operatoreBus,
                  ref strErrori
                 ))
                {
                    return false;
                }
                return ClsFE_Stati.GetAllCollectionDataTable(ref dt, ref strErrori);
            }
            catch (Exception exc)
            {
                strErrori += exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Attaches a notification file to an existing console row through
        /// ValorizzaNotificaManuale. This method has no try block, so exceptions from the lookup or
        /// the import reach the caller instead of becoming text in strErrore.
        /// </summary>
        public bool SDK_FE_ImportNotifiche(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            /// sarebbe inutile per il metodo che uso internamente (ClsScaricaFEWeb) in quanto il codice consolle lo recupero prima essendomelo portato dietro dentro l'oggetto NotificaWeb
            /// in questo caso devo avercelo perchè devo vedere se il file che ha quel codice è firmato o no e lavorarlo facendo l'estrazione in caso
            int idConsolle,
            string sNomeFileNotifiche,
            bool bMantienifileOriginale,
            ref string strErrore)
        {
            if (!InitBf06(
                  aziendaBus,
                  dittaBus,
                  operatoreBus,
                  ref strErrore
                 ))
            {
                return false;
            }

            ClsFE_Consolle FEConsole = new ClsFE_Consolle(this);
            FEConsole = FEConsole.GetByPk(idConsolle);
            if (FEConsole == null)
            {
                // Assigned rather than appended, so earlier text in strErrore is replaced.
                strErrore = "Id record non trovato.";
                return false;
            }

            // The file name and the keep-original flag are passed unchanged together with the
            // loaded row.
            return Cls_FE_GestioneNotifiche.ValorizzaNotificaManuale(FEConsole, sNomeFileNotifiche, bMantienifileOriginale, ref strErrore);
        }


        /// <summary>
        /// Forwards to the fuller overload with locals for the year and number outputs, which are
        /// then dropped.
        /// </summary>
        public bool SDK_FE_ImportManuale(string aziendaBus, string dittaBus, string operatoreBus, string pathFileToImport, bool bMantieniFileOriginale, ref int idConsolle, ref DateTime dtData,
                                         ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero, ref string strRagioneSociale, ref string tipoDocGestionale, ref string msgErrore, bool bRinominafileParametro)
        {
            string annoRif = "";
            int numDoc = 0;
            return SDK_FE_ImportManuale(aziendaBus, dittaBus, operatoreBus, pathFileToImport, bMantieniFileOriginale, ref idConsolle, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero, ref strRagioneSociale, ref tipoDocGestionale, ref annoRif, ref numDoc, ref msgErrore, bRinominafileParametro);
        }

        /// <summary>
        /// Forwards with bRinominafileParametro set to true.
        /// </summary>
        public bool SDK_FE_GetXMLDeserialized(string pathFileToImport, ref Utility.ClsVersione.VersioneFatturaElettronica versione, ref object objFatturaElettronica, ref string msgErrore)
        {
            return SDK_FE_GetXMLDeserialized(pathFileToImport, ref versione, ref objFatturaElettronica, ref msgErrore, true);
        }

        /// <summary>
        /// Unlike the other entry points this runs no InitBf06 gate. It reads the file through
        /// ClsFE_Consolle.GetDocFatturaElettronicaImportManuale and hands back only the
        /// deserialized invoice object, its version and any error message. The other outputs of
        /// that call go into locals and are discarded.
        /// </summary>
        public bool SDK_FE_GetXMLDeserialized(string pathFileToImport, ref Utility.ClsVersione.VersioneFatturaElettronica versione, ref object objFatturaElettronica, ref string msgErrore, bool bRinominafileParametro)
        {
            ClsFE_TipoDocumento objClsFE_TipoDocumento = new ClsFE_TipoDocumento();
            ClsDocumento objClsDocumentoTest = new ClsDocumento(null);
            string xmlContenuto = "";
            string pathFileXmlToImport = "";
            bool isFatturaPassiva = false;
            string CivicoSede = "";
            string serieNumDoc = "";
            DateTime dtDocumento;
            // The date local is set to DateTime.MinValue before being passed by ref to the reader.
            dtDocumento = DateTime.MinValue;
            string codiceFiscaleCedente = "", codiceFiscaleCessionario = "", partitaIvaeCedente = ""
                          , partitaIvaecessionario = "";

            // The two booleans are fixed to false and true, and the rename flag is passed through.
            if (!ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(
                   pathFileToImport,
                   false,
                   true,
                   ref pathFileXmlToImport,
                   ref isFatturaPassiva,
                   ref objClsFE_TipoDocumento,
                   ref msgErrore, ref objClsDocumentoTest, ref dtDocumento, ref CivicoSede,
                 ref serieNumDoc, ref codiceFiscaleCedente, ref codiceFiscaleCessionario, ref partitaIvaeCedente, ref partitaIvaecessionario, ref objFatturaElettronica, ref versione, bRinominafileParametro))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Forwards with bRinominafileParametro set to true, returning the series and number
        /// outputs to the caller.
        /// </summary>
        public bool SDK_FE_ImportManuale(string aziendaBus, string dittaBus, string operatoreBus, string pathFileToImport, bool bMantieniFileOriginale, ref int idConsolle, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero,
                                         ref string strRagioneSociale, ref string tipoDocGestionale, ref string serie, ref int numDoc, ref string msgErrore)
        {
            return SDK_FE_ImportManuale(aziendaBus, dittaBus, operatoreBus, pathFileToImport, bMantieniFileOriginale, ref idConsolle, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero, ref strRagioneSociale, ref tipoDocGestionale, ref serie, ref numDoc, ref msgErrore, true);
        }
    }
}
