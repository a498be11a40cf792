/*
 * Exposes static entry points through which an outside caller drives the document archive:
 * checking users, companies and permissions, writing connection settings, listing, closing,
 * reopening, deleting and signing batches, turning descriptions into codes, and searching,
 * archiving or deleting documents described by XML files. Most entry points first call
 * ChekDittaLogin, so the framework's company code and login must already be set before they do
 * anything. Results come back as booleans and ref arguments, and messages go through
 * ClsException.GestException. The two batch-signing methods share process-wide state: they point
 * ClsGestoreFiles.LogFilePath at the caller's log and switch ClsException.TipoMessaggio to FILE
 * while they run. On their normal path they then copy the collected messages into that log and
 * restore the previous message type.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using TelerikWinFormGriglie;
using PelvoVia;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Lanveren.BusinessObject.GestoreFiles;
using System.Windows.Forms;
using ClsXml = PelvoVia.ClsXml;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    /// <summary>
    /// Holds no state of its own apart from a name constant. Every member is static and works on
    /// static state owned by the framework classes, such as the current company, the current login,
    /// the log path and the message mode.
    /// </summary>
    public static class IntegrazioneXML
    {

        const string NomeClasse = "IntegrazioneXML";

        /// <summary>
        /// Verifica che sia stato scelto l'utente e l'anagrafe ditte
        /// </summary>
        /// <returns></returns>
        public static bool ChekDittaLogin()
        {
            // Both values must be non-empty, so an empty company code or an empty login is each
            // enough to refuse. Most callers return at once on false. The two signing methods
            // instead clear their result flag and still go on to flush their log.
            if(string.IsNullOrEmpty(ClsFramework.CodiceDitta) || string.IsNullOrEmpty(ClsFramework.Login))
            {
                ClsException.GestException("Attenzione effetture prima il login e impostare la ditta.", enumErrorType.MSGBOX, "ChekDittaLogin");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Apre il modulo businessfile in stand Alone
        /// </summary>
        /// <returns></returns>
        public static bool SDKXML_AperturaStandalone(ref string strMsgErrore)
        {
            try
            {
                // Starts the executable by bare file name, so where it is found depends on the
                // rules Process.Start uses to resolve a name. The call returns once the process is
                // launched and does not wait for it to finish.
                System.Diagnostics.Process.Start("businessfile.exe");
                return true;
            }
            catch(Exception exc)
            {
                // A launch failure, such as a missing executable, becomes a false return with the
                // exception text in the ref argument. On success the argument is left as the
                // caller passed it.
                strMsgErrore = exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Controlla se un utente esiste
        /// </summary>
        /// <param name="loginUtente"></param>
        /// <param name="bVisMsgUtenteNonEsistente"></param>
        /// <returns></returns>
        public static bool SDKXML_EsistenzaUtente(string loginUtente, bool bVisMsgUtenteNonEsistente)
        {
            try
            {
                // A null result means no user has that login. Any exception from the lookup also
                // gives false, so false does not tell a missing user apart from a failed query.
                // The message is shown only in the null case, and only when the caller asks for
                // it.
                ClsBusUtenti clsUtente = ClsBusUtenti.GetByUtenteBed(loginUtente);
                if (clsUtente == null)
                {
                    if (bVisMsgUtenteNonEsistente)
                    {
                        ClsException.GestException("L'utente " + loginUtente + "non esiste.", enumErrorType.MSGBOXINFO, "SDKXML_EsistenzaUtente");
                    }
                    return false;
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Controlla se la ditta esiste
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <param name="bVisMsgDittaNonEsistente"></param>
        /// <returns></returns>
        public static bool SDKXML_EsistenzaCodiceDitta(string codiceDitta, bool bVisMsgDittaNonEsistente)
        {
            try
            {
                // GetByPK is an instance method, hence the throwaway ClsDitte object. A null
                // result means the code is unknown. As with the user check, an exception also ends
                // in a silent false.
                var clsAnagrafeDitte = new ClsDitte();
                ClsDitte clsD = clsAnagrafeDitte.GetByPK(codiceDitta);
                if (clsD == null)
                {
                    if (bVisMsgDittaNonEsistente)
                    {
                        ClsException.GestException("Il codice ditta  " + codiceDitta + " non esiste.", enumErrorType.MSGBOXINFO, "SDKXML_EsistenzaCodiceDitta");
                    }
                    return false;
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Restituisce i permessi sulla ditta  per un utente
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static enumPermessi SDKXML_GetPermessoUtenteVersoDitta(string utente, string codiceDitta)
        {
            // Starts at NESSUN_PERMESSO so that any value not handled below, and any exception
            // from the security lookup, reaches the caller as no permission.
            enumPermessi retPermesso = enumPermessi.NESSUN_PERMESSO;
            try
            {
                // Translates the framework value case by case: SCRITTURA_LETTURAProprieta becomes
                // LETTURA_DOC, while LETTURA, LETTURA_COPIA_FILE and SCRITTURA_LETTURA keep their
                // names. The four ifs are independent, but only one can match because the input
                // holds a single value.
                ClsStrutture.enumPermessi permesso = ClsSecurity.GetPermessoUtenteVersoDitta(utente, codiceDitta);
                if (permesso == ClsStrutture.enumPermessi.LETTURA)
                {
                    retPermesso = enumPermessi.LETTURA;
                }
                if (permesso == ClsStrutture.enumPermessi.LETTURA_COPIA_FILE)
                {
                    retPermesso = enumPermessi.LETTURA_COPIA_FILE;
                }
                if (permesso == ClsStrutture.enumPermessi.SCRITTURA_LETTURAProprieta)
                {
                    retPermesso = enumPermessi.LETTURA_DOC;
                }
                if (permesso == ClsStrutture.enumPermessi.SCRITTURA_LETTURA)
                {
                    retPermesso = enumPermessi.SCRITTURA_LETTURA;
                }
                return retPermesso;
            }
            catch (Exception)
            {
                return retPermesso;
            }
        }

        /// <summary>
        /// Effettua la connessione al Businessfile fornendo utente-password-codice ditta
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="password"></param>
        /// <param name="codDitta"></param>
        /// <returns></returns>
        public static bool SDKXML_Connessione(string utente, string password, string codDitta)
        {
            // The connected flag and the error text filled by LoginBusinessFile are local and
            // dropped afterwards, so the caller receives only its boolean result and no reason on
            // failure. There is no try/catch here, so exceptions from the login reach the caller.
            bool bConnesso = false;
            string strMsgErrore = "";
            var clsIntegrazioneSdk = new ClsIntegrazioneSdk();
            return clsIntegrazioneSdk.LoginBusinessFile(codDitta, utente, password, true, ref bConnesso, ref strMsgErrore);
        }

        /// <summary>
        /// Scrive i dati dei parametri di connessione nel file di configurazione
        /// </summary>
        /// <param name="strServer"></param>
        /// <param name="strDb"></param>
        /// <param name="strLogin"></param>
        /// <param name="strPassword"></param>
        /// <returns></returns>
        public static bool SDKXML_ScriviFileConnessione(string strServer, string strDb, string strLogin, string strPassword)
        {
            try
            {
                // Builds an unsaved connection description with the database type fixed to
                // "SQLSERVER" so that it can be tested before anything is persisted.
                var objCls = new ClsBusConnessioni();
                objCls.DataBase = strDb;
                objCls.Server = strServer;
                objCls.Login = strLogin;
                objCls.Password = strPassword;
                objCls.TipoDatabase = "SQLSERVER";
                bool Connesso = false;

                // Only the return value of TestConnessione decides; the out flag is ignored. A
                // failed test returns false before SetParametriConnectionString runs, so stored
                // settings change only for a connection that passed the test.
                if (!objCls.TestConnessione(out Connesso))
                {
                    return false;
                }
                // Persists the same four values, passing the "SQLSERVER" type string in both the
                // first and the last position. A false result from it, or any exception in this
                // method, becomes a false return.
                if (!ClsFramework.SetParametriConnectionString("SQLSERVER", strServer, strDb, strLogin, strPassword, "SQLSERVER"))
                {
                    return false;
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Ottiene la lista dei lotti chiusi
        /// </summary>
        /// <param name="listaLottiChiusi"></param>
        /// <returns></returns>
        public static bool SDKXML_GetListaLottiChiusi(ref List<structListaLotti> listaLottiChiusi)
        {
            try
            {
                // If the session check fails, the caller's list is returned untouched, because the
                // new list is only created after it.
                if (!ChekDittaLogin())
                {
                    return false;
                }
                string strMsgErrore = "";
                // The caller's list is replaced before the query runs. Once the session check has
                // passed, a failed query therefore leaves the caller holding an empty list rather
                // than its old contents.
                listaLottiChiusi = new List<structListaLotti>();
                ClsASLottiTestata_Collection listaLotti = null;
                // GetAllLottiChiusi fills listaLotti through its ref argument and reports failure
                // text through strMsgErrore. That text is shown below when it returns false.
                if (ClsASLottiTestata.GetAllLottiChiusi(ref listaLotti, ref strMsgErrore))
                {
                    foreach (ClsASLottiTestata clsLotto in listaLotti)
                    {
                        structListaLotti lotto = new structListaLotti();
                        // Codice is read through .Value, so a batch without a code throws and goes
                        // to the catch. For example, if the third batch has no code, the caller
                        // keeps the first two entries and the method returns false.
                        lotto.codLotto = clsLotto.Codice.Value;
                        lotto.descrLotto = clsLotto.CodDescrittivo;
                        listaLottiChiusi.Add(lotto);
                    }
                    return true;
                }
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + strMsgErrore, enumErrorType.MSGBOX, "SDKXML_GetListaLottiChiusi");
                return false;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetListaLottiChiusi");
                return false;
            }
        }

        /// <summary>
        /// Riapre o chiude un lotto
        /// </summary>
        /// <param name="codLotto"></param>
        /// <returns></returns>
        public static bool SDKXML_ChiusuraLotto(int codLotto, bool bRiapriLotto, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // Looks the batch up by primary key. A missing batch only sets the ref message to
                // "Lotto non trovato" and returns false, with no message box.
                var clslotto = ClsASLottiTestata.GetByPk(codLotto);
                if (clslotto != null)
                {
                    // Reopens first only when the batch is closed (Stato "C") and the caller asked
                    // for it. The outcome of the reopen is only written to the custom log and
                    // never stops the steps that follow.
                    if (clslotto.Stato == "C" && bRiapriLotto)
                    {
                        if (!clslotto.ApriLotto(out strMsgErrore))
                        {
                            strMsgErrore = "Non è stasto possibile riaprire il  il lotto chiuso. " + strMsgErrore + Environment.NewLine;
                            ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                        }
                        else
                        {
                            strMsgErrore = "Lotto riaperto. " + Environment.NewLine;
                            ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                        }
                    }
                    // Cleared before acting on the batch, as the delete and reopen methods also do
                    // before their own batch calls.
                    clslotto.senderPerGestore = null;
                    List<Lanveren.BusinessObject.Utilities.Utility.Documento> SelDocList = new List<Documento>();
                    string MessaggioAllegati = "";
                    // The close runs whether or not a reopen was requested, so with bRiapriLotto
                    // true a closed batch is reopened and then closed again. The document list and
                    // the attachments message that ChiudiLotto returns are not used afterwards.
                    if (!clslotto.ChiudiLotto(out SelDocList, ref MessaggioAllegati, out strMsgErrore))
                    {
                        // A failed close is only logged; the method still returns true. Because
                        // strMsgErrore is an out argument of ChiudiLotto, the caller sees the
                        // close call's text and not the earlier reopen message.
                        ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                    }
                    return true;
                }
                else
                {
                    strMsgErrore = "Lotto non trovato";
                    return false;
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_ChiusuraLotto");
                return false;
            }
        }

        /// <summary>
        /// Ottiene la lista dei lotti firmati
        /// </summary>
        /// <param name="listaLottiChiusi"></param>
        /// <returns></returns>
        public static bool SDKXML_GetListaLottiFirmati(ref List<structListaLotti> listaLottiChiusi)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                string strMsgErrore = "";
                // Works like the closed-batch list but calls GetAllLottiFirmati, so the parameter,
                // named as it stands, receives signed batches. It has the same
                // replace-before-query rule and the same .Value exception path.
                listaLottiChiusi = new List<structListaLotti>();
                ClsASLottiTestata_Collection listaLotti = null;
                if (ClsASLottiTestata.GetAllLottiFirmati(ref listaLotti, ref strMsgErrore))
                {
                    foreach (ClsASLottiTestata clsLotto in listaLotti)
                    {
                        structListaLotti lotto = new structListaLotti();
                        lotto.codLotto = clsLotto.Codice.Value;
                        lotto.descrLotto = clsLotto.CodDescrittivo;
                        listaLottiChiusi.Add(lotto);
                    }
                    return true;
                }
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + strMsgErrore, enumErrorType.MSGBOX, "SDKXML_GetListaLottiFirmati");
                return false;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetListaLottiFirmati");
                return false;
            }
        }

        /// <summary>
        /// Restituisce il codice anagrafe ditta zalvenix in base alla descrizione fornita
        /// </summary>
        /// <param name="descrizioneAnagrafeDittaImprInf"></param>
        /// <returns></returns>
        public static bool SDKXML_GetCodiceAnagrafeDittaImprInf_ByDescrizione(string descrizioneAnagrafeDittaImprInf, ref bool bEsistente, ref string codiceAnagrafeDittaImprInf)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                ClsASZalveNixAnagrafiDitte clsAnagrafeDitte = null;
                // bEsistente is reset only after the session check, so a failed check leaves the
                // caller's flag and code untouched.
                bEsistente = false;
                // bRet is the lookup's own success flag and is independent of whether anything
                // matched. True with bEsistente false means the query ran but found no company
                // registry entry with that description. In that case the ref code keeps its
                // previous value.
                bool bRet = ClsASZalveNixAnagrafiDitte.GetByDescrizione(descrizioneAnagrafeDittaImprInf, ref clsAnagrafeDitte);
                if (clsAnagrafeDitte != null)
                {
                    bEsistente = true;
                    codiceAnagrafeDittaImprInf = clsAnagrafeDitte.Codice;
                }
                return bRet;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetCodiceAnagrafeDittaImprInf_ByDescrizione");
                return false;
            }
        }

        /// <summary>
        /// Restituisce il codice classe di raggruppamento in base alla descrizione fornita
        /// </summary>
        /// <param name="descrizioneClasseraggruppamento"></param>
        /// <returns></returns>
        public static bool SDKXML_GetCodiceClasseRaggruppamento_ByDescrizione(string descrizioneClasseraggruppamento, ref bool bEsistente, ref string codiceClasseRaggruppamento)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                ClsClassiRaggruppamento clsClasseRaggruppamento = null;
                bEsistente = false;
                // Same pattern as the company registry lookup. The return value reports whether
                // the query succeeded, bEsistente reports whether a grouping class matched, and
                // the code is written only on a match.
                bool bRet = ClsClassiRaggruppamento.GetByDescrizione(descrizioneClasseraggruppamento, ref clsClasseRaggruppamento);
                if (clsClasseRaggruppamento != null)
                {
                    bEsistente = true;
                    codiceClasseRaggruppamento = clsClasseRaggruppamento.Codice;
                }
                return bRet;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetCodiceClasseRaggruppamento_ByDescrizione");
                return false;
            }
        }
        /// <summary>
        /// Restituisce il codice tipo documento in base alla descrizione fornita
        /// </summary>
        /// <param name="descrizioneTipoDoc"></param>
        /// <returns></returns>
        public static bool SDKXML_GetCodiceTipoDocumento_ByDescrizione(string descrizioneTipoDoc, ref bool bEsistente, ref int codiceTipoDoc)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                TestaTipoDocumento clsTipoDoc = null;
                bEsistente = false;
                // Same pattern again. Here the code is an int read through Codice.Value, so a
                // match whose code is null throws and is reported by the catch as a failure.
                bool bRet = TestaTipoDocumento.GetByDescrizione(descrizioneTipoDoc, ref clsTipoDoc);
                if (clsTipoDoc != null)
                {
                    bEsistente = true;
                    codiceTipoDoc = clsTipoDoc.Codice.Value;
                }
                return bRet;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetCodiceTipoDocumento_ByDescrizione");
                return false;
            }
        }

        /// <summary>
        /// Cancella il lotto dato il codice
        /// </summary>
        /// <returns></returns>
        public static bool SDKXML_CancellazioneLotto(int codLotto)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // Returns false when the batch does not exist or ValidaCancellazione refuses
                // the delete.
                ClsASLottiTestata clsLotto = ClsASLottiTestata.GetByPk(codLotto);
                if (clsLotto != null)
                {
                    // Cleared before validation and delete, as in the other batch operations of
                    // this class.
                    clsLotto.senderPerGestore = null;
                    // Delete runs only after ValidaCancellazione approves. Its own outcome is not
                    // checked, so true only means the delete was called without throwing.
                    if (clsLotto.ValidaCancellazione())
                    {
                        clsLotto.Delete();
                        return true;
                    }
                }
                return false;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_CancellazioneLotto");
                return false;
            }
        }


        /// <summary>
        /// Apre  il lotto dato il codice se è chiuso
        /// </summary>
        /// <returns></returns>
        public static bool SDKXML_RiaperturaLotto(int codLotto, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // Unlike the close method, this does not look at Stato; ApriLotto is called on any
                // batch it finds.
                var clslotto = ClsASLottiTestata.GetByPk(codLotto);
                if (clslotto != null)
                {
                    clslotto.senderPerGestore = null;
                    // The boolean from ApriLotto is ignored, so true only means the batch exists.
                    // Whether the reopen worked has to be read from the message ApriLotto places
                    // in strMsgErrore.
                    clslotto.ApriLotto(out strMsgErrore);
                    return true;
                }
                else
                {
                    strMsgErrore = "Lotto non trovato";
                    return false;
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_RiaperturaLotto");
                return false;
            }
        }

        /// <summary>
        /// Apre la maschera dei lotti filtrata sui codici lotto indicati
        /// </summary>
        /// <returns></returns>
        public static void SDKXML_AperturaBusinessFileInMascheraLotti(string strFiltroCodLotti)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return;
                }
                ClsSecurity clsSicurezza = new ClsSecurity();
                // The BF01 module check happens only while the static
                // ClsSecurity.bChiaveLanveRenValida flag is true. When it is false, the form opens
                // without any module check.
                if (ClsSecurity.bChiaveLanveRenValida)
                {
                    if (!clsSicurezza.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.BF01, false))
                    {
                        // Reported directly with MessageBox.Show and not through ClsException, so
                        // this message appears even when the message mode is set to FILE.
                        MessageBox.Show("Modulo: " + clsSicurezza.GetNomeModuloFromId(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.BF01) + " non abilitato su questo computer.");
                        return;
                    }
                }
                // The filter string is handed to the form unchanged. Show is modeless, so the
                // method returns while the form is still open.
                frm_lotti frmlotti = new frm_lotti(strFiltroCodLotti);
                frmlotti.Show();
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_AperturaBusinessFileInMascheraLotti");
            }
        }

        /// <summary>
        /// Esegue la firma del  lotto
        /// </summary>
        /// <param name="listaLottiDaFirmare">Lista lotti selezionati (comprensivi di codLotto, descrLotto)</param>
        /// <param name="bApriLogAlTermine">Se true alla fine della routine viene aperto in automatico il file di log di esecuzione</param>
        /// <param name="strPathLog">Path di destinazione del file di log</param>
        /// <returns></returns>
        public static bool SDKXML_EseguiFirmaMultiplaLottoOld(List<structListaLotti> listaLottiDaFirmare, bool bApriLogAlTermine, string strPathLog)
        {
            try
            {
                bool bok = true;
                // Sets the process-wide log path first, so every CustomLog call below, including
                // those made inside the signing form, goes to the caller's file.
                ClsGestoreFiles.LogFilePath = strPathLog;
                // The header is written with the second argument true. If it cannot be written,
                // the path is reset to "" and the method returns false before the message mode is
                // changed, so nothing needs restoring.
                if (!ClsGestoreFiles.CustomLog("ARCHIVIAZIONE LOTTI" + Environment.NewLine, true))
                {
                    ClsException.GestException("Non è stasto possibile scrivere il file di log. File:  " + strPathLog, enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLottoOld");
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                // Saves the current message mode, switches it to FILE and clears the collected
                // list, so that only the messages raised during this run are copied into the log
                // at the end.
                enumMessaggeType TipoMessaggio = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = enumMessaggeType.FILE;
                ClsException.AzzeraListaMessaggiErrore();
                if (!ChekDittaLogin())
                {
                    bok = false;
                }
                var clsModuli = new ClsSecurity();
                if (!clsModuli.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.BF04, false))
                {
                    ClsException.GestException("Modulo BF04 Fira digitale non attivo.", enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLottoOld");
                    bok = false;
                }
                // Each check is guarded by bok. Once a check has failed, the later ones are
                // skipped, and Count is never read on a null list because the "bok &&" test
                // short-circuits.
                if (bok && listaLottiDaFirmare == null)
                {
                    ClsException.GestException("La lista dei lotti da firmare è vuota", enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLottoOld");
                    bok = false;
                }
                if (bok && listaLottiDaFirmare.Count == 0)
                {
                    ClsException.GestException("La lista dei lotti da firmare è vuota", enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLottoOld");
                    bok = false;
                }
                if (bok == true)
                {
                    // Copies each entry's code and description into the structure type the signing
                    // form expects.
                    List<structListaLottiGestore> listaLotti = new List<structListaLottiGestore>();
                    foreach(structListaLotti lotto in listaLottiDaFirmare)
                    {
                        structListaLottiGestore lottoGestore = new structListaLottiGestore();
                        lottoGestore.codLotto = lotto.codLotto;
                        lottoGestore.descrLotto = lotto.descrLotto;
                        listaLotti.Add(lottoGestore);
                    }
                    // In this older variant the form receives the whole batch list and does the
                    // work itself. Its outcome is not inspected, so the result reflects only the
                    // checks made before the dialog.
                    frm_DigitaSignLogin frmSignLogin = new frm_DigitaSignLogin(listaLotti, true);
                    frmSignLogin.ShowDialog();
                    frmSignLogin.Dispose();
                }

                // Every message collected during the run is appended to the log, one per line. The
                // list is then cleared and the saved message mode restored.
                List<ClsErrore> listaMessaggiErrore = ClsException.GetListaMessaggiErrore();
                if (listaMessaggiErrore != null)
                {
                    foreach (ClsErrore sErrore in listaMessaggiErrore)
                    {
                        ClsGestoreFiles.CustomLog(sErrore.Descrizione + Environment.NewLine);
                    }
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = TipoMessaggio;
                // The log viewer opens only when at least one message was collected and the caller
                // asked for it.
                if (listaMessaggiErrore != null && listaMessaggiErrore.Count > 0)
                {
                    if (bApriLogAlTermine)
                    {
                        frm_VisualizzaFile frmFile = new frm_VisualizzaFile(strPathLog);
                        frmFile.ShowDialog();
                        frmFile.Dispose();
                    }
                }
                return bok;
            }
            catch (Exception)
            {
                // An exception only resets the log path before returning false.
                ClsGestoreFiles.LogFilePath = "";
                return false;
            }
        }
        
        /// <summary>
        /// Esegue la firma del  lotto
        /// </summary>
        /// <param name="listaLottiDaFirmare">Lista lotti selezionati (comprensivi di codLotto, descrLotto)</param>
        /// <param name="bApriLogAlTermine">Se true alla fine della routine viene aperto in automatico il file di log di esecuzione</param>
        /// <param name="strPathLog">Path di destinazione del file di log</param>
        /// <returns></returns>
        public static bool SDKXML_EseguiFirmaMultiplaLotto(List<structListaLotti> listaLottiDaFirmare, bool bApriLogAlTermine, string strPathLog)
        {
            try
            {
                bool bok = true;
                // Same log setup as the older variant: the path is set process-wide, and a failed
                // header write resets it and returns false before the message mode is touched.
                ClsGestoreFiles.LogFilePath = strPathLog;
                if (!ClsGestoreFiles.CustomLog("ARCHIVIAZIONE LOTTI" + Environment.NewLine, true))
                {
                    ClsException.GestException("Non è stasto possibile scrivere il file di log. File:  " + strPathLog, enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLotto");
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                // Messages raised from here until the restore below are collected in
                // ClsException's list and later copied into the log.
                enumMessaggeType TipoMessaggio = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = enumMessaggeType.FILE;
                ClsException.AzzeraListaMessaggiErrore();
                if (!ChekDittaLogin())
                {
                    bok = false;
                }
                var clsModuli = new ClsSecurity();
                if (!clsModuli.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.BF04, false))
                {
                    ClsException.GestException("Modulo BF04 Firma Digitale non attivo",enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLotto");
                    bok = false;
                }
                // The same short-circuit guards as the older variant keep Count from being read on
                // a null list.
                if (bok && listaLottiDaFirmare == null)
                {
                    ClsException.GestException("La lista dei lotti da firmare è vuota", enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLotto");
                    bok = false;
                }
                if (bok && listaLottiDaFirmare.Count == 0)
                {
                    ClsException.GestException("La lista dei lotti da firmare è vuota", enumErrorType.MSGBOX, "SDKXML_EseguiFirmaMultiplaLotto");
                    bok = false;
                }
                if (bok == true)
                {
                    List<structListaLottiGestore> listaLotti = new List<structListaLottiGestore>();
                    foreach (structListaLotti lotto in listaLottiDaFirmare)
                    {
                        structListaLottiGestore lottoGestore = new structListaLottiGestore();
                        lottoGestore.codLotto = lotto.codLotto;
                        lottoGestore.descrLotto = lotto.descrLotto;
                        listaLotti.Add(lottoGestore);
                    }

                    int idCertificato = 0;
                    // The signing form is created without the batch list. It is used only to
                    // obtain the signing object, the certificate id, the enable flag and the
                    // timestamp choice, which are read after ShowDialog closes.
                    frm_DigitaSignLogin frmSignLogin = new frm_DigitaSignLogin(true,false);
                    ClsDigitalSign objDigitalSign = null;
                    try
                    {
                        frmSignLogin.ShowDialog();
                        objDigitalSign = frmSignLogin.objDigitalSign;
                        idCertificato = frmSignLogin.idCertificatoFirmaDigitalSign;
                        // If the dialog reports that digital signing is not active, bok turns
                        // false and the batch loop below never runs. The error is still recorded
                        // for the log.
                        if (!frmSignLogin.bChekFirmaDigitalSign)
                        {
                            ClsException.GestException(enumErrore.GEST_ERR_FIRMA_DIGITALE_NON_ATTIVA, enumErrorType.MSGBOX);
                            bok = false;
                        }
                        if (bok)
                        {
                            // bretLotto tracks the current batch and bok the whole run. A batch
                            // that fails clears both but does not stop the loop, so later batches
                            // are still processed.
                            foreach (structListaLottiGestore lotto in listaLotti)
                            {
                                bool bretLotto = true;
                                string sErroreLotto = "";

                                // Any exception while handling a batch jumps to the inner catch
                                // below. That catch logs it, sets bok to false and skips all
                                // remaining batches.
                                ClsASLottiTestata clsASLottiTestata = ClsASLottiTestata.GetByPk(lotto.codLotto);
                                ClsGestoreFiles.CustomLog("LOTTO COD: " + clsASLottiTestata.Codice.ToString() + " DESCRIZIONE: " + clsASLottiTestata.CodDescrittivo + Environment.NewLine);

                                if (!clsASLottiTestata.Codice.HasValue)
                                {
                                    ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(enumErrore.GEST_ERR_98_LOTTOINESISTENTE));
                                    bok = false;
                                    bretLotto = false;
                                }
                                if (bretLotto)
                                {
                                    // A batch whose PDA_Stato equals the name of
                                    // StatoPacchettoVersato.PacchettoArchiviato is skipped. Error
                                    // 2116 is logged with the batch description as its argument,
                                    // and the overall result turns false.
                                    if (clsASLottiTestata.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                                    {
                                        ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(enumErrore.TDOC_ERR_2116_GENERA_IL_PDA_STACCA_FIRMA_PRIMA_DI_MODIFICARE_I_DATI, new string[] { clsASLottiTestata.CodDescrittivo }));
                                        bok = false;
                                        bretLotto = false;
                                    }
                                }

                                if (bretLotto)
                                {
                                    // Chiudi_E_Firma_Lotto updates bok and bretLotto through ref.
                                    // Any text it leaves in sErroreLotto is written to the log,
                                    // even when the batch succeeded.
                                    Chiudi_E_Firma_Lotto(ref bok, idCertificato, objDigitalSign, lotto, ref bretLotto, ref sErroreLotto, clsASLottiTestata);
                                    if (sErroreLotto != String.Empty)
                                    {
                                        ClsGestoreFiles.CustomLog(sErroreLotto);
                                    }
                                }
                                if (bretLotto)
                                {
                                    string sErrCreaPda = string.Empty;

                                    // Only batches that came through signing and closing get a
                                    // package. The cast code, signing object, certificate id and
                                    // timestamp choice from the dialog are passed to Crea. A
                                    // failed Crea is logged but changes neither bok nor bretLotto.
                                    if (ClsPacchettoVersamento.Crea((int)clsASLottiTestata.Codice, objDigitalSign, idCertificato, frmSignLogin.bApplicaMarcheTemporali, ref sErrCreaPda))
                                    {
                                        ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(enumErrore.GEST_ERR_2894_PDA_CREATO));
                                    }
                                    else
                                    {
                                        ClsGestoreFiles.CustomLog(sErrCreaPda);
                                    }
                                    clsASLottiTestata = null;
                                }

                            }
                        }
                    }
                    catch (Exception exc)
                    {
                        // Logs the full exception text, including the stack trace from ToString,
                        // into the caller's log.
                        ClsGestoreFiles.CustomLog(exc.ToString());
                        bok = false;
                    }
                    finally
                    {
                        // Runs on every path once the dialog has been created, so the form is
                        // disposed even when signing or a batch throws.
                        objDigitalSign = null;
                        frmSignLogin.Dispose();
                    }
                }
                // As in the older variant, collected messages are appended to the log, the list is
                // cleared and the saved message mode is restored before the result is returned.
                List<ClsErrore> listaMessaggiErrore = ClsException.GetListaMessaggiErrore();
                if (listaMessaggiErrore != null)
                {
                    foreach (ClsErrore sErrore in listaMessaggiErrore)
                    {
                        ClsGestoreFiles.CustomLog(sErrore.Descrizione + Environment.NewLine);
                    }
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = TipoMessaggio;
                // The viewer opens only if messages were collected and the caller asked for it.
                // Errors written straight to the log with CustomLog do not count toward this test.
                if (listaMessaggiErrore != null && listaMessaggiErrore.Count > 0)
                {
                    if (bApriLogAlTermine)
                    {
                        frm_VisualizzaFile frmFile = new frm_VisualizzaFile(strPathLog);
                        frmFile.ShowDialog();
                        frmFile.Dispose();
                    }
                }
                return bok;
            }
            catch (Exception)
            {
                // An exception here only resets the log path before returning false.
                ClsGestoreFiles.LogFilePath = "";
                return false;
            }
        }

        private static void Chiudi_E_Firma_Lotto(ref bool bret, int idCertificatoFirma, ClsDigitalSign objDigitalSign, structListaLottiGestore _lotto, ref bool bretLotto, ref string sErroreLotto, ClsASLottiTestata clsLottoCorrente)
        {
            // Collects, among the documents in the batch body, those not yet signed. Each body row
            // gives a category code and a field code that are used to load the document.
            ClsASLottiCorpo_Collection listaCorposenzaFileCorrenti = ClsASLottiCorpo.GetByLotto(_lotto.codLotto);
            List<Lanveren.BusinessObject.Utilities.Utility.Documento> ListaDocumenti = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
            foreach (ClsASLottiCorpo clsCorpo in listaCorposenzaFileCorrenti)
            {
                ClsDocumento clsDocumento = ClsDocumento.GetDocumentoById((int)clsCorpo.CodCategoria, (int)clsCorpo.CodCampo, false);
                // Already signed documents are left out. For example, a batch of three documents
                // with one already signed sends a list of two to FirmaFileLotto.
                if (!clsDocumento.IsFirmato)
                {
                    Documento doc = new Documento();
                    doc.idCategoria = clsDocumento.IdCategoria.Value;
                    doc.idDocumento = clsDocumento.IdDocumento.Value;
                    ListaDocumenti.Add(doc);
                }
            }
            // The batch is reopened and signed only when at least one unsigned document exists. If
            // every document is signed, the method goes straight to the close step.
            if(ListaDocumenti.Count > 0)
            {
                // A failed reopen clears both flags, and the signing step is then skipped because
                // it is guarded by bretLotto.
                if (!clsLottoCorrente.ApriLotto(out sErroreLotto))
                {
                    ClsException.GestException("Non è stato possibile aprire il lotto. Err: " + sErroreLotto + Environment.NewLine, enumErrorType.MSGBOX, "Chiudi_E_Firma_Lotto");
                    bret = false;
                    bretLotto = false;
                }
                if (bretLotto)
                {
                    // Clears any text left by the successful reopen, so that what remains in
                    // sErroreLotto afterwards comes from the signing call.
                    sErroreLotto = "";
                    if (!ClsASLottiTestata.FirmaFileLotto(ListaDocumenti, idCertificatoFirma, objDigitalSign, ref sErroreLotto))
                    {
                        ClsException.GestException("Non è stato possibile firmare i documenti nel lotto. Err: " + sErroreLotto + Environment.NewLine, enumErrorType.MSGBOX, "Chiudi_E_Firma_Lotto");
                        bret = false;
                        bretLotto = false;
                    }
                }
            }
            
            // Closing is attempted whenever Stato is not "C" at this point, even after a failed
            // reopen or signing. ListaDocumenti and sErroreLotto are overwritten by ChiudiLotto's
            // out arguments, so the caller then logs the close call's text.
            if (clsLottoCorrente.Stato != "C")
            {
                string Avviso = "";
                if (!clsLottoCorrente.ChiudiLotto(out ListaDocumenti, ref Avviso, out sErroreLotto))
                {
                    ClsException.GestException("Non è stato possibile chiudere il lotto. Err:  " + sErroreLotto + Environment.NewLine, enumErrorType.MSGBOX, "Chiudi_E_Firma_Lotto");
                    bret = false;
                    bretLotto = false;
                }
            }
        }

        /// <summary>
        /// Restituisce il codice della categoria in baso al nome della categoria
        /// </summary>
        /// <param name="nomeCategoria"></param>
        /// <param name="bEsistente"></param>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        public static bool SDKXML_GetCodiceCategoria_ByNome(string nomeCategoria,ref bool bEsistente,ref int codCategoria)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                TestaCategoria clsCategoria = null;
                bEsistente = false;
                bool bRet = TestaCategoria.GetByDescrizione(nomeCategoria, ref clsCategoria);
                if (clsCategoria != null)
                {
                    bEsistente = true;
                    codCategoria = clsCategoria.Codice.Value;
                }
                return bRet;
            }
            catch (Exception exc)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + exc.Message, enumErrorType.MSGBOX, "SDKXML_GetCodiceCategoria_ByNome");
                return false;
            }
        }

        /// <summary>
        /// Ricerca un documento tramite file xml
        /// </summary>
        /// <param name="pathXml"></param>
        /// <returns></returns>
        public static bool SDKXML_RicercaTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // RicercaTramiteXml parses the XML into objXmlDaElaborare. SetBusSalvataggio turns
                // that into the ClsInfoBus the document class works with.
                ClsBusSalvataggio objXmlDaElaborare = new ClsBusSalvataggio();
                string sError = "";
                if (ClsXml.RicercaTramiteXml(pathXml, ref objXmlDaElaborare, ref sError))
                {
                    ClsInfoBus InfoBusSalvataggio = ClsIntegrazioneSdk.SetBusSalvataggio(objXmlDaElaborare);
                    ClsDocumento clsDocumentoXml = new ClsDocumento();
                    clsDocumentoXml.BusSalvataggio = InfoBusSalvataggio;
                    string msgerr = "";
                    // ControllaMappatura validates the mapping read from the XML. On failure, its
                    // message is shown and the method still returns true further down.
                    if (clsDocumentoXml.ControllaMappatura(clsDocumentoXml.BusSalvataggio, false, out msgerr))
                    {
                        clsDocumentoXml.BusSalvataggio = InfoBusSalvataggio;
                        // The search returns a dictionary from category code to record numbers. It
                        // is rebuilt keeping only records whose permission is not NESSUN_PERMESSO,
                        // and categories left without records are dropped. For example, {5: [10,
                        // 11], 7: [3]} with only record 11 of category 5 permitted becomes {5:
                        // [11]}.
                        Dictionary<int, List<int>> listaDocumentiRicerca = clsDocumentoXml.BusSalvataggio.GetRicercaDocumenti(false);
                        Dictionary<int, List<int>> listaDocumentiFiltrataPerPermessi = new Dictionary<int, List<int>>();
                        foreach (KeyValuePair<int, List<int>> listaDocumentiRicercaCorrente in listaDocumentiRicerca)
                        {
                            List<int> listaNumeriFile = new List<int>();
                            foreach (int codNumeroRecord in listaDocumentiRicercaCorrente.Value)
                            {
                                if (ClsDocumento.GetPermessoDocumento(listaDocumentiRicercaCorrente.Key, codNumeroRecord) != ClsStrutture.enumPermessi.NESSUN_PERMESSO)
                                {
                                    listaNumeriFile.Add(codNumeroRecord);
                                }
                            }
                            if (listaNumeriFile.Count > 0)
                            {
                                listaDocumentiFiltrataPerPermessi.Add(listaDocumentiRicercaCorrente.Key, listaNumeriFile);
                            }
                        }
                        listaDocumentiRicerca = listaDocumentiFiltrataPerPermessi;
                        if (listaDocumentiRicerca.Count > 0)
                        {
                            // The viewer is opened modeless with deletion disabled and in the
                            // normal window state, so the method returns as soon as it is shown.
                            frm_Visualizzatore frmVisualizza = new frm_Visualizzatore(listaDocumentiRicerca, true);
                            frmVisualizza.CC_Elimina = false;
                            frmVisualizza.WindowState = System.Windows.Forms.FormWindowState.Normal;
                            frmVisualizza.Show();
                            frmVisualizza.Focus();
                            return true;
                        }
                        else
                        {
                            msgerr = clsErrori.GetErrorDescription(enumErrore.TDOC_ERR_2457_NESSUN_DOCUMENTO_TROVATO);
                            ClsException.GestException(msgerr, enumErrorType.MSGBOX, "SDKXML_RicercaTramiteXml");
                        }


                    }
                    else
                    {
                        ClsException.GestException(msgerr, enumErrorType.MSGBOX, "SDKXML_RicercaTramiteXml");
                    }                                        
                }
                // Reached after a failed XML parse, a failed mapping check or an empty result as
                // well, so the method returns false only for a failed session check or an
                // exception.
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Esegue la archiviazione automatica massiva sui file della cartella indicata
        /// </summary>
        /// <param name="pathCartella"></param>
        /// <param name="bCancellaFileDaArchiviare"></param>
        /// <param name="bFirmaFile"></param>
        /// <param name="bRichiediConfermaApplicazioneMarcheTemporali"></param>
        /// <param name="bApriAutomaticamenteFileDiLog"></param>
        /// <param name="bVisMsgArchTerminata"></param>
        /// <param name="nomeFileAssolutoLog"></param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneAutomaticaMassiva(string pathCartella, bool bCancellaFileDaArchiviare, bool bFirmaFile, bool bRichiediConfermaApplicazioneMarcheTemporali, bool bApriAutomaticamenteFileDiLog, bool bVisMsgArchTerminata, string nomeFileAssolutoLog)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                string strMsgErrore = "";
                bool bLog = false;
                List<object> listaInfoFileArchiviati = new List<object>();
                // The folder archive fills listaInfoFileArchiviati with one object per archived
                // file. On failure, its message is shown and the result stays false.
                if (!ClsXml.ArchiviazioneAutomaticaMassiva(pathCartella, bCancellaFileDaArchiviare, nomeFileAssolutoLog, out strMsgErrore, ref listaInfoFileArchiviati))
                {
                    ClsException.GestException(strMsgErrore, enumErrorType.MSGBOX, "SDKXML_ArchiviazioneAutomaticaMassiva");
                    bLog = false;
                }
                else
                {
                    if (bFirmaFile)
                    {
                        List<Lanveren.BusinessObject.Utilities.Utility.Documento> documenti = new List<Documento>();
                        // Each element is cast to PelvoVia.infoFile by the foreach. An element of
                        // another type throws, and the outer catch turns that into false. Category
                        // code and record key become a Documento for the signing form.
                        foreach(PelvoVia.infoFile info in listaInfoFileArchiviati)
                        {
                            Documento documento = new Documento();
                            documento.idCategoria = info.codCategoria;
                            documento.idDocumento = info.chiaveRecord;
                            documenti.Add(documento);
                        }
                        // The form signs the archived documents and is given the caller's choice
                        // about asking for timestamp confirmation. Its outcome does not affect the
                        // result.
                        frm_DigitaSignLogin frmFirma = new frm_DigitaSignLogin(documenti, bRichiediConfermaApplicazioneMarcheTemporali);
                        frmFirma.ShowDialog();
                        frmFirma.Dispose();
                    }
                    if (bVisMsgArchTerminata)
                    {
                        ClsException.GestException("Operazione terminata", enumErrorType.MSGBOXINFO, "SDKXML_ArchiviazioneAutomaticaMassiva");
                    }
                    bLog = true;
                }
                // bLog doubles as the result. The log viewer is opened only when archiving failed
                // and the caller asked for it.
                if (!bLog)
                {
                    if (bApriAutomaticamenteFileDiLog)
                    {
                        frm_VisualizzaFile frmFile = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        frmFile.ShowDialog();
                        frmFile.Dispose();
                    }
                }
                return bLog;
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Effettua l'archiviazione automatica da xml con file temporanei
        /// </summary>
        /// <param name="pathXml"></param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare, bool bVisMsgFileArchiviato, bool bVisMsgFileNonArchiviato, ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // The ClsBusSalvataggio created here is not passed on. The call delegates entirely
                // to ClsXml, adding the two message flags this overload exposes.
                ClsBusSalvataggio objBusSalvataggio = new ClsBusSalvataggio();
                return ClsXml.ArchiviazioneAutomaticaTramiteXml(pathXml, bCancellaFileDaArchiviare, bVisMsgFileArchiviato, bVisMsgFileNonArchiviato, ref listaInfoFileArchiviati, ref strMsgErrore);
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Effettua l'archiviazione automatica da xml con file temporanei
        /// </summary>
        /// <param name="pathXml"></param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare, ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                // Same delegation without the message flags. Exceptions from ClsXml become false,
                // and in that case the ref arguments carry whatever ClsXml had set before
                // throwing.
                ClsBusSalvataggio objBusSalvataggio = new ClsBusSalvataggio();
                return  ClsXml.ArchiviazioneAutomaticaTramiteXml(pathXml, bCancellaFileDaArchiviare, ref listaInfoFileArchiviati, ref strMsgErrore);
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Apre il documento da archiviare nel visualizzatore 
        /// </summary>
        /// <param name="pathXml"></param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneManualeTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                ClsBusSalvataggio objXmlDaElaborare = new ClsBusSalvataggio();
                string sError = "";
                // On success, the ref argument named sError is what this method later uses as the
                // full path of the file to archive.
                if (ClsXml.RicercaTramiteXml(pathXml, ref objXmlDaElaborare, ref sError))
                {                    
                    string msgerr = "";                    
                    ClsInfoBus InfoBusSalvataggio = ClsIntegrazioneSdk.SetBusSalvataggio(objXmlDaElaborare);
                    ClsDocumento clsDocumentoXml = new ClsDocumento();
                    clsDocumentoXml.BusSalvataggio = InfoBusSalvataggio;
                    // A failed mapping check shows its message and returns true, as do the
                    // missing-category cases below. False comes only from a failed session check
                    // or an exception.
                    if (!clsDocumentoXml.ControllaMappatura(clsDocumentoXml.BusSalvataggio, false, out msgerr))
                    {
                        ClsException.GestException(msgerr, enumErrorType.MSGBOX, "SDKXML_ArchiviazioneManualeTramiteXml");
                        return true;
                    }
                    // Categories are looked up from the object code and type read from the XML. A
                    // null or empty result stops here with "Categorie non trovate".
                    Dictionary<int, string> lista_categorie = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(objXmlDaElaborare.CodiceOggetto, objXmlDaElaborare.TipoOggetto);
                    if (lista_categorie == null)
                    {
                        ClsException.GestException("Categorie non trovate", enumErrorType.MSGBOX, "SDKXML_ArchiviazioneManualeTramiteXml");
                        return true;
                    }
                    if (lista_categorie.Count == 0)
                    {
                        ClsException.GestException("Categorie non trovate", enumErrorType.MSGBOX, "SDKXML_ArchiviazioneManualeTramiteXml");
                        return true;
                    }
                    clsDocumentoXml.BusSalvataggio = InfoBusSalvataggio;
                    ((ClsBusSalvataggio)clsDocumentoXml.BusSalvataggio).FromXml = true;
                    // The file at the path returned by the XML lookup is loaded into the document.
                    // That same path and the file name extracted from it are stored on the
                    // document before it is shown.
                    clsDocumentoXml.LoadStreamFromfile(sError, false);
                    clsDocumentoXml.PathCompletoFile = sError;
                    string sNomeFile = ClsGestoreFiles.GetNomeFilesFromPath(sError);
                    clsDocumentoXml.SetNomeFile(sNomeFile);

                    // The viewer receives this single unsaved document, not a search dictionary,
                    // and is opened modeless with deletion disabled.
                    frm_Visualizzatore frmVisualizza = new frm_Visualizzatore(clsDocumentoXml, true);
                    frmVisualizza.CC_Elimina = false;
                    frmVisualizza.WindowState = System.Windows.Forms.FormWindowState.Normal;
                    frmVisualizza.Show();
                    frmVisualizza.Focus();
                    return true;



                }
                return true;

            }
            catch
            {
                return false;
            }
        }
        
        /// <summary>
        /// Esegue la archiviazione massiva data una cartella contenente file  nel  formato di spezzamento del pdf
        /// [FOGLIO]_[CODICE GES]-[NOME] [NUMERO ALLEGATO].pdf
        /// </summary>
        /// <param name="pathXml">Path del file xml utilizzato per la costruzione dei documenti</param>
        /// <param name="pathPdf">Path del fil pdf dal quale ricavare i file da spezzare</param>
        /// <param name="pathCartellaDiLavoro">Path della cartella di lavoro nella quale verranno salvati i file da spezzare</param>
        /// <param name="bCancellaFileDaArchiviare">Se true , ad archiviazione terminata, i file presenti in pathCartella vengono cancellati</param>
        /// <param name="bFirmaFile">Se true alla fine delle operazioni viene attivata la firma di massa dei documenti archiviati</param>
        /// <param name="bRichiediConfermaApplicazioneMarcheTemporali">Visualizza una richiesta di conferma all'applicazione delle marche temporali </param>
        /// <param name="bApriAutomaticamenteFileDiLog">Alla fine delle operazioni viene aperto in automatico il file di log</param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(string pathXml, string pathPdf, string pathCartellaDiLavoro, bool bCancellaFileDaArchiviare, bool bFirmaFile, bool bRichiediConfermaApplicazioneMarcheTemporali, bool bApriAutomaticamenteFileDiLog, bool bVisMsgArchTerminata, ref string nomeFileAssolutoLog)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                string strMsgErrore = "";
                bool bLog = false;
                // First splits the PDF into files inside the working folder using the XML. On
                // failure, the error is shown and false is returned without opening the log
                // viewer.
                if (!ClsXml.PreparaziooneArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(pathXml, pathPdf, pathCartellaDiLavoro, out strMsgErrore))
                {
                    ClsException.GestException(strMsgErrore, enumErrorType.MSGBOX, "SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf");
                    bLog = false;
                }
                else
                {
                    // On success, the working folder is handed to the folder archive with the same
                    // flags, and its result becomes this method's result. The log name passed by
                    // ref is not changed here.
                    return SDKXML_ArchiviazioneAutomaticaMassiva(pathCartellaDiLavoro, bCancellaFileDaArchiviare, bFirmaFile, bRichiediConfermaApplicazioneMarcheTemporali, bApriAutomaticamenteFileDiLog, bVisMsgArchTerminata, nomeFileAssolutoLog);
                }
                return bLog;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Esegue l'eliminazione di un documento archiviato
        /// </summary>
        /// <param name="pathXml"></param>
        /// <returns></returns>
        public static bool SDKXML_CancellazioneTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                ClsBusSalvataggio objXmlDaElaborare = new ClsBusSalvataggio();
                string sError = "";
                if (ClsXml.RicercaTramiteXml(pathXml, ref objXmlDaElaborare, ref sError))
                {
                    string msgerr = "";
                    // msgerr and bcanc are filled by Cancellazione but not read afterwards, so the
                    // caller receives only the boolean.
                    bool bcanc = true;
                    // A failed XML lookup returns false without deleting anything. Only the result
                    // of Cancellazione tells whether something was removed.
                    return ClsIntegrazioneSdk.Cancellazione(objXmlDaElaborare, ref  msgerr, ref bcanc, true);

                }
                return false;

            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// archivia un file in uno o piu lotti
        /// </summary>
        /// <param name="pathXml"></param>
        /// <param name="bApriAutomaticamenteFileDiLog"></param>
        /// <param name="nomeFileAssolutoLog"></param>
        /// <returns></returns>
        public static bool SDKXML_AggiungiFileALottiTramiteXml(string pathXml, bool bApriAutomaticamenteFileDiLog, string nomeFileAssolutoLog,ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin())
                {
                    return false;
                }
                bool bLog = false;
                // strMsgErrore is an out argument of the ClsXml call, so once the session check
                // passes the caller always gets that call's text. On success the text is shown
                // with GestException and the result is true.
                if (ClsXml.AggiungiFileALottiTramiteXml(pathXml, nomeFileAssolutoLog, out strMsgErrore))
                {
                    ClsException.GestException(strMsgErrore, enumErrorType.MSGBOX, "SDKXML_AggiungiFileALottiTramiteXml");
                    bLog = true;
                }
                // On failure no message is shown here. The log viewer opens only if the caller
                // asked for it, and false is returned.
                if (!bLog)
                {
                    if (bApriAutomaticamenteFileDiLog)
                    {
                        frm_VisualizzaFile frmFile = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        frmFile.ShowDialog();
                        frmFile.Dispose();
                    }
                }
                return bLog;
            }
            catch
            {
                return false;
            }
        }

    }
}
