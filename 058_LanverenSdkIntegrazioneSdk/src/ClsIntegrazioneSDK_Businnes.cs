/*
 * Runs the deletion, archivability check and search requests that a business program sends as a
 * ClsBusSalvataggio. Most entry points first log in with the request's UtenteBUS, AziendaBus and
 * DittaBUS; the static ones log in only when ClsFramework.CodiceDitta is null and all three values
 * are set. Each one then turns the request into a ClsInfoBus with SetBusSalvataggio and validates
 * it through ControllaMappatura on a ClsDocumento, copying Serie and Registro back before it
 * searches. Searches return a dictionary that maps a category id to a list of document ids;
 * deletions walk the field ids of each document, add each failure text to MsgError and stop at the
 * first document with a failed delete. SDKRicerca instead merges forced searches, may filter
 * categories by a personalization parameter and shows or refreshes the viewer form held in
 * frmVisualizzatoreIntBusiness, whose kind is recorded in sTipoVisualizzatoreIntBusiness.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie;
using Lanveren.BusinessObject.Utilities;
namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Cancella dati non proprietari..
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDatiNonProprietari(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // ret is overwritten by the validation result; if Login fails, control falls to the
            // end and false is returned with MsgError still empty.
            bool ret = true;
            MsgError = string.Empty;
            string _MyUtente = busSalvataggioSDK.UtenteBUS;
            string _MyDitta = busSalvataggioSDK.DittaBUS;

            // The document is built with this instance as owner before login, but it is used only
            // when Login succeeds.
            ClsDocumento _Doc1 = new ClsDocumento(this);

            if (Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
            {
                // The converted request is attached to the document so that ControllaMappatura
                // checks it.
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                _Doc1.BusSalvataggio = busSalvataggio;

                // This is the overload with two flags, both false; a false result returns false
                // right away with the validation message left in MsgError.
                ret = _Doc1.ControllaMappatura(_Doc1.BusSalvataggio, false, false,out MsgError);

                if (ret)
                {
                    // Serie and Registro are read from whatever object _Doc1.BusSalvataggio now
                    // refers to and copied into busSalvataggio, which is then reattached, so the
                    // searches below run with those values.
                    busSalvataggio.Serie = _Doc1.BusSalvataggio.Serie;
                    busSalvataggio.Registro = _Doc1.BusSalvataggio.Registro;
                    _Doc1.BusSalvataggio = busSalvataggio;

                    // Documents found through the main search fields are the ones this method
                    // keeps.
                    Dictionary<int, List<int>> elencoDocumentiCampoPrincipale = _Doc1.BusSalvataggio.GetRicercaDocumenti(true);

                    // Documents found through non-main fields are the candidates for deletion.
                    Dictionary<int, List<int>> elencoDocumentiCampoNONprincipali = _Doc1.BusSalvataggio.GetRicercaDocumentiNonPrincipali(true);


                    string msgSingoloDel = "";

                    // A non-main document is deleted only if the main search did not also return
                    // it in the same category. Example: main {5:[10,11]} and non-main {5:[11,12],
                    // 7:[10]} delete 12 in category 5 and 10 in category 7, and keep 11.
                    foreach (KeyValuePair<int, List<int>> itemIDDocInviati in elencoDocumentiCampoNONprincipali)
                    {
                        foreach (int idDocInv in itemIDDocInviati.Value)
                        {
                            bool trovouIDDocInv = false;
                            foreach (KeyValuePair<int, List<int>> itemIDDocDaCancellare in elencoDocumentiCampoPrincipale)
                            {
                                // The match is by category first; a document id found under
                                // another category does not count.
                                if (itemIDDocDaCancellare.Key == itemIDDocInviati.Key)
                                {
                                    foreach (int idDocDaCancellare in itemIDDocDaCancellare.Value)
                                    {
                                        if (idDocDaCancellare == idDocInv)
                                        {
                                            trovouIDDocInv = true;
                                            break;
                                        }
                                    }
                                    // Dictionary keys are unique, so once the matching category
                                    // has been checked no other entry can match.
                                    break;
                                }
                            }

                            if(!trovouIDDocInv)
                            {
                                // Gets the ids of the non-main field entries of this document;
                                // each one is deleted on its own.
                                List<int> elencoIDCampoDel = _Doc1.BusSalvataggio.GetIdRicercaNonPrincipali(true, itemIDDocInviati.Key, idDocInv);
                                bool existAnyError = false;
                                foreach (int idCampoDel in elencoIDCampoDel)
                                {
                                    // Every field delete of the document is tried even after one
                                    // fails, so MsgError can collect several messages.
                                    if (!_Doc1.BusSalvataggio.delete(idDocInv, itemIDDocInviati.Key, idCampoDel, out msgSingoloDel))
                                    {
                                        existAnyError = true;
                                        MsgError += "/n" + msgSingoloDel;
                                    }
                                }
                                // Stops at the first document with a failed delete; documents
                                // already deleted stay deleted.
                                if(existAnyError)
                                {
                                    // ERRORE SU CANCELLAZIONE
                                    return false;
                                }
                            }
                        }
                    }
                    // Also reached when both searches are empty or every non-main document is also
                    // a main one, so nothing was deleted.
                    return true;
                }
                else
                {
                    return false;
                }
            }

            // Reached only when Login failed.
            ret = false;
            return ret;
        }

        /// <summary>
        /// Cancella dati ma non cancella il fascicolo..
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDati(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // Neither the dossier nor the signed document is deleted by default.
            return SDKCancellaDati(busSalvataggioSDK, false, false, out MsgError);
        }

        /// <summary>
        /// Cancella dati se indicato nei parametri.. default è false;
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="bCancellaFascicolo"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDati(ClsBusSalvataggio busSalvataggioSDK, bool bCancellaFascicolo, out string MsgError)
        {
            // Only the signed-document flag is defaulted to false here.
            return SDKCancellaDati(busSalvataggioSDK, bCancellaFascicolo, false, out MsgError);
        }
        
        /// <summary>
        /// Cancella dati se indicato nei parametri.. default è false;bDelFirmato è cancella anche il documento firmato
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="bCancellaFascicolo"></param>
        /// <param name="bDelFirmato"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDati(ClsBusSalvataggio busSalvataggioSDK, bool bCancellaFascicolo, bool bDelFirmato, out string MsgError)
        {
            // ret is passed by reference so Cancellazione can set it, but the method returns
            // Cancellazione's own result.
            bool ret = true;
            MsgError = string.Empty;
            string _MyUtente = busSalvataggioSDK.UtenteBUS;
            string _MyDitta = busSalvataggioSDK.DittaBUS;

            // Login failure returns false without a message.
            if (Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
            {
                // Deletes documents found through main fields (principale true), with no file-name
                // filter (null) and no category filter (0).
                return Cancellazione(busSalvataggioSDK, null, ref MsgError, ref ret, true, 0, bDelFirmato);
            }

            ret = false;
            return ret;
        }

        /// <summary>
        /// cancellazione documenti selezionati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <param name="bret"></param>
        /// <param name="principale"></param>
        /// <returns></returns>
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, ref string MsgError, ref bool bret, bool principale)
        {
            // A null file-name list means no file-name filter.
            return Cancellazione(busSalvataggioSDK, null, ref MsgError, ref bret, principale);
        }

        /// <summary>
        /// cancellazione documenti selezionati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="ElencoNomiFileOriginale"></param>
        /// <param name="MsgError"></param>
        /// <param name="bret"></param>
        /// <param name="principale"></param>
        /// <returns></returns>
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, List<string> ElencoNomiFileOriginale, ref string MsgError, ref bool bret, bool principale)
        {
            // Category 0 means every category is processed.
            return Cancellazione(busSalvataggioSDK, ElencoNomiFileOriginale, ref MsgError, ref bret, principale,0);
        }

        /// <summary>
        /// cancellazione documenti selezionati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="ElencoNomiFileOriginale"></param>
        /// <param name="MsgError"></param>
        /// <param name="bret"></param>
        /// <param name="principale"></param>
        /// <returns></returns>
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, List<string> ElencoNomiFileOriginale, ref string MsgError, ref bool bret, bool principale, int idCategoria)
        {
            // The signed copy is not deleted unless bDelFirmato is true.
            return Cancellazione(busSalvataggioSDK, ElencoNomiFileOriginale, ref MsgError, ref bret, principale, idCategoria, false);
        }
        /// <summary>
        /// cancellazione documenti selezionati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="ElencoNomiFileOriginale"></param>
        /// <param name="MsgError"></param>
        /// <param name="bret"></param>
        /// <param name="principale"></param>
        /// <param name="bDelFirmato">Parametro per cancellare anche il firmato</param>
        /// <returns></returns>
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, List<string> ElencoNomiFileOriginale, ref string MsgError, ref bool bret, bool principale, int idCategoria, bool bDelFirmato)
        {

            // A null owner is passed because this static method has no instance to give.
            ClsDocumento doc1 = new ClsDocumento(null);

            ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
            doc1.BusSalvataggio = busSalvataggio;

            // The validation result is stored in bret, so the caller sees a mapping failure
            // through the ref parameter as well as through the return value.
            bret = doc1.ControllaMappatura(doc1.BusSalvataggio, false, out MsgError);

            if (bret)
            {
                // Serie and Registro from the validated object are copied into busSalvataggio
                // before it is reattached and searched.
                busSalvataggio.Serie = doc1.BusSalvataggio.Serie;
                busSalvataggio.Registro = doc1.BusSalvataggio.Registro;
                doc1.BusSalvataggio = busSalvataggio;
                // Il CodiceDitta è il parametro da controllare per verificare se è già stata fatta l'autenticazione..
                if ((ClsFramework.CodiceDitta == null && (busSalvataggioSDK.UtenteBUS != null && busSalvataggioSDK.AziendaBus != null && busSalvataggioSDK.DittaBUS != null)))
                {
                    // Runs only when no company is active in ClsFramework and the request carries
                    // all three credentials; a new ClsIntegrazioneSdk is created because this
                    // method is static and has no instance whose Login it could call.
                    string _MyUtente = busSalvataggioSDK.UtenteBUS;
                    string _MyDitta = busSalvataggioSDK.DittaBUS;
                    ClsIntegrazioneSdk integrazioneSdk = new ClsIntegrazioneSdk();
                    if (!integrazioneSdk.Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
                    {
                        // Replaces any earlier text in MsgError with the authentication message.
                        MsgError = "Autenticazione non effettuata.";
                        return false;
                    }
                }

                // principale chooses between the main-field search (true) and the non-main one
                // (false).
                Dictionary<int, List<int>> elencoDocumentiDel = doc1.BusSalvataggio.GetRicercaDocumenti(principale);
                // Collects, per category, the ids handled in the first pass below.
                Dictionary<int, List<int>> elencoDocumenti = new Dictionary<int, List<int>>();
                foreach (KeyValuePair<int, List<int>> item in elencoDocumentiDel)
                {
                    List<int> newList = new List<int>();
                    // Walks the list backwards so that removing an item at the end of an iteration
                    // does not shift the indexes still to be visited.
                    for (int i = item.Value.Count - 1; i >= 0; i--)
                    {
                        // A document is handled here when bPrincipaleUnico is false for its
                        // category and id, or when any file-name filter is given; otherwise it
                        // stays in the list for CancellaDocBus.
                        if (!Lanveren.BusinessObject.GestoreFramework.ClsInfoBus.bPrincipaleUnico(item.Key, item.Value[i]) || ElencoNomiFileOriginale != null)
                        {
                            newList.Add(item.Value[i]);
                            // Gets the main field entries of this document; each one is deleted
                            // separately.
                            List<int> id_campo_principale = doc1.BusSalvataggio.GetIdRicercaPrincipali(true, item.Key, item.Value[i]);
                            bool existAnyError = false;

                            string msgSingoloDel = string.Empty;

                            foreach (int idCampoPrincDel in id_campo_principale)
                            {
                                // The full document is loaded so that its body values and its own
                                // BusSalvataggio can be used for filtering and deleting.
                                ClsDocumento docT = ClsDocumento.GetDocumentoById(item.Key, item.Value[i], false);

                                bool bElimina = true;

                                ////CONTROLLO SE HO UN FILTRO PER I NOMI FIILE ORIGINALI
                                if (ElencoNomiFileOriginale != null)
                                {

                                    // Reads the document's original file name from the body value
                                    // named NomeFileOriginale.
                                    string NomeFileOriginale = docT.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore;
                                    // The comparison trims and lowercases both sides, so a filter
                                    // entry "Fattura.PDF " matches "fattura.pdf"; a name that is
                                    // not in the list keeps the document.
                                    if (ElencoNomiFileOriginale.Find(x => x.ToLower().Trim() == NomeFileOriginale.ToLower().Trim()) == null)
                                    {
                                        bElimina = false;
                                    }
                                }

                                // A non-zero idCategoria limits deletion to that category;
                                // documents of other categories are skipped.
                                if (idCategoria != 0)
                                {
                                    if (idCategoria != item.Key)
                                    {
                                        bElimina = false;
                                    }
                                }

                                // The delete goes through the loaded document's BusSalvataggio,
                                // not through doc1's.
                                if (bElimina)
                                {
                                    if (!docT.BusSalvataggio.delete(item.Value[i], item.Key, idCampoPrincDel, out msgSingoloDel))
                                    {
                                        existAnyError = true;
                                        MsgError += "/n" + msgSingoloDel;
                                    }
                                }
                            }
                            // Returns at the first document with a failed delete; earlier
                            // documents stay deleted.
                            if (existAnyError)
                            {
                                // ERRORE SU CANCELLAZIONE
                                return false;
                            }
                            // The id leaves elencoDocumentiDel even when a filter skipped its
                            // deletion, so CancellaDocBus does not process it.
                            item.Value.Remove(item.Value[i]);
                        }

                    }
                    // Categories in which no document was handled get no entry.
                    if (newList != null && newList.Count > 0)
                    {
                        elencoDocumenti.Add(item.Key, newList);
                    }
                }



                //// Cancellazione dei documenti principali eventualmente rimasti dopo le cancellazioni precendenti.
                bret = CancellaDocBus(elencoDocumentiDel, false,bDelFirmato);


                // The leftover register entries and the dossiers are processed only if
                // CancellaDocBus succeeded; otherwise its false result is returned.
                if (bret)
                { //cancellazione registro rimasto
                    // This is a fresh non-main search, run after the deletions above, so only
                    // entries that still exist are found.
                    Dictionary<int, List<int>> elencoDocumentiDelNonPrinc = doc1.BusSalvataggio.GetRicercaDocumenti(false);
                    foreach (KeyValuePair<int, List<int>> item in elencoDocumentiDelNonPrinc)
                    {
                        foreach (int itemValue in item.Value)
                        {
                            // Each remaining document is loaded once, and its own BusSalvataggio
                            // deletes its non-main field entries.
                            ClsDocumento docT = ClsDocumento.GetDocumentoById(item.Key, itemValue, false);
                            List<int> id_campo_principale = doc1.BusSalvataggio.GetIdRicercaNonPrincipali(true, item.Key, itemValue);
                            bool existAnyError = false;
                            string msgSingoloDel = string.Empty;
                            foreach (int idCampoPrincDel in id_campo_principale)
                            {
                                if (!docT.BusSalvataggio.delete(itemValue, item.Key, idCampoPrincDel, out msgSingoloDel))
                                {
                                    existAnyError = true;
                                    MsgError += "/n" + msgSingoloDel;
                                }
                            }
                            // Stops at the first document with a failed delete and skips the
                            // dossier step.
                            if (existAnyError)
                            {
                                // ERRORE SU CANCELLAZIONE
                                return false;
                            }
                        }
                    }
                    //Cancellazione dei fascicoli
                    {
                        // Filled by GetFascicoli with the ids of the dossiers to delete.
                        List<int> elFascicoli = new List<int>();
                        {
                            bool bFascicoloSoloInserimento = false;
                            // For the PRIMA_NOTA object, GetFascicoli is called with its flag set
                            // to true.
                            if (busSalvataggio.CodiceOggetto == "PRIMA_NOTA")
                            {
                                bFascicoloSoloInserimento = true;
                            }
                            // Dossiers are deleted only when GetFascicoli returns true; each one
                            // is loaded by primary key and deleted, and the result of the delete
                            // does not change bret.
                            if (doc1.BusSalvataggio.GetFascicoli(out elFascicoli, bFascicoloSoloInserimento))
                            {
                                foreach (int itemIDFasc in elFascicoli)
                                {
                                    TestaFascicolo testaFasc = TestaFascicolo.GetByPk(itemIDFasc);
                                    testaFasc.Delete();
                                }
                            }
                        }
                    }
                }
                // Here bret holds the result of CancellaDocBus.
                return bret;
            }
            // Validation failed; MsgError holds the ControllaMappatura message.
            return false;

        }
        
        /// <summary>
        /// cancellazione documenti secondari
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public static bool SDK_CancellazioneSecondari(ClsBusSalvataggio busSalvataggioSDK, ref string MsgError)
        {
            // Any exception is added to MsgError and turned into a false result.
            try
            {
                ClsDocumento _doc1 = new ClsDocumento(null);

                ClsInfoBus _busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                _doc1.BusSalvataggio = _busSalvataggio;
                // The same validation as in Cancellazione; if it fails, the false result is
                // returned at the end with its message.
                bool ret = _doc1.ControllaMappatura(_doc1.BusSalvataggio, false, out MsgError);
                if (ret)
                {
                    // Copies the validated Serie and Registro back before the search, as the other
                    // methods do.
                    _busSalvataggio.Serie = _doc1.BusSalvataggio.Serie;
                    _busSalvataggio.Registro = _doc1.BusSalvataggio.Registro;
                    _doc1.BusSalvataggio = _busSalvataggio;
                    // Il CodiceDitta è il parametro da controllare per verificare se è già stata fatta l'autenticazione..
                    if ((ClsFramework.CodiceDitta == null && (busSalvataggioSDK.UtenteBUS != null && busSalvataggioSDK.AziendaBus != null && busSalvataggioSDK.DittaBUS != null)))
                    {
                        // Logs in only when no company is active and all three credentials are
                        // present; a new instance is needed because the method is static.
                        string _MyUtente = busSalvataggioSDK.UtenteBUS;
                        string _MyDitta = busSalvataggioSDK.DittaBUS;
                        ClsIntegrazioneSdk integrazioneSdk = new ClsIntegrazioneSdk();
                        if (!integrazioneSdk.Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
                        {
                            MsgError = "Autenticazione non effettuata.";
                            return false;
                        }
                    }

                    // Finds documents through the main fields; only their non-main field entries
                    // are deleted, and the documents themselves are kept.
                    Dictionary<int, List<int>> elencoDocumentiDel = _doc1.BusSalvataggio.GetRicercaDocumenti(true);

                    Dictionary<int, List<int>> elencoDocumenti = new Dictionary<int, List<int>>();


                    foreach (KeyValuePair<int, List<int>> item in elencoDocumentiDel)
                    {
                        foreach (int itemValue in item.Value)
                        {
                            // For each main document, gets the ids of its non-main field entries,
                            // which are then deleted one by one.
                            List<int> id_campo_principale = _doc1.BusSalvataggio.GetIdRicercaNonPrincipali(true, item.Key, itemValue);
                            bool existAnyError = false;
                            string msgSingoloDel = string.Empty;
                            foreach (int idCampoPrincDel in id_campo_principale)
                            {
                                if (!_doc1.BusSalvataggio.delete(itemValue, item.Key, idCampoPrincDel, out msgSingoloDel))
                                {
                                    existAnyError = true;
                                    // Failure texts are added to the existing MsgError, keeping
                                    // earlier messages.
                                    MsgError = MsgError + "/n" + msgSingoloDel;
                                }
                            }
                            // Stops at the first document whose secondary deletes failed.
                            if (existAnyError)
                            {
                                // ERRORE SU CANCELLAZIONE
                                return false;
                            }
                        }
                    }
                }

                // true when validation passed and every delete succeeded, including when the
                // search found nothing.
                return ret;
            }
            catch (Exception ex)
            {
                // The full exception text, with stack trace, is appended.
                MsgError = MsgError + "/n" + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Interroga se il documento è visualizzabile, secondo i vincoli del nome file e gli utenti..
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        private bool SDKDocumentoArchiviabile(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // The result is only the login and validation outcome; no search or deletion is done.
            bool ret = true;
            MsgError = string.Empty;
            string _MyUtente = busSalvataggioSDK.UtenteBUS;
            string _MyDitta = busSalvataggioSDK.DittaBUS;

            ClsDocumento _Doc1 = new ClsDocumento(this);

            if (Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
            {
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                _Doc1.BusSalvataggio = busSalvataggio;

                // Validates with the flag set to true; Serie and Registro are not copied back here
                // because nothing runs after the check.
                ret = _Doc1.ControllaMappatura(_Doc1.BusSalvataggio, true, out MsgError);
            }
            else { ret = false; }

            return ret;

        }

        /// <summary>
        /// cancellazione su uno specifico documento..
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="codiceCategoriaDel"></param>
        /// <param name="idCampoDel"></param>
        /// <param name="DittaBFDel"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDK_Cancella_documenti_principali(ClsBusSalvataggio busSalvataggioSDK, int codiceCategoriaDel, int idCampoDel, string DittaBFDel, out string MsgError)
        {
            // ret stays true only until one of the checks below fails.
            bool ret = true;
            MsgError = string.Empty;

            try
            {
                string _MyUtente = busSalvataggioSDK.UtenteBUS;
                string _MyDitta = busSalvataggioSDK.DittaBUS;

                // A failed login returns false with an empty message.
                if (Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
                {
                    ClsDocumento _Doc1 = new ClsDocumento(this);

                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    _Doc1.BusSalvataggio = busSalvataggio;

                    // Returns false at once if the mapping does not validate, keeping the
                    // validation message.
                    ret = _Doc1.ControllaMappatura(_Doc1.BusSalvataggio, false, out MsgError);

                    if (ret)
                    {
                        busSalvataggio.Serie = _Doc1.BusSalvataggio.Serie;
                        busSalvataggio.Registro = _Doc1.BusSalvataggio.Registro;
                        _Doc1.BusSalvataggio = busSalvataggio;

                        // The requested document is deleted only if the main-field search for this
                        // request returned it.
                        Dictionary<int, List<int>> elencoDocumentiDel = _Doc1.BusSalvataggio.GetRicercaDocumenti(true);

                        // A null result is treated as empty, which leads to the NoSetFlagCancBus
                        // error below.
                        if (elencoDocumentiDel == null)
                        {
                            elencoDocumentiDel = new Dictionary<int, List<int>>();
                        }

                        if (elencoDocumentiDel.Count > 0)
                        {
                            if (elencoDocumentiDel.Keys.Contains(codiceCategoriaDel))
                            {
                                // idCampoDel is looked up as a document id in the list of that
                                // category, and the same value is used to load the document.
                                if (elencoDocumentiDel[codiceCategoriaDel].Contains(idCampoDel))
                                {
                                    Lanveren.BusinessObject.GestoreFramework.ClsDocumento _doc = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(codiceCategoriaDel, idCampoDel, false);
                                    _doc.IsDocCancellabile();
                                    // If the delete fails, the NoDelRigaUpdFascAllegatiBus
                                    // description is appended and false is returned.
                                    if (!_doc.CancellaDocumento())
                                    {
                                        MsgError += clsErrori.GetErrorDescription(enumErrore.NoDelRigaUpdFascAllegatiBus);
                                        return false;
                                    }
                                }
                                else
                                {
                                    // The category was found but not the document: the error text
                                    // replaces MsgError.
                                    ret = false;
                                    MsgError = clsErrori.GetErrorDescription(enumErrore.NoSetFlagCancBus);
                                }
                            }
                            else
                            {
                                // The requested category is not among the results: the error text
                                // is appended.
                                ret = false;
                                MsgError += clsErrori.GetErrorDescription(enumErrore.NoDelRigaUpdFascAllegatiBus);
                            }

                            // Lets the Windows Forms message loop handle pending messages before
                            // returning.
                            Application.DoEvents();

                            return ret;
                        }
                        else
                        {
                            // The search found nothing, so there is nothing to delete.
                            ret = false;
                            MsgError = clsErrori.GetErrorDescription(enumErrore.NoSetFlagCancBus);
                        }
                    }
                    else { return false; }

                }
                else
                {
                    ret = false;
                }

            }
            catch (Exception ex)
            {
                // Only the exception message is kept, replacing any earlier text.
                MsgError = ex.Message;
                return false;
            }

            return ret;

        }

        /// <summary>
        /// SDK per la ricerca documenti, rispettivamente dove si fanno le modifiche o dove si prendono i dati al documento.
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // ret becomes false on an empty result or a failed login; other failures return
            // directly.
            bool ret = true;
            MsgError = string.Empty;

            try
            {
                string _MyUtente = busSalvataggioSDK.UtenteBUS;
                string _MyDitta = busSalvataggioSDK.DittaBUS;

                // A failed login returns false with no message.
                if (Login(_MyUtente, busSalvataggioSDK.AziendaBus, _MyDitta))
                {
                    ClsDocumento _Doc1 = new ClsDocumento(this);

                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    _Doc1.BusSalvataggio = busSalvataggio;

                    // If validation fails, false is returned and the validation message is kept.
                    ret = _Doc1.ControllaMappatura(_Doc1.BusSalvataggio, false, out MsgError);

                    if (ret)
                    {
                        busSalvataggio.Serie = _Doc1.BusSalvataggio.Serie;
                        busSalvataggio.Registro = _Doc1.BusSalvataggio.Registro;
                        _Doc1.BusSalvataggio = busSalvataggio;

                        //Ricerca di tutti i documenti collegati a qualsiasi campo principale (sia visibile che non)
                        Dictionary<int, List<int>> elencoRicerca = _Doc1.BusSalvataggio.GetRicercaDocumenti(false);

                        // A null search result becomes an empty dictionary so that the
                        // forced-search results can still be merged in.
                        if (elencoRicerca == null)
                        {
                            elencoRicerca = new Dictionary<int, List<int>>();
                        }
                        //ciclo sui valori seganlati come Forza Ricerca
                        foreach (ClsInfoSalvataggio info in busSalvataggio.ListaInfoSalvataggio)
                        {
                            // For each ForzaRicerca entry, bPrincipale is cleared on every entry
                            // and set only on this one, so the main-field search below uses just
                            // this value. The flags are not restored, so after the loop the last
                            // forced entry stays the only main one.
                            if (info.ForzaRicerca)
                            {
                                //Imposto tutti su flase
                                foreach (ClsInfoSalvataggio info2 in busSalvataggio.ListaInfoSalvataggio)
                                {
                                    info2.bPrincipale = false;
                                }
                                //Imposto uguale a true su quello ForzaRicerca
                                info.bPrincipale = true;
                                // Reattaches the same object with its changed flags before the
                                // search.
                                _Doc1.BusSalvataggio = busSalvataggio;
                                //Faccio partire una ricerca mirata sui soli Forza Ricerca
                                Dictionary<int, List<int>> elencodoc = _Doc1.BusSalvataggio.GetRicercaDocumenti(true);

                                // A null result adds nothing.
                                if (elencodoc != null)
                                {
                                    //Aggiungo i documenti nella collezione already Existing
                                    foreach (KeyValuePair<int, List<int>> doc in elencodoc)
                                    {
                                        // Merges without duplicates. Example: existing {3:[1,2]}
                                        // plus forced {3:[2,4], 8:[9]} gives {3:[1,2,4], 8:[9]}.
                                        bool existingKey = false;
                                        foreach (KeyValuePair<int, List<int>> existing in elencoRicerca)
                                        {
                                            if (existing.Key == doc.Key)
                                            {
                                                existingKey = true;

                                                for (int i = 0; i < doc.Value.Count; i++)
                                                {
                                                    // Only the inner list is changed while the
                                                    // dictionary is being walked, which the enumerator
                                                    // allows.
                                                    if (!existing.Value.Contains(doc.Value[i]))
                                                    {
                                                        existing.Value.Add(doc.Value[i]);
                                                    }
                                                }
                                            }
                                        }
                                        if(!existingKey)
                                        {
                                            // New categories are added only after the walk over
                                            // elencoRicerca is finished, because adding during
                                            // enumeration would throw; the forced search's list
                                            // object is stored as it is.
                                            elencoRicerca.Add(doc.Key, doc.Value);
                                        }
                                    }
                                }
                            }
                        }
                        // The category filter is applied only when there are results and
                        // DLL_Business is not the empty string.
                        if(elencoRicerca.Count>0 && busSalvataggioSDK.DLL_Business != "")
                        {
                            RimuoviCategorieFiltroPersonalizzazione(busSalvataggioSDK,elencoRicerca);
                        }
                        // Filtering can empty the results, which leads to the error branch.
                        if (elencoRicerca.Count > 0)
                        {
                            //// se esiste il form di visualizzatore per il business di altro tipo lo chiudo
                            //// per evitare la concorrenza tra visualizzatore standard e visualizzatore non standard del business
                            if (sTipoVisualizzatoreIntBusiness != "R" && frmVisualizzatoreIntBusiness != null)
                            {
                                frmVisualizzatoreIntBusiness.Close();
                                frmVisualizzatoreIntBusiness = null;
                            }

                            // A new viewer is created only when none is open; otherwise the open
                            // one is reused.
                            if (frmVisualizzatoreIntBusiness == null)
                            {
                                //Start visualizzatore risultati
                                sTipoVisualizzatoreIntBusiness = "R";
                                frmVisualizzatoreIntBusiness = new frm_Visualizzatore(elencoRicerca, true);
                                // Passes SDK_EliminaModuliLicenzaImpegnatiVisualizzatore to the
                                // form as its CC_Elimina handler.
                                frmVisualizzatoreIntBusiness.CC_Elimina = SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                                frmVisualizzatoreIntBusiness.CC_PK_NomeForm = ClsSecurity.cc_PK_NomeForm;
                                frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                                frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                                // The viewer receives the identity of the calling business object:
                                // code, type, series, register, company and user.
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO = busSalvataggioSDK.CodiceOggetto;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO = busSalvataggioSDK.TipoOggetto;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_SERIE = busSalvataggioSDK.Serie;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_REGISTRO = busSalvataggioSDK.Registro;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = busSalvataggioSDK.DittaBUS;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = busSalvataggioSDK.UtenteBUS;
                                // frmVisualizzatoreIntBusiness_currentFormClose is attached to the
                                // form's currentFormClose event.
                                frmVisualizzatoreIntBusiness.currentFormClose += frmVisualizzatoreIntBusiness_currentFormClose;

                                // Show is modeless, so the method returns while the viewer stays
                                // open.
                                frmVisualizzatoreIntBusiness.Show();
                            }
                            else
                            {
                                // An open search viewer gets the new results instead of being
                                // recreated.
                                frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreRicerca(elencoRicerca, true, true);
                            }
                            frmVisualizzatoreIntBusiness.Focus();
                            frmVisualizzatoreIntBusiness.Refresh();

                            // Pumps the message loop so the viewer is drawn before the method
                            // returns.
                            Application.DoEvents();

                            // true means the viewer was shown or updated.
                            return true;
                        }
                        else
                        {
                            // No documents remain to show; the NoSetFlagCancBus description is
                            // used as the message.
                            ret = false;
                            MsgError = clsErrori.GetErrorDescription(enumErrore.NoSetFlagCancBus);
                        }

                    }
                    else
                    {
                        // Validation failed; MsgError already holds its message.
                        return false;
                    }
                }
                else
                {
                    ret = false;
                }
            }
            catch (Exception ex)
            {
                // Only the exception message is returned, replacing any earlier text.
                MsgError = ex.Message;
                return false;
            }

            return ret;
        }

        /// <summary>
        /// Keeps only the categories that the personalization parameter allows for the calling DLL.
        /// Example: the value "dllA:3;5 # dllB:7" becomes "DLLA:3;5#DLLB:7#", which splits into
        /// ["DLLA:3;5","DLLB:7",""]; with DLL_Business "dllb" the allowed list is [7], so results
        /// {3:[...],7:[...]} keep only category 7.
        /// </summary>
        private static void RimuoviCategorieFiltroPersonalizzazione(ClsBusSalvataggio busSalvataggioSDK, Dictionary<int, List<int>> listaDocumentiSDK)
        {
            // Any exception is swallowed, leaving the dictionary as far as filtering had got,
            // possibly unchanged.
            try
            {
                string Parametro;
                // Filtering happens only when the parameter has a value for the current company
                // and login.
                if(ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ElencoCategorieFiltrateVisualizzatore, ClsFramework.CodiceDitta, ClsFramework.Login,out Parametro))
                {
                    // Spaces are removed and case is ignored; the appended '#' ends the last
                    // segment, and the empty element it produces is skipped by the Length-1 bound.
                    Parametro = Parametro.Trim().ToUpper().Replace(" ", "") + "#";
                    string[] elencoMATCHSEARCH = Parametro.Split('#');
                    int idDllBusiness = -1;
                    for (int i = 0; i < elencoMATCHSEARCH.Length-1; i++)
                    {
                        // Matching is by containment, so the first segment that contains the DLL
                        // name is used.
                        if(elencoMATCHSEARCH[i].Contains(busSalvataggioSDK.DLL_Business.ToUpper().Trim()))
                        {
                            idDllBusiness = i;
                            break;
                        }
                    }
                    // A ':' must follow at least one character; a segment without it causes no
                    // filtering.
                    if(idDllBusiness > -1 && elencoMATCHSEARCH[idDllBusiness].IndexOf(":") > 0)
                    {
                        // The appended ';' closes the last category number.
                        string elencoCategorieParametri =
                            elencoMATCHSEARCH[idDllBusiness] + ";";
                        // Takes the part after the first ':' and splits it into category entries.
                        string[] elencoCategorieFiltri = elencoCategorieParametri.Substring(elencoCategorieParametri.IndexOf(":") + 1).Split(';');
                        List<int> elencoCategorieVisFilt = new List<int>();
                        int numeroCategoria = 0;
                        foreach (string itemVisFilt in elencoCategorieFiltri)
                        {
                            if (itemVisFilt.Trim() != "")
                            {
                                numeroCategoria = 0;
                                // Entries that are not numbers, or are zero or negative, are
                                // ignored.
                                if (int.TryParse(itemVisFilt, out numeroCategoria) && numeroCategoria > 0)
                                {
                                    elencoCategorieVisFilt.Add(numeroCategoria);
                                }
                            }
                        }

                        // If no valid category remains, nothing is removed.
                        if (elencoCategorieVisFilt.Count > 0)
                        {
                            // Keys are collected first and removed afterwards, because removing
                            // from a Dictionary while enumerating it would throw.
                            List<int> elencoCategoriePerDelete = new List<int>();  
                            foreach (KeyValuePair<int, List<int>> itemDocumento in listaDocumentiSDK)
                            {
                                {
                                    if (!elencoCategorieVisFilt.Contains(itemDocumento.Key))
                                    {
                                        elencoCategoriePerDelete.Add(itemDocumento.Key);
                                    }
                                }
                            }
                            if (elencoCategoriePerDelete.Count > 0)
                            {
                                foreach (int itemDocDaRimuovere in elencoCategoriePerDelete)
                                {
                                    // Removes each category that is not allowed; the caller sees
                                    // the change because the same dictionary is passed in.
                                    listaDocumentiSDK.Remove(itemDocDaRimuovere);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {

            }
        }
    }
}
