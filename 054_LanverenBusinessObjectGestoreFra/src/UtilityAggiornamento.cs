/*
 * Runs archive maintenance and reports progress as it goes. Lot transfer takes the signed,
 * not-yet-transferred lots and logs in as each lot's company when the company changes. For each
 * lot it adds conservation index rows for its documents and for the notification files in the lot
 * folder, applying them only when every add succeeded. Certificate-expiry updating walks every
 * TestataProspettiva category, marking signed XML documents and then storing each signed file's
 * certificate expiry. Problems are appended to a ref error string.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Xml.Linq;
using Lanveren.Model.DB;
using System.IO;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class UtilityAggiornamento
    {
        /// <summary>
        /// Public static delegate fields rather than events, so any code can assign, replace or
        /// invoke them, and they are shared across all instances. They carry lot-level and per-file
        /// progress for the transfer.
        /// </summary>
        public static System.EventHandler<EventArgsElaborazione> OnElaborazioneLotto;
        public static System.EventHandler<EventArgsElaborazione> OnElaborazioneFileLotto;

        /// <summary>
        /// Raises with a null sender. The null-conditional call makes the report a no-op when
        /// nothing is subscribed, and a new args object is built on each call.
        /// </summary>
        public static void SaveElaborazioneLotto(int _TotaleDaElaborare, int _NumeroElaborati, string _descrizione)
        {
            OnElaborazioneLotto?.Invoke(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _descrizione));
        }
        public static void SaveElaborazioneFileLotto(int _TotaleDaElaborare, int _NumeroElaborati, string _descrizione)
        {
            OnElaborazioneFileLotto?.Invoke(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _descrizione));
        }
        /// <summary>
        /// Returns true only when the list exists and holds at least one lot. If the list is null,
        /// the ref count keeps the caller's value, and any exception yields false.
        /// </summary>
        public static bool ChekLottiDaRiversare(ref int NumeroLottiDaRiversare)
        {
            try
            {
                bool Esito = false;
                var listLotti = AS_Lotti_Testata.GetFirmatiNonRiversati();
                if (listLotti != null)
                {
                    NumeroLottiDaRiversare = listLotti.Count();
                    if (NumeroLottiDaRiversare > 0)
                        Esito = true;
                }
                return Esito;
            }
            catch
            {
                return false;
            }
        }

        #region Event

        /// <summary>
        /// Declared as plain EventHandler, so handlers receive EventArgs and must cast to
        /// EventArgsElaborazione to read the counts.
        /// </summary>
        public event EventHandler CountdownCompleted;

        /// <summary>
        /// During a run the same args object is raised repeatedly and changed between raises, so a
        /// handler that keeps the reference sees later counts.
        /// </summary>
        protected virtual void OnCountdownCompleted(EventArgsElaborazione e)
        {
            if (CountdownCompleted != null)
                CountdownCompleted(this, e);
        }

        public event EventHandler CountElaboratiFile;

        protected virtual void OnCountElaboratiFile(EventArgsElaborazione e)
        {
            if (CountElaboratiFile != null)
                CountElaboratiFile(this, e);
        }

        #endregion

        #region AggiornaScadenzaCertificati

        /// <summary>
        /// Returns false with a module error before touching any data if the current user lacks the
        /// Conservazione module. Otherwise later messages are appended to Errore. Several problems
        /// only add text without making the result false.
        /// </summary>
        public bool AggiornaScadenzaCertificati(ref string Errore)
        {

            try
            {
                ClsSecurity oSecurity = new ClsSecurity(null);
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Conservazione))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errModuloNonAbilitatoUtente, new string[] { oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Conservazione) });
                    return false;
                }
                bool esito = true;
                var listCatengoria = TestataProspettiva.GetAllCollection();
                // Category progress starts with the total and 0, and the count is bumped before
                // each category, e.g. 3 categories report 0, 1, 2, 3.
                EventArgsElaborazione pEvento = new EventArgsElaborazione(listCatengoria.Count, 0);

                OnCountdownCompleted(pEvento);
                foreach (TestataProspettiva oDocCategoria in listCatengoria)
                {
                    pEvento.NumeroElaborati = pEvento.NumeroElaborati + 1;
                    OnCountdownCompleted(pEvento);
                    // Resets the per-file counter to 0 of 0 at the start of every category. The
                    // XML phase that follows does not report files.
                    OnCountElaboratiFile(new EventArgsElaborazione(0, 0));
                    string descrizioneErr = "";
                    DataTable dt = null;
                    // XML phase: signed XML documents with no certificate expiry. A successful
                    // query with no rows appends descrizioneErr but leaves esito true, while a
                    // failed query adds nothing.
                    if (EntityDinamica.GetDocumentiXmlFirmatiSenzaScadenzaCertificato(oDocCategoria.Descrizione, ref dt, ref descrizioneErr))
                    {
                        if (dt != null && dt.Rows.Count > 0)
                        {
                            foreach (DataRow dr in dt.Rows)
                            {
                                string PathFile = ClsGestoreFiles.GetPathAssoluto(dr["PathFile"].ToString(), false);
                                using (ClsDocumento oDoc = new ClsDocumento(null))
                                {
                                    if (ClsGestoreFiles.EsistenzaFile(PathFile, true))
                                    {
                                        oDoc.PathCompletoFile = PathFile;
                                        // Only files that exist and are recognised as signed XML
                                        // are copied to the signed-file path and flagged.
                                        if (oDoc.IsXmlFileFirmato(PathFile, true))
                                        {
                                            string descrizionErrAgg = "";
                                            string PathFileFirmato = oDoc.GetPathFirmatoDaArchiviato(PathFile);
                                            var PathDir = ClsGestoreFiles.PathGetDirectoryName(PathFile, true);
                                            if (!ClsGestoreFiles.EsistenzaCartella(PathDir, true))
                                                ClsGestoreFiles.CreaCartelle(PathDir, true);
                                            // The flag "S" is written only after the copy
                                            // succeeds. A failed copy adds no message, and a
                                            // failed flag update adds text without changing esito.
                                            if (ClsGestoreFiles.CopiaFileDeleteDest(PathFile, PathFileFirmato))
                                            {
                                                if (!EntityDinamica.UpdateFlagFirmaDigitaleXml(dr["CodiceDitta"], oDocCategoria.Descrizione, dr["IdCampo"], "S", ref descrizionErrAgg))
                                                {
                                                    Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' su file non firmati (.xml) File: '" + PathFile + "' non è stato possibile aggiornare la scadenza del certificato. Err:  " + descrizionErrAgg + Environment.NewLine;
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        else
                            Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' su file non firmati (.xml) Err: " + descrizioneErr + Environment.NewLine;
                    }

                    // The signed-file phase reuses dt and descrizioneErr from the XML phase as ref
                    // arguments. Unlike that phase, a failed query here sets esito false.
                    if (EntityDinamica.GetDocumentiFirmatiSenzaScadenzaCertificato(oDocCategoria.Descrizione, ref dt, ref descrizioneErr))
                    {
                        if (dt != null && dt.Rows.Count > 0)
                        {
                            // Per-file progress for this category: the row total with 0 first,
                            // then one bump per row.
                            EventArgsElaborazione pEventoLocale = new EventArgsElaborazione(dt.Rows.Count, 0);
                            OnCountElaboratiFile(pEventoLocale);
                            string descrizionErrAgg = "";
                            foreach (DataRow dr in dt.Rows)
                            {
                                pEventoLocale.NumeroElaborati = pEventoLocale.NumeroElaborati + 1;
                                OnCountElaboratiFile(pEventoLocale);
                                string PathFile = ClsGestoreFiles.GetPathAssoluto(dr["PathFile"].ToString(), false);
                                ClsDocumento oDoc = new ClsDocumento(null);
                                string PathFileFirmato = oDoc.GetPathFirmatoDaArchiviato(PathFile);
                                // A missing signed file, an unreadable expiry or a failed store
                                // each set esito false and add one line naming the file. The loop
                                // then moves on to the next row.
                                if (ClsGestoreFiles.EsistenzaFile(PathFileFirmato, true))
                                {
                                    descrizionErrAgg = "";
                                    DateTime? _dataSca = default;
                                    if (oDoc.GetDataScadenzaCertificato(PathFileFirmato, true, out _dataSca, out descrizionErrAgg))
                                    {
                                        if (!EntityDinamica.UpdateDataScadenzaCertificato(dr["CodiceDitta"], oDocCategoria.Descrizione, dr["IdCampo"], (DateTime)_dataSca, ref descrizionErrAgg))
                                        {
                                            Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' File: '" + PathFileFirmato + "' non è stato possibile aggiornare la scadenza del certificato. Err:  " + descrizionErrAgg + Environment.NewLine;
                                            esito = false;
                                        }
                                    }
                                    else
                                    {
                                        esito = false;
                                        Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' File: '" + PathFileFirmato + "' non è stato possibile determinare la scadenza del certificato. Err:  " + descrizionErrAgg + Environment.NewLine;
                                    }
                                }
                                else
                                {
                                    esito = false;
                                    Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' File non trovato: '" + PathFile + ".p7m'  " + Environment.NewLine;
                                }
                            }
                            descrizionErrAgg = "";
                            // Runs once per category that had rows, keyed by category code. A
                            // failure adds text without a trailing line break and leaves esito
                            // unchanged.
                            if (!AS_CheckScadenzaCertificato.AggiornaScadenzaCertificatoByCategoria(oDocCategoria.Codice, oDocCategoria.Descrizione, ref descrizionErrAgg))
                                Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "'  Aggiorna Scadenza Certificato Categoria Err: " + descrizionErrAgg;
                        }
                    }
                    else
                    {
                        // Only a failed signed-file query reaches here; an empty result skips the
                        // category silently.
                        esito = false;
                        Errore += "Elaborazione categoria: '" + oDocCategoria.Descrizione + "' Err: " + descrizioneErr + Environment.NewLine;
                    }
                }
                return esito;
            }
            catch (Exception ex)
            {
                // Any exception ends the whole run with false after appending the full exception
                // text. Changes already made for earlier categories stay in place.
                Errore += Environment.NewLine + ex.ToString();
                return false;
            }

        }

        #endregion

        #region RiversaLotti

        /// <summary>
        /// Transfers each lot from GetFirmatiNonRiversati in turn, logging in as "admin" for the
        /// lot's company. It returns false when a login fails, when the user declines to continue
        /// after a failed lot, or on an exception, and otherwise true, including when the list is
        /// null.
        /// </summary>
        public static bool RiversaLotti(ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword, ref string Errore)
        {
            try
            {
                bool esito = true;
                var listLotti = AS_Lotti_Testata.GetFirmatiNonRiversati();
                string CodiceDitta = "";
                if (listLotti != null)
                {
                    SaveElaborazioneLotto(listLotti.Count, 0, "");
                    int NumeroLotto = 0;
                    foreach (AS_Lotti_Testata oLotto in listLotti)
                    {
                        NumeroLotto = NumeroLotto + 1;
                        SaveElaborazioneLotto(listLotti.Count, NumeroLotto, oLotto.CodDescrittivo);
                        // CodiceDitta starts empty, so the first lot logs in unless its company
                        // code is blank. The comparison is trimmed and case-insensitive, and only
                        // the last company is remembered, e.g. companies "A", "a ", "B", "A" give
                        // three logins.
                        if (CodiceDitta.Trim().ToLower() != oLotto.CodiceDitta.Trim().ToLower())
                        {

                            bool _AccessoCambioPassword = false;
                            // A failed login stops the whole transfer at once, replacing Errore
                            // with a company-specific error.
                            if (!ClsSecurity.ValidaLoginBusinessFile("admin", "", oLotto.CodiceDitta, out _AccessoCambioPassword, false, false, false, provenienza, ref RichiediCambioPassword))
                            {
                                Errore = clsErrori.GetErrorDescription(enumErrore.LoginBusErrsuAzienda, new string[] { oLotto.CodiceDitta });
                                return false;
                            }
                            else
                            {
                                // The company is recorded as current even if ImpostaDatiLogin then
                                // fails, in which case InizializzaDatiAvvio is skipped.
                                CodiceDitta = oLotto.CodiceDitta;
                                if (ClsSecurity.ImpostaDatiLogin("admin", "", oLotto.CodiceDitta, false, provenienza, ref RichiediCambioPassword))
                                {
                                    ClsSecurity.InizializzaDatiAvvio(ClsFramework.Login, "", oLotto.CodiceDitta, false, provenienza, ref RichiediCambioPassword);
                                }
                            }

                        }

                        // RiversaLotto appends to Errore, and that text is shown to the user
                        // together with the lot's description.
                        if (!RiversaLotto(oLotto.Codice.Value, ref Errore))
                        {
                            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.SeiSicurodiProseguireLotto, new string[] { oLotto.CodDescrittivo, Errore }) == DialogResultBF.No)
                                return false;
                            else
                            {
                                // Continuing clears Errore, so messages from lots the user skipped
                                // are not returned. Answering No is the only way a failed lot
                                // makes this method return false.
                                Errore = "";
                                esito = true;
                            }
                        }
                    }
                }
                return esito;
            }
            catch (Exception ex)
            {
                Errore += Environment.NewLine + ex.ToString();
                return false;
            }
        }
        #region RiversaLotto

        /// <summary>
        /// Prepares and applies conservation indexes for one lot, in a fixed order. First the
        /// package's expected files are loaded and the index table structure is aligned with the
        /// document type. Next any missing attribute tags are derived and saved. Then rows for
        /// documents and notifications are added, and finally they are applied. A failure in the
        /// early steps returns false before any row is added.
        /// </summary>
        protected static bool RiversaLotto(int CodLotto, ref string Errore)
        {
            bool esito = true;
            try
            {
                // Resets file progress to 0 of 0 before the lot's totals are known.
                SaveElaborazioneFileLotto(0, 0, "");

                string _Errore = "";
                var oLotto = ClsASLottiTestata.GetByPk(CodLotto);
                List<DocumentoConservazione> listFileCons = null;
                // Fills listFileCons with the package's expected files, each with a hash and a
                // name. The hashes are used later to find each document's file name.
                if (!ClsPacchettoConservazione.ValorizzaNomiFile(oLotto, false, ref listFileCons, ref _Errore))
                {
                    Errore += Environment.NewLine + _Errore;
                    return false;
                }
                var oTipoDoc = new ClsTipoDocumento(null);
                oTipoDoc.ValorizzaClasseTipoDocumentoByCodice(oLotto.TipoDocumento);

                if (!ClsPacchettoConservazione.AggiornaStruturaTabellaIndiciConservazione(oTipoDoc.TestaTipoDocumento.Codice.Value, ref _Errore))
                {
                    Errore += Environment.NewLine + _Errore;
                    return false;
                }

                foreach (CorpoTipoDocumento corpoAttributoConservaz in oTipoDoc.CorpoTipoDocumento)
                {
                    var attributoConservaz = "";
                    // Attributes with no conservation tag get one formatted from their
                    // description, and attributes that already have a tag are left alone.
                    if (corpoAttributoConservaz.AttributoConservazione == null || corpoAttributoConservaz.AttributoConservazione == string.Empty)
                    {
                        attributoConservaz = ClsPacchettoVersamento.GetTagFormattato(corpoAttributoConservaz.Descrizione);
                        corpoAttributoConservaz.AttributoConservazione = attributoConservaz;
                        // A match means an attribute of this document type already uses the
                        // formatted tag. The error is appended, logged with the lot code, and
                        // false is returned before any index row is added.
                        if (CorpoTipoDocumento.GetByCodTipoDocumentoAttributoConservazione(oLotto.TipoDocumento, attributoConservaz) != null)
                        {
                            Errore += clsErrori.GetErrorDescription(enumErrore.ErroreAggiornaAttributoeCategoria, new string[] { corpoAttributoConservaz.Descrizione });
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto, Errore, "");
                            return false;
                        }
                        corpoAttributoConservaz.Update();
                    }
                }
                AS_IndiciConser.ResetInsert(CodLotto);
                var listLottiCorpo = ClsASLottiCorpo.GetByLotto(CodLotto);
                bool flagOk = true;
                string descrizoneErr = "";
                int totaleCorpoLotto = 0;
                int totaleElaboratiLotto = 0;
                if (listLottiCorpo != null) totaleCorpoLotto = listLottiCorpo.Count();
                SaveElaborazioneFileLotto(totaleCorpoLotto, totaleElaboratiLotto, "");
                bool controllaFileFirmati = false;
                var strContrFileFirmati = "";
                // The parameter is read for the current company and login. Only the exact value
                // "S" turns it on, and a missing parameter leaves it off.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ControllaFileFirmatiPrimaConservazioneDaWeb, ClsFramework.CodiceDitta, ClsFramework.Login, out strContrFileFirmati))
                {
                    controllaFileFirmati = (strContrFileFirmati == "S" ? true : false);
                }
                foreach (ClsASLottiCorpo oLottoCorpo in listLottiCorpo)
                {
                    totaleElaboratiLotto = totaleElaboratiLotto + 1;
                    SaveElaborazioneFileLotto(totaleCorpoLotto, totaleElaboratiLotto, "");
                    var ListaIndiciSerializ = "";
                    if (EntityDinamica.GetXmlIndiciRicera(oTipoDoc.TestaTipoDocumento.Codice.Value.ToString(), oLotto.CodiceDitta, oLottoCorpo.CodCategoria.Value.ToString(), oLottoCorpo.CodCampo.Value.ToString(), ref ListaIndiciSerializ, ref descrizoneErr))
                    {
                        var nomeFile = "";
                        var oDocumento = ClsDocumento.GetDocumentoById(oLottoCorpo.CodCategoria.Value, oLottoCorpo.CodCampo.Value, oLotto.CodiceDitta, false, false);
                        if (oDocumento != null)
                        {
                            string PathFile = "";
                            // With the parameter on, an unsigned document uses its plain file.
                            // With it off, the first unsigned document ends the lot with false,
                            // and rows already added are not applied because AggiornaDatiIndici is
                            // never reached.
                            if (oDocumento.IsFirmato == false)
                            {
                                if (controllaFileFirmati == true)
                                {
                                    PathFile = oDocumento.PathCompletoFile;
                                }
                                else
                                {
                                    Errore += "Il lotto ha dei file non firmati. ";
                                    return false;
                                }

                            }
                            else
                                PathFile = oDocumento.PathCompletoFileFirmato;
                            if (ClsGestoreFiles.EsistenzaFile(PathFile, true))
                            {
                                string FirmaMarcaInfo = "";
                                // The hash is compared only when FirmaMarcaInfo comes back empty,
                                // and the returned object is cast to a byte array first.
                                object _testImprontaHash = oDocumento.TrovaImprontaFile(PathFile, out FirmaMarcaInfo, true);
                                if (FirmaMarcaInfo == string.Empty)
                                {
                                    // Hex form without separators, e.g. bytes 0x0A, 0xFF give
                                    // "0A-FF" from BitConverter and then "0AFF".
                                    var simpronta = BitConverter.ToString((byte[])_testImprontaHash).Replace("-", "").Replace(" ", "").ToUpper().Trim();
                                    // Case-insensitive match against the package list. With no
                                    // match, or when the document or its file is missing, nomeFile
                                    // stays empty and the row is still added with an empty name.
                                    var fileCorrispondente = listFileCons.Find(X => X.ImprontaHash.ToUpper() == simpronta.ToUpper());
                                    if (fileCorrispondente != null)
                                        nomeFile = fileCorrispondente.nomeFile;
                                }
                            }
                        }
                        // The stored indexes are a fragment of sibling elements, so a root element
                        // is wrapped around them to make the text parseable. For example,
                        // <A>1</A><B>x</B> gives A=1 and B=x in the dictionary. A repeated element
                        // name makes Dictionary.Add throw, which ends the lot with false through
                        // the catch.
                        ListaIndiciSerializ = "<Indici>" + ListaIndiciSerializ + "</Indici>";
                        var strDati = XElement.Parse(ListaIndiciSerializ);

                        Dictionary<string, string> dicDatiColSql = new Dictionary<string, string>();
                        foreach (XElement element in strDati.Nodes())
                        {
                            dicDatiColSql.Add(element.Name.ToString(), element.Value.ToString());
                        }
                        // A failed add clears flagOk, which blocks the final apply step, but the
                        // loop continues so that every failing row is reported.
                        if (!AS_IndiciConser.AddCmdInsert(CodLotto, dicDatiColSql, nomeFile, oLottoCorpo.CodCategoria.Value, oLottoCorpo.CodCampo.Value, oLotto.CodiceDitta, ref descrizoneErr))
                        {
                            Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + descrizoneErr + Environment.NewLine;
                            esito = false;
                            flagOk = false;
                        }
                    }
                    else
                    {
                        // A failed index query counts as a failed row in the same way.
                        Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + descrizoneErr + Environment.NewLine;
                        esito = false;
                        flagOk = false;
                    }

                }
                //prendo le notifiche
                var cartellaBaseLotto = ClsASFDParametri.getCartellaBaseLottiFirmati(out descrizoneErr);
                var nomeCartellaLotto = "Lotto_" + oLotto.CodDescrittivo;
                // Notifications are read from the lot folder: the base folder, then Lotto_ plus
                // CodDescrittivo, then Notifiche.
                nomeCartellaLotto = Path.Combine(Path.Combine(cartellaBaseLotto, nomeCartellaLotto), "Notifiche");
                if (ClsGestoreFiles.EsistenzaCartella(nomeCartellaLotto, true))
                {
                    var listaNotifiche = ClsGestoreFiles.GetFilesDirectories(nomeCartellaLotto, true);
                    foreach (var strNotifiche in listaNotifiche)
                    {
                        // The notification id is the part of the file name before the first
                        // underscore, e.g. 123_x.xml gives 123. Files whose prefix is not an
                        // integer are skipped.
                        var idNotificaStr = Path.GetFileNameWithoutExtension(strNotifiche).Split('_').ToList()[0];
                        int idNotifica = 0;
                        if (int.TryParse(idNotificaStr, out idNotifica))
                        {
                            var oNotifiche = ClsFE_Consolle_Notifiche.GetByPk(idNotifica);
                            // Only notifications that have both a category and a record key get an
                            // index row.
                            if (oNotifiche.CodiceCategoria.HasValue)
                            {

                                if (oNotifiche.ChiaveRecordCategoria.HasValue)
                                {
                                    var listaIndici = "";
                                    if (EntityDinamica.GetXmlIndiciRicera(oTipoDoc.TestaTipoDocumento.Codice.Value.ToString(), oLotto.CodiceDitta, oNotifiche.CodiceCategoria.Value.ToString(), oNotifiche.ChiaveRecordCategoria.Value.ToString(), ref listaIndici, ref descrizoneErr))
                                    {
                                        listaIndici = "<Indici>" + listaIndici + "</Indici>";
                                        var strDati = XElement.Parse(listaIndici);

                                        Dictionary<string, string> dicDatiColSql = new Dictionary<string, string>();
                                        foreach (XElement element in strDati.Nodes())
                                        {
                                            dicDatiColSql.Add(element.Name.ToString(), element.Value.ToString());
                                        }
                                        // The stored name is relative to the lot folder: Notifiche
                                        // joined with the file name.
                                        var pathNotifica = Path.Combine("Notifiche", Path.GetFileName(strNotifiche));
                                        if (!AS_IndiciConser.AddCmdInsert(CodLotto, dicDatiColSql, pathNotifica, oNotifiche.CodiceCategoria.Value, oNotifiche.ChiaveRecordCategoria.Value, oLotto.CodiceDitta, ref descrizoneErr))
                                        {
                                            Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + descrizoneErr + Environment.NewLine;
                                            esito = false;
                                            flagOk = false;
                                        }
                                    }

                                }
                            }
                        }
                    }
                }


                // Rows are applied only when every add succeeded. A failure here sets esito false
                // but leaves flagOk as it is.
                if (flagOk)
                {
                    if (!AS_IndiciConser.AggiornaDatiIndici(ref descrizoneErr))
                    {
                        esito = false;
                        Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + descrizoneErr + Environment.NewLine;
                    }
                }
                // Returns false if any row failed, even though the loop ran to the end; Errore
                // then holds one line per failure.
                return esito;
            }
            catch (Exception ex)
            {
                Errore += Environment.NewLine + ex.ToString();
                return false;
            }
        }
        #endregion
        #endregion
    }
}
