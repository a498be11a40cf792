/*
 * Runs the batch actions of the batch management grid: copying one signed batch folder to a folder
 * the user picks, and sending the checked batches either as preservation packages (PdV) or
 * document by document (DocEasy). Each method that scans the grid finds the checked rows through
 * the "Seleziona" cell and casts each row's DataBoundItem to ClsASLottiTestata. The two
 * ElaboraLotti* methods count the checked rows and ask for confirmation. They then clear the
 * message list, call the send routine, reload the grid and show every message in the list as one
 * error text. While packages or documents are sent, objUtility_ElaborazioneStato receives the
 * progress events and updates the progress bar and TxtLogging.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.RadDock;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI.Data;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;


namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {

        /// <summary>
        /// Needs exactly one checked row. It then asks for a destination folder, reads the base
        /// folder of signed batches from the parameters, lets CopiaLotto do the copy and turns the
        /// returned text into a single message.
        /// </summary>
        private void CopiaLottiFirmati()
        {
            Int32 intRighe = 0;
            ClsASLottiTestata clsLotto = null;

            // The wait cursor is put back in the finally block, so every early return and every
            // exception restores the default cursor.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Controllo se la griglia può andare in modalità Sola Lettura
                this.grdLottiGestione.EndEdit();

                // Controlli richiesta OPERAZIONE
                foreach (GridViewRowInfo row in this.grdLottiGestione.Rows)
                {
                    // A row counts as checked only when the cell value is neither null nor DBNull
                    // and converts to true; the DBNull test keeps Convert.ToBoolean from throwing
                    // on an empty database value.
                    if (row.Cells["Seleziona"].Value != null)
                    {
                        if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                        {
                            // clsLotto keeps the batch of the last checked row reached, so when
                            // exactly one row is checked it is that row's batch.
                            clsLotto = (ClsASLottiTestata)row.DataBoundItem;
                            intRighe++;
                            // The scan stops at the second checked row, because the count only has
                            // to tell zero, one or more than one apart.
                            if (intRighe > 1)
                                break;
                        }
                    }
                }

                if (intRighe == 0)
                {
                    ClsException.GestException(enumErrore.ASSelezLottoOpCopiaFirmati);
                    return;
                }
                else if (intRighe > 1)
                {
                    ClsException.GestException(enumErrore.ASLottoSelezionatoUno);
                    return;
                }

                // Cancelling the folder dialog ends the operation without any message.
                if (folderBrowserDialog1.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                    return;

                String strPath = folderBrowserDialog1.SelectedPath;

                // Leggo la cartella di Gestione dal parametro  
                String strReturn = "";
                // A non-empty strReturn means the parameter could not be read; that text is shown
                // as the error and nothing is copied.
                String pathBaseLottiFirmati = ClsASFDParametri.getCartellaBaseLottiFirmati(out strReturn);
                if (strReturn != string.Empty)
                {
                    ClsException.GestException(strReturn, enumErrorType.ERRORE, "CopiaLottiFirmati");
                    return;
                }
                else
                {
                    String MsgRep = "";
                    if (clsLotto != null)
                    {
                        // MsgRep goes in empty, so the returned text holds at most the one message
                        // CopiaLotto appends for this batch.
                        MsgRep = CopiaLotto(strPath, pathBaseLottiFirmati, MsgRep, clsLotto);
                    }

                    // Empty only when CopiaLotto appended nothing, which happens when the batch
                    // has no Codice or is not in state "F". Any text but the copy's success line
                    // (missing source folder, existing destination, failed copy) is shown as the
                    // error; the success line leads to the completion message.
                    if (string.IsNullOrEmpty(MsgRep))
                    {
                        MsgRep = clsErrori.GetErrorDescription(enumErrore.ASLottoFirmatiNonPresenti);
                        ClsException.GestException(MsgRep, enumErrorType.ERRORE, "CopiaLottiFirmati");
                    }
                    else if (MsgRep != clsErrori.GetErrorDescription(enumErrore.ASLottoCopiatoOk, new String[] { clsLotto.CodDescrittivo }))
                    {
                        ClsException.GestException(MsgRep, enumErrorType.ERRORE, "CopiaLottiFirmati");
                    }
                    else
                    {
                        // Messaggio di termine visto che non sono stati sollevati errori
                        ClsException.GestException(enumErrore.ASLottiOpDone, enumErrorType.INFORMAZIONE);
                    }

                }

                return;

            }
            catch (Exception ex)
            {
                // Any exception, including one from the dialog or the parameter read, is shown as
                // its full text instead of being thrown further.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CopiaLottiFirmati");
                return;
            }
            finally
            {
                clsLotto = null;
                Cursor.Current = Cursors.Default;
            }

        }

        /// <summary>
        /// Appends exactly one message to MsgRep when the batch has a Codice and state "F", and
        /// returns MsgRep unchanged otherwise. For CodDescrittivo "A12" the source is the base
        /// folder plus "\Lotto_A12" and the destination is the chosen folder plus "\Lotto_A12".
        /// </summary>
        private static string CopiaLotto(String strPathDest, string pathBaseLottiFirmati, String MsgRep, ClsASLottiTestata clsLotto)
        {
            if (clsLotto != null)
            {
                if (clsLotto.Codice.HasValue && clsLotto.Stato == "F")
                {
                    String NomeCartellaDaCopiare = "Lotto_" + clsLotto.CodDescrittivo;
                    String strPathSource = pathBaseLottiFirmati + "\\" + NomeCartellaDaCopiare;

                    if (!ClsGestoreFiles.EsistenzaCartella(strPathSource, false))
                    {
                        // A missing source folder yields a message naming the batch and the path
                        // it looked for; no copy is tried.
                        MsgRep = MsgRep + clsErrori.GetErrorDescription(enumErrore.ASCopiaFirmatiCartellaDaCopiareInesistente, new String[] { clsLotto.CodDescrittivo, strPathSource });
                    }
                    else
                    {
                        String strPathDestination = strPathDest + "\\" + NomeCartellaDaCopiare;

                        //Se esiste già una cartella con lo stesso nome di quella da copiare (Lotto_XXX utente stà ricopiando mentre questa già esiste) 
                        if (ClsGestoreFiles.EsistenzaCartella(strPathDestination, false))
                        {
                            // An existing destination folder is never overwritten: the batch is
                            // skipped with a message naming the existing path.
                            MsgRep = MsgRep + clsErrori.GetErrorDescription(enumErrore.ASCopiaFirmatiCartellaDaCopiareEsistente, new String[] { clsLotto.CodDescrittivo, strPathDestination });
                        }
                        else
                        {
                            String strErrore = "";
                            // When CopiaDirectory returns false, it fills strErrore and that text
                            // becomes part of the error message for the batch.
                            if (ClsGestoreFiles.CopiaDirectory(strPathSource, strPathDestination, true, ref strErrore, false))
                            {
                                MsgRep = MsgRep + clsErrori.GetErrorDescription(enumErrore.ASLottoCopiatoOk, new String[] { clsLotto.CodDescrittivo });
                            }
                            else
                            {
                                MsgRep = MsgRep + clsErrori.GetErrorDescription(enumErrore.ASLottoErroreCopia, new String[] { clsLotto.CodDescrittivo, strErrore });
                            }
                        }
                    }
                }
            }

            return MsgRep;
        }

        /// <summary>
        /// Only INVIO selects the confirmation text for sending signed batches; every other value
        /// of tipoElaborazione gets the text for reprocessing batches in error.
        /// </summary>
        private void ElaboraLottiSelezionati(enumTipoElaborazioneLotti tipoElaborazione)
        {
            Int32 intRighe = 0;
            // FINALMESSAGE is used for the checks and the confirmation below, which run before any
            // batch is touched.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FINALMESSAGE;
            ClsException.AzzeraListaMessaggiErrore();

            // Controllo se la griglia può andare in modalità Sola Lettura
            this.grdLottiGestione.EndEdit();

            // Controlli richiesta OPERAZIONE
            foreach (GridViewRowInfo row in this.grdLottiGestione.Rows)
            {
                if (row.Cells["Seleziona"].Value != null)
                {
                    if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                    {
                        intRighe++;
                    }
                }
            }

            // Unlike CopiaLottiFirmati, every checked row is counted, and the total is shown in
            // the confirmation question.
            if (intRighe == 0)
            {
                ClsException.GestException(enumErrore.NoSelezione, enumErrorType.INFORMAZIONE);
                return;
            }

            if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
            {
                // Answering NO returns before the message type is changed and before anything is
                // sent.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ASSiNoInviaLottiFirmati, new string[] { intRighe.ToString() }) == DialogResultBF.NO)
                    return;
            }
            else
            {
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ASSiNoElaboraLottiInErrore, new string[] { intRighe.ToString() }) == DialogResultBF.NO)
                    return;
            }

            // The message list is cleared right before the send and read back after the reload, so
            // the final error shows only the messages raised in between.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.CICLEMESSAGE;
            ClsException.AzzeraListaMessaggiErrore();

            //  Invio i lotti
            InvioLottiFenberia(tipoElaborazione);

            // Ricarico la pagina
            ReloadGrid();

            List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
            if (listaErrori != null && listaErrori.Count > 0)
            {
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FINALMESSAGE;
                // Each collected message goes on its own line in one error, shown with
                // FINALMESSAGE.
                ClsException.GestException(string.Join(Environment.NewLine, listaErrori.Select(x => x.Descrizione.ToString()).ToArray()), enumErrorType.ERRORE, "ElaboraLottiSelezionati");
            }
        }

        /// <summary>
        /// Works like ElaboraLottiSelezionati but always sends through InvioLottiPdV with one fixed
        /// confirmation text. Before the final error is shown, it also writes the collected
        /// messages to the processing log file.
        /// </summary>
        private void ElaboraLottiSelezionatiPdV()
        {
            Int32 intRighe = 0;
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FINALMESSAGE;
            ClsException.AzzeraListaMessaggiErrore();

            // Controllo se la griglia può andare in modalità Sola Lettura
            grdLottiGestione.EndEdit();

            foreach (GridViewRowInfo row in grdLottiGestione.Rows)
            {
                if (row.Cells["Seleziona"].Value != null)
                {
                    if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                    {
                        intRighe++;
                    }
                }
            }

            if (intRighe == 0)
            {
                ClsException.GestException(enumErrore.NoSelezione, enumErrorType.INFORMAZIONE);
                return;
            }

            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ASSiNoInviaLotti, new string[] { intRighe.ToString() }) == DialogResultBF.NO)
                return;

            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.CICLEMESSAGE;
            ClsException.AzzeraListaMessaggiErrore();

            //  Invio i lotti
            InvioLottiPdV();

            // Ricarico la pagina
            ReloadGrid();

            List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
            if (listaErrori != null && listaErrori.Count > 0)
            {
                // The log file is written before the message box, so it exists even if the user
                // just dismisses the error.
                ScriviFileLog_ElaborazioneLotti(listaErrori, false);

                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FINALMESSAGE;
                ClsException.GestException(string.Join(Environment.NewLine, listaErrori.Select(x => x.Descrizione.ToString()).ToArray()), enumErrorType.ERRORE, "ElaboraLottiSelezionatiPdV");
            }
        }


        /// <summary>
        /// Has no EndEdit, count or confirmation of its own. Each checked row goes to
        /// InvioDocumentiDocEasy on its own, and a row that fails there only ends that call, so the
        /// loop moves on to the next row.
        /// </summary>
        private void InvioLottiDocEasy()
        {
            OpenTextLog();

            // Invio i Lotti
            foreach (GridViewRowInfo row in grdLottiGestione.Rows)
            {
                if (row.Cells["Seleziona"].Value != null)
                {
                    if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                    {
                        InvioDocumentiDocEasy(row);
                    }
                }
            }

        }



        /// <summary>
        /// Progress handler shared by the package and document sends. It sets the bar maximum to
        /// the event's total and the bar value to the processed count, then appends the phase
        /// description and a separator line to TxtLogging.
        /// </summary>
        private void objUtility_ElaborazioneStato(object sender, EventArgs e)
        {
            String descrizioneFase = null;
            Int32 totale = 0;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                totale = ((EventArgsElaborazione)e).TotaleDaElaborare;
                descrizioneFase = ((EventArgsElaborazione)e).DescrizioneFase;

                // Maximum is only reassigned when the total changes.
                if (prBarElaborazione.Maximum != totale)
                    prBarElaborazione.Maximum = totale;

                prBarElaborazione.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                prBarElaborazione.Text = descrizioneFase;

                // For phase "Firma" with 3 of 10 processed, the bar reads "Firma Elaborazione  3
                // di 10"; with a total of 0 only the phase text is shown.
                if (prBarElaborazione.Maximum > 0)
                    prBarElaborazione.Text = prBarElaborazione.Text + " Elaborazione  " + prBarElaborazione.Value1.ToString() + " di " + prBarElaborazione.Maximum.ToString();

            }
            catch
            {
                // Reached when e is not an EventArgsElaborazione and the cast throws;
                // descrizioneFase then stays null, so the log line written below is only the
                // separator.
                prBarElaborazione.Text = "Non è possibile visualizzare lo stato di avanzamento";
            }

            if (TxtLogging != null)
            {
                // controlla se e' un tread diverso
                if (TxtLogging.InvokeRequired)
                {
                    // Invoke runs the append on the thread that owns TxtLogging when the event
                    // arrives from another thread.
                    TxtLogging.Invoke(new Action(() =>
                    {
                        TxtLogging.AppendText(descrizioneFase + Environment.NewLine + "----------------------------------------" + Environment.NewLine + Environment.NewLine);
                    }));
                }
                else
                {
                    if (!TxtLogging.IsDisposed)
                    {
                        TxtLogging.AppendText(descrizioneFase + Environment.NewLine + "----------------------------------------" + Environment.NewLine + Environment.NewLine);
                        // In this branch the code raising the event runs on the UI thread, so
                        // DoEvents lets the text box and progress bar repaint between steps.
                        Application.DoEvents();
                    }
                }
            }
        }

        /// <summary>
        /// Runs two passes over the checked rows. The first only checks states, so a batch in ERROR
        /// stops the whole send before any signing dialog opens; the second creates one package per
        /// batch with the chosen signature.
        /// </summary>
        private void InvioLottiPdV()
        {
            // Stays 0 when the new preservation mode is off, because the certificate id is only
            // read from the dialog.
            Int32 idCertificatoFirmaDigitalSign = 0;

            // Verifico se ogni elemento che si sta portando in Conservazione sia: NON IN ERRORE
            foreach (GridViewRowInfo row in grdLottiGestione.Rows)
            {
                if (row.Cells["Seleziona"].Value != null)
                {
                    if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                    {
                        ClsASLottiTestata objLotto = (ClsASLottiTestata)row.DataBoundItem;
                        // The first batch found in ERROR is named in the message and ends the
                        // method, so no package is created for any batch.
                        if (objLotto.PDA_Stato == StatoPacchettoVersato.ERROR.ToString())
                        {
                            ClsException.GestException(enumErrore.ASLottoNonInErrore, enumErrorType.INFORMAZIONE, objLotto.CodDescrittivo);
                            return;
                        }
                    }
                }
            }


            // Seleziono il certificato di Firma Digitale             
            frm_DigitaSignLogin frm = new frm_DigitaSignLogin(true, false);

            ClsDigitalSign objDigitalSign = null;
            try
            {
                // Only the new preservation mode shows the signing login dialog; otherwise a
                // ClsDigitalSign bound to this form is created directly.
                if (ClsPacchettoConservazione.bAttivaNuovaConservazione)
                {
                    frm.ShowDialog();

                    objDigitalSign = frm.objDigitalSign;
                    idCertificatoFirmaDigitalSign = frm.idCertificatoFirmaDigitalSign;

                    // Se l'utente non ha firmato esce
                    if (!frm.bChekFirmaDigitalSign)
                    {
                        ClsException.GestException(enumErrore.FD_UtenteFirmaNegata, enumErrorType.ERRORE);
                        frm.Dispose();
                        return;
                    }
                }
                else
                {
                    objDigitalSign = new ClsDigitalSign(this);
                }

                // The text log is opened only after the signature has been obtained, so cancelling
                // the login leaves it untouched.
                OpenTextLog();

                foreach (GridViewRowInfo row in this.grdLottiGestione.Rows)
                {
                    if (row.Cells["Seleziona"].Value != null)
                    {
                        if (row.Cells["Seleziona"].Value != System.DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value) == true)
                        {
                            Cursor.Current = Cursors.WaitCursor;

                            ClsASLottiTestata origLotto = (ClsASLottiTestata)row.DataBoundItem;

                            // A return inside this loop stops the rest of the batches, but
                            // packages already created stay as they are and the finally block
                            // still resets the status bar.
                            if (!origLotto.Codice.HasValue)
                            {
                                ClsException.GestException(enumErrore.ASIdMancante, enumErrorType.INFORMAZIONE);
                                return;
                            }

                            if (origLotto.PDA_Stato == StatoPacchettoVersato.ERROR.ToString())
                            {
                                ClsException.GestException(enumErrore.ASLottoNonInErrore, enumErrorType.INFORMAZIONE, origLotto.CodDescrittivo);
                                return;
                            }

                            String strRepErrore = string.Empty;

                            bool blnUltima_Fase = false; // false -> genero il pacchetto ma NON eseguo sulle fasi 2, 3, 4 e 5
                            bool blnPregressi = true; // recupera anche i documenti storicizzati
                            // The status bar is set to the partial-phase mode before each package.
                            SetStatusBar(blnUltima_Fase, blnPregressi);

                            // Removing the handler before adding it keeps a single subscription on
                            // ClsPacchettoConservazione, although this runs once per batch and
                            // each time the method is called, so each progress event is handled
                            // once.
                            ClsPacchettoConservazione.OnElaborazioneStato -= new EventHandler<Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione>(objUtility_ElaborazioneStato);
                            ClsPacchettoConservazione.OnElaborazioneStato += new EventHandler<Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione>(objUtility_ElaborazioneStato);

                            // A false result fills strRepErrore; the error is reported for this
                            // batch and the loop goes on with the next one.
                            if (ClsPacchettoVersamento.Crea(origLotto.Codice.Value, objDigitalSign, idCertificatoFirmaDigitalSign, frm.bApplicaMarcheTemporali, ref strRepErrore))
                            {
                                ClsException.GestException(enumErrore.ASCreaPacchettoOk, enumErrorType.INFORMAZIONE);
                            }
                            else
                            {
                                ClsException.GestException(strRepErrore, enumErrorType.ERRORE, "InvioLottiPdV");
                            }

                            origLotto = null;
                        }
                    }
                }

                if (objDigitalSign != null)
                    frm.Dispose();

                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InvioLottiPdV");
                return;
            }
            finally
            {
                objDigitalSign = null;
                frm.Dispose();

                // The finally block switches the status bar back to the mode that shows all
                // phases, whatever way the method ended.
                bool blnUltima_Fase = true; // visualizza la progress bar fino al completamento di tutte le fasi (Apposizione Marche, Salvataggio Pacchetto e Spostamento Doc in Storico)
                bool blnPregressi = true; // recupera anche i documenti storicizzati
                SetStatusBar(blnUltima_Fase, blnPregressi);

                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Checks the batch step by step and stops at the first failure with its own message:
        /// Codice present, not in ERROR when in state "C", document type enabled, state "C", at
        /// least one document, company code, not sent yet, credentials, company record and VAT
        /// number. After the user confirms, it sends the documents and updates the batch.
        /// </summary>
        private void InvioDocumentiDocEasy(Telerik.WinControls.UI.GridViewRowInfo row)
        {
            String strRepErrore = string.Empty;

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                ClsASLottiTestata origLotto = (ClsASLottiTestata)row.DataBoundItem;

                if (!origLotto.Codice.HasValue)
                {
                    ClsException.GestException(enumErrore.ASIdMancante, enumErrorType.ERRORE);
                    return;
                }

                // The batch gets this form as senderPerGestore before any of its later calls run.
                origLotto.senderPerGestore = this;

                if (origLotto.Stato == "C")
                {
                    if (origLotto.PDA_Stato == StatoPacchettoVersato.ERROR.ToString())
                    {
                        ClsException.GestException(enumErrore.ASLottoNonInErrore, enumErrorType.ERRORE, origLotto.CodDescrittivo);
                        return;
                    }
                }


                // With no TipoDocumento, .Value throws InvalidOperationException, which the catch
                // below reports as an error.
                TestaTipoDocumento objTestaTipoDoc = TestaTipoDocumento.GetByPk(origLotto.TipoDocumento.Value);
                if (!objTestaTipoDoc.flgDocEasy)
                {
                    ClsException.GestException(enumErrore.ASDocEasyAbilitato, enumErrorType.ERRORE, origLotto.CodDescrittivo);
                    return;
                }

                // Together with the check above, only a batch in state "C" whose package state is
                // not ERROR gets past this point.
                if (origLotto.Stato != "C")
                {
                    ClsException.GestException(enumErrore.ASInviaLottoNonFirmatiDocEasy, enumErrorType.ERRORE, origLotto.CodDescrittivo);
                    return;
                }

                List<Documento> documentiDaInviare = new List<Documento>();

                // A null list and an empty list both mean the batch has no documents and give the
                // same message.
                documentiDaInviare = ClsASLottiTestata.GetDocumentiPerLotto(origLotto.Codice.Value);
                if (documentiDaInviare == null)
                {
                    ClsException.GestException(enumErrore.ASNoDocumentiInLotto, enumErrorType.ERRORE);
                    return;
                }
                else
                {
                    if (documentiDaInviare.Count == 0)
                    {
                        ClsException.GestException(enumErrore.ASNoDocumentiInLotto, enumErrorType.ERRORE);
                        return;
                    }
                }

                // Determino l'azienda dal lotto
                if (String.IsNullOrEmpty(origLotto.CodiceAnagraficaDittaZalveNix))
                {
                    ClsException.GestException(enumErrore.ASAziendaAssegnataDocEasyMancante, enumErrorType.ERRORE);
                    return;
                }

                // E' già stato inviato a DocEasy
                if (!String.IsNullOrEmpty(origLotto.StatoDocEasy))
                {
                    // A non-empty StatoDocEasy blocks any further send of the batch.
                    ClsException.GestException(enumErrore.ASLottoGiaInviatoDocEasy, enumErrorType.ERRORE);
                    return;
                }

                // Carico l'azienda    
                ClsFE_Parametri objCredenziali = ClsFE_Parametri.GetByPk(origLotto.CodiceAnagraficaDittaZalveNix);
                if (objCredenziali == null)
                {
                    ClsException.GestException(enumErrore.AzFENonTrovato, enumErrorType.ERRORE);
                    return;
                }

                // Both the user and the password must be present; one without the other still
                // stops the send.
                if (String.IsNullOrEmpty(objCredenziali.UtenteDocEasyApi) || String.IsNullOrEmpty(objCredenziali.PasswordDocEasyApi))
                {
                    ClsException.GestException(enumErrore.ASAziendaCredenzialiMancanti, enumErrorType.ERRORE);
                    return;
                }

                //Carico i dati legati all'azienda client
                ClsASZalveNixAnagrafiDitte zalveNixAnagrafiDitte = ClsASZalveNixAnagrafiDitte.GetByPk(origLotto.CodiceAnagraficaDittaZalveNix);
                if (zalveNixAnagrafiDitte == null)
                {
                    ClsException.GestException(enumErrore.AzFENonTrovato, enumErrorType.ERRORE);
                    return;
                }

                // A VAT number made only of spaces counts as missing.
                if (String.IsNullOrEmpty(zalveNixAnagrafiDitte.TitContab_PartitaIva.Trim()))
                {
                    ClsException.GestException(enumErrore.ASAziendaPartitaIvaMancante, enumErrorType.ERRORE);
                    return;
                }

                // The question shows the number of documents in the batch, not the number of
                // batches.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.FE_InviaDatiAdArubaOptions, new String[] { documentiDaInviare.Count.ToString() }) == DialogResultBF.NO)
                {
                    return;
                }


                // A new sender is created for each batch, so the progress handler added below is
                // attached only to this instance.
                SelmeNix.doceasy objDocEasy = new SelmeNix.doceasy();
                Int32 intInviati = 0;

                Cursor.Current = Cursors.WaitCursor;


                String strStatoDocEasy = "";

                bool blnUltima_Fase = false; // non deve mostrare che rimane solo l'ultima fase visto come viene aggiamata la progress bar
                bool blnPregressi = false; // non recupero anche i documenti storicizzati visto che vengono presi dalla lotti
                SetStatusBar(blnUltima_Fase, blnPregressi);

                objDocEasy.OnElaborazioneStato += new EventHandler<Lanveren.BusinessObject.GestoreFramework.EventArgsElaborazione>(objUtility_ElaborazioneStato);

                objDocEasy.DocEasy_InvioDocumenti(documentiDaInviare, objTestaTipoDoc, ref intInviati,
                                                   origLotto.CodiceAnagraficaDittaZalveNix, ref strRepErrore, ref strStatoDocEasy);

                // An empty strRepErrore after the call is taken as success; only then is the batch
                // updated.
                if (string.IsNullOrEmpty(strRepErrore))
                {
                    // Aggiorno lo stato del Lotto
                    if (intInviati > 0)
                    {
                        // When nothing was sent, StatoDocEasy stays empty, so the check above
                        // still allows a later send of the batch. ScartiDocEasy is set and saved
                        // in either case.
                        origLotto.StatoDocEasy = "INVIATO";
                    }
                    origLotto.ScartiDocEasy = strStatoDocEasy;
                    origLotto.Update();

                    // Shows the batch code and the number of documents sent.
                    ClsException.GestException(enumErrore.ASLottoDocEasyOk, enumErrorType.ERRORE, new[] { origLotto.CodDescrittivo, intInviati.ToString() });
                }
                else
                {
                    ClsException.GestException(strRepErrore, enumErrorType.ERRORE, "DocEasy_InvioDocumenti");
                }


                // Azzero il filtro
                FiltroCodLotti = null;

                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InvioDocumentiDocEasy");
                return;
            }
            finally
            {
                // This finally block also runs for the early returns before SetStatusBar(false,
                // false), so the status bar always ends in the mode that includes stored documents
                // and then gets reset.
                bool blnUltima_Fase = false; // non deve mostrare che rimane solo l'ultima fase visto come viene aggiamata la progress bar
                bool blnPregressi = true; // recupera anche i documenti storicizzati
                SetStatusBar(blnUltima_Fase, blnPregressi);
                ResetStatusBar();

                Cursor.Current = Cursors.Default;
            }
        }


    }
}
