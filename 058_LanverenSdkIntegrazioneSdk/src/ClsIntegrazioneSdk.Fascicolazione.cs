/*
 * Gives outside callers entry points that, after a login built from a ClsBusSalvataggio bundle,
 * open, create, fill and query TestaFascicolo records and their CorpoFascicolo rows. Most public
 * methods follow the same path: they read UtenteBUS, AziendaBus and DittaBUS, call Login, turn the
 * bundle into a ClsInfoBus with SetBusSalvataggio or SetBusSalvataggioClone, and hand the work to
 * that object. Automatic fascicolazione finds or creates the fascicolo and associates it to the
 * object. It then runs the workflow stored procedure and task, deletes the automatic body rows,
 * and inserts again the documents that the searches find. Both InsertIntoCorpoFascicolo overloads
 * skip rows that already exist. The viewer form and its mode letter are fields shared across
 * calls, so a later call either reuses the open viewer or replaces it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

using Lanveren.BusinessObject.Utilities.Utility;

using TelerikWinFormGriglie;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// SDKApriFascicoloAutomatico
        /// </summary>
        public bool SDKApriFascicoloAutomatico(ClsBusSalvataggio busSalvataggioSDK, int codFascicolo, out string MsgError)
        {
            //aggiunto in caso di esito positivo MsgError non viene inizializzato per altro codice
            MsgError = String.Empty;

            // Everything after MsgError is set runs inside the try, including the record load and
            // the form setup. Any exception becomes MsgError plus a false result instead of
            // reaching the SDK caller.
            try
            {
                string BusinessUser = busSalvataggioSDK.UtenteBUS;
                string BusinessDitta = busSalvataggioSDK.DittaBUS;

                // If Login fails, the method goes on to return false at the end of the block and
                // leaves MsgError empty.
                if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
                {
                    TestaFascicolo TF = new TestaFascicolo(this);
                    // The record loaded by codFascicolo is the one passed to the viewer, whether a
                    // new viewer is built or the open one is reconfigured.
                    TF = TestaFascicolo.GetByPk(codFascicolo);
                    // The viewer and its mode letter are kept between calls. A viewer opened in
                    // any mode other than "F" is closed and cleared so that the next test builds a
                    // new one. For example, an open viewer in mode "X" is closed, set to null and
                    // rebuilt in "F". An open viewer already in "F" takes the else branch and is
                    // reused.
                    if (sTipoVisualizzatoreIntBusiness != "F" && frmVisualizzatoreIntBusiness != null)
                    {
                        frmVisualizzatoreIntBusiness.Close();
                        frmVisualizzatoreIntBusiness = null;
                    }
                    if (frmVisualizzatoreIntBusiness == null)
                    {
                        // The mode is recorded before the form is created, so the next call that
                        // finds this viewer open reuses it instead of closing it.
                        sTipoVisualizzatoreIntBusiness = "F";
                        frmVisualizzatoreIntBusiness = new frm_Visualizzatore(ClsStrutture.FormChiamante.Sdk, TF);
                        //imposto variabile cancellaModelImpeg
                        frmVisualizzatoreIntBusiness.CC_Elimina = SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;

                        //imposto il nomeform del visualizzatore, la chiave non deve essere cancellata dalla visualizzazione della griglia,
                        //in quanto l'utente potrebbe cambiare la visualizzazione tramite il modulo statistica
                        frmVisualizzatoreIntBusiness.CC_PK_NomeForm = ClsSecurity.cc_PK_NomeForm;
                        // The close handler is attached only on a newly built viewer. A reused
                        // viewer keeps the subscription it already has, so the handler is not
                        // added twice.
                        frmVisualizzatoreIntBusiness.currentFormClose += new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                        // Show is non-modal, so the method returns while the viewer stays open for
                        // the user.
                        frmVisualizzatoreIntBusiness.Show();
                    }
                    else
                    {
                        //aggiorno i parametri del visualizzatore aperto
                        frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreFascicolo(ClsStrutture.FormChiamante.Sdk, TF);
                    }
                    // Focus, Refresh and Application.DoEvents run on both branches. Pending window
                    // messages are processed, so the viewer is painted and focused before true is
                    // returned.
                    frmVisualizzatoreIntBusiness.Focus();
                    frmVisualizzatoreIntBusiness.Refresh();
                    Application.DoEvents();
                    return true;
                }
                return false;
            }
            catch (Exception e)
            {
                // Only the exception message is returned here. The automatic fascicolazione path
                // instead appends the full exception text.
                MsgError = e.Message;
                return false;

            }

        }

        /// <summary>
        /// SDKAggiornamentoVersioneFascicolazioneAutomatica
        /// </summary> 
        public bool SDKAggiornamentoVersioneFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, int newVersion, out string MsgError)
        {
            // Cleared first so that a success reported by the delegate does not leave an
            // unassigned or stale message.
            MsgError = String.Empty;
            try
            {

                string BusinessUser = busSalvataggioSDK.UtenteBUS;
                string BusinessDitta = busSalvataggioSDK.DittaBUS;

                if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
                {
                    // The version update is delegated to the info object built from the bundle.
                    // Its boolean result and its MsgError are passed back unchanged.
                    return SetBusSalvataggioClone(busSalvataggioSDK).AggiornamentoVersioneFascicolazioneAutomatica(newVersion, out MsgError);
                }
                else
                {
                    // Unlike SDKApriFascicoloAutomatico, a failed login here sets a readable
                    // LoginFallitoSdk description.
                    MsgError = clsErrori.GetErrorDescription(enumErrore.LoginFallitoSdk);
                    return false;
                }
            }

            catch (Exception e)
            {
                // The exception message is appended after a space to any message the delegate had
                // already set, so both texts reach the caller.
                MsgError += " " + e.Message;
                return false;
            }
        }

        /// <summary>
        /// SDKFascicolazioneAutomatica
        /// </summary> 
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, bool btemporaneo, out string MsgError)
        {
            // The overloads form a chain. A missing search bundle and a missing secondary bundle
            // become null, and the forced prima nota check defaults to false. Every overload ends
            // in the five-bundle-argument version below.
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, null, null, btemporaneo, out MsgError);
        }
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, bool btemporaneo, out string MsgError)
        {
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, busSalvataggioSDKRicerca, null, btemporaneo, out MsgError);
        }
        //per commessa bulk documenti magazzino
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, ClsBusSalvataggio busSalvataggioSDKRicercaSecondaria, bool btemporaneo, out string MsgError)
        {
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, busSalvataggioSDKRicerca, busSalvataggioSDKRicercaSecondaria, btemporaneo, false, out MsgError);
        }
        //controllo secondario forzato (da pn) dopo logica originale (solo per fascicolo attuale di pn)
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, ClsBusSalvataggio busSalvataggioSDKRicercaSecondaria, bool btemporaneo, bool bForzaCheckFascicoloPrimaNota, out string MsgError)
        {
            //aggiunto in caso di esito positivo MsgError non viene inizializzato per altro codice
            MsgError = String.Empty;
            // b is the value returned at the end. It starts true and is changed only by
            // ControllaMappatura, so a failed mapping check makes the whole call return false.
            bool b = true;
            // -1 is the "no fascicolo yet" sentinel. The later creation and secondary-check
            // branches test for it, and the creation step replaces it with the new record's code.
            int CodFascicolo = -1;
            // IDTask and NomeFunzioneEvento are filled only by the event-aware Insert. They are
            // used later to start the workflow task, so they keep their empty values when the
            // fascicolo already existed.
            int IDTask = 0;
            string NomeFunzioneEvento = string.Empty;

            string BusinessUser = "";
            string BusinessDitta = "";
            string DescFascicolo = string.Empty;
            int IDTipoEvento;
            try
            {
                //Estraggo le variabili di Login
                BusinessUser = busSalvataggioSDK.UtenteBUS;
                BusinessDitta = busSalvataggioSDK.DittaBUS;

                //Faccio il login
                if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
                {
                    // The lookup of an existing automatic fascicolo uses the search bundle when
                    // one is given, otherwise the save bundle. The association step rebuilds the
                    // info object from the save bundle again.
                    ClsInfoBus infoBusiness = SetBusSalvataggioClone(busSalvataggioSDK);
                    if (busSalvataggioSDKRicerca != null)
                    {

                        infoBusiness = SetBusSalvataggioClone(busSalvataggioSDKRicerca);
                    }


                    // The check reports three things: whether an associated fascicolo exists, its
                    // code and description, and whether permissions checks are to be ignored for
                    // it.
                    bool bIgnoraCheckPermessi = false;
                    //Se CodFascicolo > 0 significa che il fascicolo automatico esiste già e si aggiunge	
                    if (infoBusiness.CheckFascicoloAutomaticoAssociato(out CodFascicolo, out DescFascicolo, out bIgnoraCheckPermessi, out MsgError))
                    {
                        // When the check asks to ignore permissions, the found record is deleted
                        // and the code is reset to -1. A new record is then created below with the
                        // plain Insert. For example, a check returning 57 with the flag set
                        // deletes record 57 and inserts a new one without the event.
                        if (bIgnoraCheckPermessi)
                        {
                            TestaFascicolo testaFascicolo = TestaFascicolo.GetByPk(CodFascicolo);
                            testaFascicolo.Delete();
                            CodFascicolo = -1;
                        }
                    }
                    //Controlla se la regola di fascicolazione per quel determinato oggetto
                    //è attiva o meno e se è attiva mi ritorna il cod wmt della categoria
                    string strRagDedic = "";
                    string strRagColleg = "";
                    bool bTutti = false;

                    Dictionary<string, string> dicOggetto = null;

                    // Field values for the rule check come from the first bundle entry marked
                    // bPrincipale. If no entry is marked, dicOggetto stays null.
                    if (busSalvataggioSDK.ListaInfoSalvataggio != null && busSalvataggioSDK.ListaInfoSalvataggio.Count > 0)
                    {
                        foreach (ClsInfoSalvataggio info in busSalvataggioSDK.ListaInfoSalvataggio)
                        {
                            if (info.bPrincipale == true)
                            {
                                dicOggetto = info.ListCampiValore;
                                break;
                            }
                        }
                    }

                    bool bCheckFascPN = false;

                    // Only the out values are used, and its return value is ignored. IDTipoEvento
                    // drives the event-aware insert, the task and the allowed categories, and
                    // bTutti enables the prima nota secondary check. strRagDedic and strRagColleg
                    // are not read later in this method.
                    ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto,
                                            busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro,
                                            dicOggetto, out IDTipoEvento, out strRagDedic, out strRagColleg, out bTutti);

                    // The secondary lookup runs only when all of these hold: no fascicolo was
                    // found yet, the object code trimmed and upper-cased is "PRIMA_NOTA", a
                    // secondary bundle was passed, and either the rule returned bTutti or the
                    // caller forced the check.
                    if (CodFascicolo == -1 && (bTutti | bForzaCheckFascicoloPrimaNota) && busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "PRIMA_NOTA" && busSalvataggioSDKRicercaSecondaria != null)
                    {
                        //controllo fascicolo secondario
                        if (SetBusSalvataggioClone(busSalvataggioSDKRicercaSecondaria).CheckFascicoloAutomaticoAssociato(out CodFascicolo, out DescFascicolo, out bIgnoraCheckPermessi, out MsgError))
                        {
                            if (bIgnoraCheckPermessi)
                            {
                                TestaFascicolo testaFascicolo = TestaFascicolo.GetByPk(CodFascicolo);
                                testaFascicolo.Delete();
                                CodFascicolo = -1;
                            }
                            // Set whenever the secondary lookup succeeds, even when the found
                            // record was deleted just above. In that case a new fascicolo is
                            // created and still takes the key-adding branch further down.
                            bCheckFascPN = true;
                        }
                    }

                    if (CodFascicolo == -1)
                    {
                        //Se non c'è un fascicolo automatico lo creo prima di continuare
                        //Utilizzo la funzione che utilizzo dalla Insert in TestaFascicolo estraendo la descrizione di default

                        //Ritiro dalla cartellina InfoBusiness il primo testaBusiness che dovrebbe essere l'unico,ma strutturalmente la cartellina è una lista e per il momento
                        //vado con lo stretto necessario, ma nel codice è predisposto comunque per più TestaBusiness anche se in questo momento è superfluo
                        string Ditta = "";
                        TestaFascicolo OFascicolo = new TestaFascicolo(this);

                        // Scans the main entries of the info object for a "codditt" field,
                        // comparing it trimmed and lower-cased; when several match, the last one
                        // wins. Exceptions inside the scan are swallowed, so odd field data cannot
                        // block creation of the fascicolo.
                        foreach (ClsInfoSalvataggio info in ((ClsBusSalvataggio)infoBusiness).ListaInfoSalvataggio)
                        {
                            if (info.bPrincipale == true)
                            {
                                try
                                {
                                    foreach (KeyValuePair<string, string> item in info.ListCampiValore)
                                    {
                                        if (item.Key.ToLower().Trim() == "codditt")
                                        {
                                            Ditta = item.Value;
                                        }
                                    }
                                }
                                catch (Exception)
                                {

                                }
                            }
                        }

                        // The ditta found above is added to the main fields only when it is
                        // non-empty and no exact "codditt" key exists. This way the default
                        // description can use it without a duplicate-key exception from Add.
                        Dictionary<string, string> dicCampiValore = infoBusiness.GetElencoCampiPrincipali();
                        if (!string.IsNullOrEmpty(Ditta) && dicCampiValore.Keys.Contains("codditt") == false)
                        {
                            dicCampiValore.Add("codditt", Ditta);
                        }
                        string strDescrizione = "";
                        // If the default description cannot be built, the method stops with that
                        // routine's MsgError, before anything has been inserted.
                        if (!TestaFascicolo.getDescrizioneDefaultSDK(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, dicCampiValore, out MsgError, out strDescrizione))
                        {
                            return false;
                        }
                        else
                        {
                            OFascicolo.Descrizione = strDescrizione;
                        }
                        // Temporaneo and Automatico are always set as opposites, so a temporary
                        // fascicolo is never marked automatic.
                        OFascicolo.Temporaneo = btemporaneo;
                        OFascicolo.Automatico = !btemporaneo;
                        OFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
                        OFascicolo.DataApertura = DateTime.Now;
                        // The closing date is a fixed far-future value from the code, not one
                        // derived from the object.
                        OFascicolo.DataChiusura = new DateTime(2099, 12, 31);
                        OFascicolo.UtenteCreatore = ClsFramework.Login;
                        OFascicolo.Note = "";
                        OFascicolo.Riferimento1 = "";
                        OFascicolo.Riferimento2 = "";
                        OFascicolo.Riferimento3 = "";

                        // The event-aware Insert runs only when permissions are not ignored and
                        // the rule gave a positive event id. It also returns the task id and
                        // function name that are used after association; otherwise the plain
                        // Insert is used.
                        if (!bIgnoraCheckPermessi && IDTipoEvento > 0)
                            OFascicolo.Insert(IDTipoEvento, false, out IDTask, out NomeFunzioneEvento);
                        else
                            OFascicolo.Insert();
                        // A null Codice after Insert means no key was assigned. The method returns
                        // the KO_Inserimento_CodFascicoloNull description instead of associating
                        // an invalid code.
                        if (OFascicolo.Codice == null)
                        {
                            MsgError = clsErrori.GetErrorDescription(enumErrore.KO_Inserimento_CodFascicoloNull);
                            return false;
                        }
                        else
                        {
                            // From here on CodFascicolo holds the new record's key for the
                            // association, the stored procedure and every body insert.
                            CodFascicolo = (int)OFascicolo.Codice;
                        }
                    }


                    //Ora lo associo al documento
                    infoBusiness = SetBusSalvataggioClone(busSalvataggioSDK);
                    //non si inseriscono i documenti di magazzino perchè la fasc. automatica avviene in chiusura di doc
                    bool bDocAnag = true; //va impedito l'inserimento del doc anagrafico in corpofascicolo
                    // bDocAnag is true by default and becomes false for PRIMA_NOTA and DOC_MAG
                    // objects (trimmed, case-insensitive). It is passed to
                    // AssociaFascicoloAutomaticoAOggetto to decide whether the object's own
                    // document goes into the body.
                    if (busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "PRIMA_NOTA" || busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "DOC_MAG")
                    {
                        bDocAnag = false;
                    }

                    // The normal path associates the object, runs the stored procedure and the
                    // task, and then rebuilds the body. The prima nota secondary path only adds
                    // the business key and optionally inserts the non-principal documents.
                    if (!bCheckFascPN)
                    {
                        // A failed association stops the method before the stored procedure runs.
                        // The fascicolo created above is left in place.
                        if (!infoBusiness.AssociaFascicoloAutomaticoAOggetto(CodFascicolo, bDocAnag, out MsgError))
                        {
                            return false;
                        }
                        clsWF_MManage wf_M = new clsWF_MManage();

                        // The automatic fascicolazione stored procedure gets the original save
                        // bundle and the fascicolo code. A failure returns false with its message.
                        if (!wf_M.EseguiSpFascicolazioneAutom(busSalvataggioSDK, CodFascicolo, out MsgError))
                        {
                            return false;
                        }
                        // The task starts only after an event-aware insert in this call, checked
                        // through a non-zero IDTask and a non-empty function name. A fascicolo
                        // that already existed leaves IDTask at 0, so no task runs.
                        if (!bIgnoraCheckPermessi && IDTipoEvento > 0)
                        {
                            if (IDTask != 0 && NomeFunzioneEvento != null && NomeFunzioneEvento != "")
                                wf_M.EseguiSpTask(IDTask, NomeFunzioneEvento);
                        }
                    }
                    else
                    {
                        // The result of adding the key is what this branch returns. Without the
                        // forced flag it returns at once and skips the body rebuild below.
                        bool bRes = infoBusiness.AddKeyBusToFascicolo(CodFascicolo, out MsgError);
                        if (!bForzaCheckFascicoloPrimaNota)
                        {
                            return bRes;
                        }

                        //aggiungo documenti non principali nel fascicolo
                        ClsDocumento oDocPN = new ClsDocumento(this);

                        ClsInfoBus infoBusinessdoc = null;
                        // In the forced case, each document from
                        // GetRicercaDocumentiNonPrincipali(false) is inserted through the
                        // single-row overload. The dictionary key is the category and the list
                        // holds document ids. The method returns bRes whatever the inserts did.
                        if (busSalvataggioSDK != null)
                        {
                            infoBusinessdoc = SetBusSalvataggio(busSalvataggioSDK);
                        }
                        oDocPN.BusSalvataggio = infoBusinessdoc;
                        foreach (KeyValuePair<int, List<int>> item in oDocPN.BusSalvataggio.GetRicercaDocumentiNonPrincipali(false))
                        {
                            foreach (int idDoc in item.Value)
                            {
                                InsertIntoCorpoFascicolo(CodFascicolo, item.Key, idDoc);
                            }
                        }
                        return bRes;
                    }

                    //aggiorno anche i documenti eliminati in base al oggetto/tipologica/fibra/dir
                    CorpoFascicoli_Collection OCollezione = null;
                    // Before the documents are inserted again, the existing automatic body rows
                    // are removed. For non-prima-nota objects, every automatic row of the
                    // fascicolo is selected. For prima nota, only the rows matching the
                    // registration date, number, ditta and azienda read from the main entry are
                    // selected.
                    if (busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() != "PRIMA_NOTA")
                    {
                        OCollezione = CorpoFascicolo.GetAutomaticiByCodiceFascicolo(CodFascicolo);
                    }
                    else
                    {
                        string Azienda = "";
                        string Ditta = "";
                        string DataReg = "";
                        string NumReg = "";
                        foreach (KeyValuePair<string, string> item in dicOggetto)
                        {
                            // Keys are compared lower-cased. Any field that is absent leaves its
                            // value as an empty string in the query.
                            switch (item.Key.ToLower())
                            {
                                case "aziendabusiness":
                                    Azienda = item.Value;
                                    break;
                                case "codditt":
                                    Ditta = item.Value;
                                    break;
                                case "pn_datreg":
                                    DataReg = item.Value;
                                    break;
                                case "pn_numreg":
                                    NumReg = item.Value;
                                    break;
                            }
                        }

                        OCollezione = CorpoFascicolo.GetAutomaticiDaPrimaNotaByCodiceFascicolo(CodFascicolo, DataReg, NumReg, Ditta, Azienda);
                    }
                    // Deleting before the inserts below means a document that a search no longer
                    // finds loses its automatic row, while one still found gets its row back.
                    if (OCollezione != null)
                    {
                        foreach (CorpoFascicolo OCF in OCollezione)
                        {
                            OCF.Delete();
                        }
                    }

                    //PASSO INFORMAZIONI ORGANIZZAZIONE MANUALE IN USE PER RECUPERO DEI DOCUMENTI NON PRINCIPALI  
                    ClsDocumento infoDoc = new ClsDocumento(this);

                    // The bundle preference matches the lookup step: the search bundle when given,
                    // otherwise the save bundle. Here the non-clone SetBusSalvataggio is used.
                    ClsInfoBus infoBusiness2 = SetBusSalvataggio(busSalvataggioSDK);
                    if (busSalvataggioSDKRicerca != null)
                    {
                        infoBusiness2 = SetBusSalvataggio(busSalvataggioSDKRicerca);
                    }
                    infoDoc.BusSalvataggio = infoBusiness2;
                    // The mapping check decides b. When it fails, nothing is inserted again, and
                    // the method returns false with ControllaMappatura's message even though the
                    // old automatic rows were already deleted.
                    b = infoDoc.ControllaMappatura(infoDoc.BusSalvataggio, false, out MsgError);
                    if (b)
                    {
                        ((ClsBusSalvataggio)infoBusiness2).Serie = ((ClsBusSalvataggio)infoDoc.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)infoBusiness2).Registro = ((ClsBusSalvataggio)infoDoc.BusSalvataggio).Registro;
                        infoDoc.BusSalvataggio = infoBusiness2;
                        // The result maps category ids to lists of document ids, the shape both
                        // insert overloads expect.
                        Dictionary<int, List<int>> daInserire = infoDoc.BusSalvataggio.GetRicercaDocumenti(true, false, true);
                        // For prima nota, a second search with false is merged in by category. A
                        // category already present keeps its first list, and only categories
                        // missing from the first result are added whole. For example, {3:[10]}
                        // merged with {3:[11], 5:[12]} gives {3:[10], 5:[12]}, so document 11 is
                        // not added.
                        if (((ClsBusSalvataggio)infoDoc.BusSalvataggio).CodiceOggetto == "PRIMA_NOTA")
                        {
                            Dictionary<int, List<int>> daInserireAllegatiPN = infoDoc.BusSalvataggio.GetRicercaDocumenti(false);
                            if (daInserireAllegatiPN != null)
                            {
                                if (daInserire == null)
                                {
                                    daInserire = daInserireAllegatiPN;
                                }
                                else
                                {
                                    foreach (KeyValuePair<int, List<int>> docAllegPN in daInserireAllegatiPN)
                                    {
                                        if (!daInserire.ContainsKey(docAllegPN.Key))
                                        {
                                            daInserire.Add(docAllegPN.Key, docAllegPN.Value);
                                        }
                                    }
                                }
                            }
                        }
                        //viene considerata come categorie consentite la variabilita della categoria principale

                        List<int> categorieConsentite = new List<int>();

                        // Allowed categories come from the workflow event's category list, but
                        // only when the event exists and flgBloccoFascCat is false. Otherwise the
                        // list stays empty, which the insert overload treats as "all categories
                        // allowed".
                        if (IDTipoEvento > 0)
                        {
                            clsWF_MTesta OWF_MTesta = clsWF_MTesta.GetByPk(IDTipoEvento);
                            if (OWF_MTesta != null && OWF_MTesta.flgBloccoFascCat == false)
                            {
                                clsWF_MTesta_Categorie_Collection OWF_MCategorie = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(IDTipoEvento);
                                if (OWF_MCategorie != null)
                                {
                                    categorieConsentite = OWF_MCategorie.Select(x => x.CodiceTp).ToList();
                                }
                            }
                        }

                        InsertIntoCorpoFascicolo(CodFascicolo, daInserire, categorieConsentite);
                        //aggiungo i documenti delle informazioni non principali della ricerca
                        //in caso di duplicazioni la Insert non viene eseguita
                        ClsInfoBus infoDocPrincipale = SetBusSalvataggioClone(busSalvataggioSDK);
                        // Each non-principal entry is searched on its own. It is copied as the
                        // sole principal entry of a cloned info object, and
                        // GetRicercaDocumenti(true) then works from its fields. Its documents go
                        // through the same category filter and existence check, so a document
                        // already in the body is not inserted twice.
                        foreach (ClsInfoSalvataggio item in ((ClsBusSalvataggio)infoDoc.BusSalvataggio).ListaInfoSalvataggio)
                        {
                            if (item.bPrincipale == false)
                            {
                                //l'informazione non principale viene inserita come principale nella lista,
                                //ne estraggo i documenti e li inserisco nel fascicolo
                                ((ClsBusSalvataggio)infoDocPrincipale).ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                                ClsInfoSalvataggio OInfo = new ClsInfoSalvataggio();
                                OInfo.bPrincipale = true;
                                OInfo.ID = item.ID;
                                OInfo.TabellaGestionale = item.TabellaGestionale;
                                // The fields are copied into a new dictionary, so the temporary
                                // principal entry does not share its dictionary with the entry in
                                // infoDoc.
                                OInfo.ListCampiValore = new Dictionary<string, string>();

                                foreach (KeyValuePair<string, string> cmp in item.ListCampiValore)
                                {
                                    OInfo.ListCampiValore.Add(cmp.Key, cmp.Value);
                                }

                                ((ClsBusSalvataggio)infoDocPrincipale).ListaInfoSalvataggio.Add(OInfo);

                                Dictionary<int, List<int>> daInserireAppoggio = infoDocPrincipale.GetRicercaDocumenti(true);
                                InsertIntoCorpoFascicolo(CodFascicolo, daInserireAppoggio, categorieConsentite);
                            }
                        }
                    }
                }
            }

            catch (Exception e)
            {
                // The full exception text, including the stack, is appended after any message
                // already set, and the method returns false.
                MsgError += " " + e.ToString();
                return false;

            }
            return b;
        }
        //funzione che inserisce i singoli documenti in corpofascicolo partendo dal dictionary del busDoc
        private static void InsertIntoCorpoFascicolo(int CodFascicolo, Dictionary<int, List<int>> listaDocumentiSDK, List<int> lCategorieAmmesse)
        {
            // An empty dictionary inserts nothing. Each key is a category and each listed id is a
            // document in that category.
            if (listaDocumentiSDK.Count > 0)
            {
                //Inserisco il documento appena salvato nel fascicolo precedentemente creato nel corpofascicolo
                foreach (KeyValuePair<int, List<int>> docs in listaDocumentiSDK)
                {
                    foreach (int iddoc in docs.Value)
                    {
                        bool categoriaAmessa = true;
                        // A non-empty allowed list restricts inserts to its categories. For
                        // example, with [4, 7], documents under category 5 are skipped, while an
                        // empty list lets every category through.
                        if (lCategorieAmmesse.Count > 0 && !lCategorieAmmesse.Contains(docs.Key))
                        {
                            categoriaAmessa = false;
                        }
                        if (categoriaAmessa)
                        {
                            // The lookup by fascicolo, category and document acts as an existence
                            // test. A row is inserted only when the returned object has no
                            // CodFascicolo, so repeated calls do not duplicate rows.
                            if (!CorpoFascicolo.GetByPk(CodFascicolo, docs.Key, iddoc).CodFascicolo.HasValue)
                            {
                                CorpoFascicolo OCFPk = new CorpoFascicolo();
                                OCFPk.CodFascicolo = CodFascicolo;
                                OCFPk.CodiceDitta = ClsFramework.CodiceDitta;
                                OCFPk.CodCategoria = docs.Key;
                                OCFPk.ChiaveProspettiva = iddoc;
                                // Inserted rows carry the current ditta and are marked "S" in
                                // DaFascicolazioneAutomatica.
                                OCFPk.DaFascicolazioneAutomatica = "S";
                                OCFPk.Insert();
                            }
                        }
                    }
                }
            }
        }

        //funzione di overload che inserisce con un inserimento secco
        private static void InsertIntoCorpoFascicolo(int CodFascicolo, int codiceCategoria, int idDocumento)
        {
            // Same existence test and same row values as the dictionary overload, but with no
            // category filter.
            if (!CorpoFascicolo.GetByPk(CodFascicolo, codiceCategoria, idDocumento).CodFascicolo.HasValue)
            {
                CorpoFascicolo OCFPk = new CorpoFascicolo();
                OCFPk.CodFascicolo = CodFascicolo;
                OCFPk.CodiceDitta = ClsFramework.CodiceDitta;
                OCFPk.CodCategoria = codiceCategoria;
                OCFPk.ChiaveProspettiva = idDocumento;
                OCFPk.DaFascicolazioneAutomatica = "S";
                OCFPk.Insert();
            }
        }

        //Ritorna il fascicolo automatico associato all'oggetto/prospettiva

        /// <summary>
        /// SDKCheckFascicoloAutomaticoAssociato
        /// </summary>
        public bool SDKCheckFascicoloAutomaticoAssociato(ClsBusSalvataggio busSalvataggioSDK, out int CodFascicolo, out string DescFascicolo, out string MsgError)
        {
            //aggiunto in caso di esito positivo MsgError non viene inizializzato per altro codice
            MsgError = String.Empty;
            // risp is never changed, so the outcome depends on the early return for a failed check
            // and on the catch block.
            bool risp = true;
            // CodFascicolo is -1 and DescFascicolo is empty unless the associated-fascicolo check
            // fills them.
            CodFascicolo = -1;
            DescFascicolo = String.Empty;
            try
            {
                //Estraggo le variabili di Login
                string BusinessUser = busSalvataggioSDK.UtenteBUS;
                string BusinessDitta = busSalvataggioSDK.DittaBUS;

                //Faccio il login
                if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
                {
                    ClsInfoBus infoBusiness = SetBusSalvataggio(busSalvataggioSDK);

                    bool bIgnoraCheckPermessi = false;
                    //Se CodFascicolo > 0 significa che il fascicolo automatico esiste già altrimenti no
                    if (!infoBusiness.CheckFascicoloAutomaticoAssociato(out CodFascicolo, out DescFascicolo, out bIgnoraCheckPermessi, out MsgError)) //metto out per chiarezza nella chiamata
                    {
                        //Se non torna successo blocco tutto
                        MsgError = clsErrori.GetErrorDescription(enumErrore.Errore_CheckFascicolo, new string[] { busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro });
                        return false;
                    }
                }
                return risp;
            }

            catch (Exception e)
            {
                // The exception message is appended after a space to any message already set.
                MsgError = MsgError + " " + e.Message;
                return false;

            }

        }

        /// <summary>
        /// SDKAssociaTardivaTraOggetti
        /// </summary>
        public bool SDKAssociaTardivaTraOggetti(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // Delegates with ControllaEsistente set to false.
            return SDKAssociaTardivaTraOggetti(busSalvataggioSDK, false, out MsgError);
        }
        public bool SDKAssociaTardivaTraOggetti(ClsBusSalvataggio busSalvataggioSDK, bool ControllaEsistente, out string MsgError)
        {
            bool b = true;
            MsgError = String.Empty;
            string BusinessUser = busSalvataggioSDK.UtenteBUS;
            string BusinessDitta = busSalvataggioSDK.DittaBUS;

            // oDoc is disposed on every exit from the block, including the early returns inside
            // the loops.
            using (ClsDocumento oDoc = new ClsDocumento(this))
            {
                //Faccio il login
                if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
                {
                    //Recest delle informazioni da passare                   

                    ClsInfoBus infoBusiness = SetBusSalvataggio(busSalvataggioSDK);
                    oDoc.BusSalvataggio = infoBusiness;
                    // The mapping check must pass before any document is touched. On failure the
                    // method returns false with its message.
                    b = oDoc.ControllaMappatura(oDoc.BusSalvataggio, false, out MsgError);
                    if (b)
                    {
                        ((ClsBusSalvataggio)infoBusiness).Serie = ((ClsBusSalvataggio)oDoc.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)infoBusiness).Registro = ((ClsBusSalvataggio)oDoc.BusSalvataggio).Registro;
                        oDoc.BusSalvataggio = infoBusiness;


                        ((ClsBusSalvataggio)oDoc.BusSalvataggio).ListaInfoSalvataggio = InserisciCampiDaPrincipale(((ClsBusSalvataggio)infoBusiness).ListaInfoSalvataggio);
                        // The bundle's entries are rebuilt through InserisciCampiDaPrincipale
                        // before the search. Each found id is then loaded by category and id, and
                        // disposed after use.
                        foreach (KeyValuePair<int, List<int>> item in oDoc.BusSalvataggio.GetRicercaDocumenti(true))
                        {
                            for (int i = 0; i < item.Value.Count; i++)
                            {
                                int iddoc = item.Value[i];
                                using (ClsDocumento dOggetto = ClsDocumento.GetDocumentoById(item.Key, iddoc))
                                {
                                    //Solo se il documento è l'attiva chiamo le funzioni di salvataggio che lavorano esclusivamente sull'attiva dell'oggetto
                                    //altrimenti è un salvataggio riservato
                                    if (dOggetto != null && dOggetto.VersioneAttiva == true)
                                    {
                                        // Only the active version of a document is changed. The
                                        // bundle's non-principal entries are appended to the
                                        // document's own info list, and salva then saves it under
                                        // its own id and category.
                                        ClsInfoBus OInfo = dOggetto.BusSalvataggio;
                                        ((ClsBusSalvataggio)OInfo).Provenienza = ((ClsBusSalvataggio)dOggetto.BusSalvataggio).Provenienza;//Devo restituire il documento inserito
                                        // The flag is set on oDoc, not on the loaded document,
                                        // before each save.
                                        oDoc.MantieniFileOriginale = true;
                                        foreach (ClsInfoSalvataggio oInfoSalvataggio in ((ClsBusSalvataggio)oDoc.BusSalvataggio).ListaInfoSalvataggio)
                                        {
                                            if (!oInfoSalvataggio.bPrincipale)
                                            {
                                                ((ClsBusSalvataggio)OInfo).ListaInfoSalvataggio.Add(oInfoSalvataggio);
                                            }
                                        }
                                        //Poi salvo il nuovo						
                                        if (!OInfo.salva(dOggetto.IdDocumento.Value, dOggetto.IdCategoria.Value, out MsgError))
                                        {
                                            // The first failed save stops the loop and returns
                                            // false. Documents already saved in earlier iterations
                                            // keep their changes.
                                            return false;
                                        }
                                    }
                                }
                            }
                        }
                        return true;
                    }
                    else
                    {
                        return false;
                    }

                }

                else
                {
                    // A failed login returns false with MsgError left empty.
                    b = false;
                }
            }
            return b;
        }

        /// <summary>
        /// ChekEsisteCodiceDitta
        /// </summary>
        public bool ChekEsisteCodiceDitta(string codiceDittaBF)
        {
            // The company code counts as existing when the lookup returns a record.
            ClsBusDitte ditta = ClsBusDitte.GetByDittaBed(codiceDittaBF);
            if (ditta != null)
            {
                return true;
            }

            return false;
        }


        /// <summary>
        /// ChekEsisteUtente
        /// </summary>
        public bool ChekEsisteUtente(string utenteBF)
        {
            // The user counts as existing when the lookup returns a record.
            ClsBusUtenti utenteBus = ClsBusUtenti.GetByUtenteBed(utenteBF);
            if (utenteBus != null)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// ChekConnessione
        /// </summary>
        public bool ChekConnessione(string CodAziendaBusiness, out string MsgErrore)
        {
            MsgErrore = "";

            ClsBusConnessioni connessione = new ClsBusConnessioni();
            // A missing connection record and a failed connection test give different error
            // descriptions, so callers can tell them apart. The chekExist out value is not used
            // here.
            connessione = ClsBusConnessioni.GetByPK(CodAziendaBusiness);

            bool chekExist = false;
            if (connessione != null)
            {
                if (connessione.TestConnessione(out chekExist) == true)
                {
                    return true;
                }
                else
                {
                    MsgErrore = clsErrori.GetErrorDescription(enumErrore.ConnectionFailed);
                    return false;
                }
            }
            else
            {
                MsgErrore = clsErrori.GetErrorDescription(enumErrore.MissingConnectionRecord);
                return false;
            }
        }

        /// <summary>
        /// SDKBusDocRicerca
        /// </summary>
        public bool SDKBusDocRicerca(ClsBusSalvataggio busSalvataggioSDK, out string MsgError, out DataTable dtBus, bool bSoloPrincipale)
        {
            //aggiunto in caso di esito positivo MsgError non viene inizializzato per altro codice
            MsgError = String.Empty;

            string BusinessUser = busSalvataggioSDK.UtenteBUS;
            string BusinessDitta = busSalvataggioSDK.DittaBUS;

            // dtBus starts as an empty table, so a failed login returns false with a non-null,
            // empty table.
            dtBus = new DataTable();

            //Faccio il login
            if (Login(BusinessUser, busSalvataggioSDK.AziendaBus, BusinessDitta))
            {
                ClsDocumento oDoc = new ClsDocumento(this);
                //Recest delle informazioni da passare
                ClsInfoBus infoBusiness = SetBusSalvataggio(busSalvataggioSDK);
                oDoc.BusSalvataggio = infoBusiness;
                // The search table is built with the caller's bSoloPrincipale flag and the fixed
                // "S" argument.
                dtBus = oDoc.BusSalvataggio.GetBusDocRicerca(bSoloPrincipale, "S");
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Static and with no login, it passes the call straight to ClsProgressivo.GetMinValueBN
        /// and returns its result and out values unchanged.
        /// </summary>
        public static bool SDKGetMinValueBN(out int min, out string msg)
        {
            return ClsProgressivo.GetMinValueBN(out min, out msg);
        }
    }
}
