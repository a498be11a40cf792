/*
 * Runs the viewer form's button handlers and keeps the check-in/check-out lock on the current
 * document (docCorrente) in step with the database and the viewer control.
 * LetturaParametriConcorrenza reads the logged user and the parameters. It fills the shared fields
 * IsModuloCheckInOutAbilitato, IsModuloCheckInOutAbilitato_FileGrafici, utenteFileEstratto and
 * pathCartellaEstratti, which InserisciConcorrenzadb, EliminaConcorrenzadb,
 * ImpostaIconaStatoEstrazione and the archive handlers then read. Taking a lock writes the user,
 * current time and folder onto the document and persists them with AggiornaEstrazioneFile.
 * Releasing writes empty values and a 1900-01-01 date, after which ImpostazioneUI leaves edit mode
 * and reloads the document. Other handlers acquire from the scanner, load dropped files, associate
 * the document to a lot, show or hide protocol buttons and reserve a placeholder protocol number
 * by advancing the yearly counter.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Windows.Forms;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Vintasoft.Imaging;
using Vintasoft.Imaging.UI;
using Lanveren.BusinessObject.ScannerTwain;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Il form principale del Visualizzatore, un RadForm
    /// </summary>
    public partial class frm_Visualizzatore : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {

        #region Click dei bottoni
        /// <summary>
        /// Gestisce il click sul pulsante di associazione al Lotto di Fatture Passive
        /// </summary>
        private void btnAssociaFileCorrenteaLotto_Click(object sender, EventArgs e)
        {
            try
            {
                // Filled through out by InsertIntoLotto and shown only when the insert fails.
                string errore = "";
   
                // Guards run in order: with no document there is nothing to associate, and a
                // read-only permission stops the change before any insert is attempted.
                if (docCorrente is null)
                {
                    Utility.ClsException.GestException(enumErrore.EER_NESSUN_DOCUMENTO_SELEZIONATO);
                    return;
                }

                if (docCorrente.PermessoDoc == Utility.ClsStrutture.enumPermessi.READ_ONLY)
                {
                    Utility.ClsException.GestException(enumErrore.EER_ECCEZZIONE_PERMESSI_DOC);
                    return;
                }

                // On failure the message returned in errore is reported under the handler's name.
                // On success a fixed message is shown and VisualizzaInfoFile refreshes the file
                // information so the new association appears.
                if(!docCorrente.InsertIntoLotto(out errore))
                {
                    Utility.ClsException.GestException(errore, Utility.enumErrorType.ERRORE, "btnAssociaFileCorrenteaLotto_Click");
                }
                else
                {
                    Utility.ClsException.GestException(enumErrore.EER_MESSAGGIO_ASSOCIAZIONE_LOTTO, Utility.enumErrorType.ERRORE);
                    VisualizzaInfoFile();
                }
            }
            catch (Exception ex)
            {
                // Any exception is reported as text with the handler name, so a failure never
                // leaves this click handler.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAssociaFileCorrenteaLotto_Click");
            }
        }

        /// <summary>
        /// Gestisce il click sul calibro dove la lente diventa un vetro, aprendo il browser del Lotto per copiare il file corrente 
        /// </summary>
        private void btnInLotto_Click(object sender, EventArgs e)
        {
            // The finally block resets the cursor, so it is restored whether the form opens, the
            // user lacks rights or an exception occurs.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ClsSecurity securityClass = new ClsSecurity(null);
                // Either of the two modules is enough. A user enabled for neither gets no form and
                // no message.
                if (securityClass.IsUtenteAbilitatoModulo(Utility.ClsStrutture.enumModuli.GestioneFatture) || securityClass.IsUtenteAbilitatoModulo(Utility.ClsStrutture.enumModuli.GestioneAssociazioneDoc))
                {
                    // The clicked button's Tag is passed to frm_lotti as a string. The form is
                    // shown non-modally, so this handler returns at once and the cursor goes back
                    // to default.
                    frm_lotti frmLotti = new frm_lotti(((RadButton)sender).Tag.ToString());
                    frmLotti.Show();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnInLotto_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Gestisce il click sull'acquisizione dei documenti da scanner
        /// </summary>
        private void btnAcquisisciDocumenti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A new Scanner is created on each click, and the completion handler is subscribed
                // before Acquisisci so the scanned files reach _scanner_ScanCompleted.
                Scanner scanner = new Scanner();
                scanner.ScanCompleted += _scanner_ScanCompleted;
                // The source folder starts empty and takes the user's CartellaSorgente when
                // GetUtente finds the login. Non-blank search text then overrides both. Example:
                // with a stored folder and txtRicerca holding "  X  ", the scanner receives "X".
                var codUtente = ClsFramework.Login.ToString();
                var uteLogin = new ClsUtenti();
                var cartellaSorgente = string.Empty;
                // GetUtente writes the loaded user back into the same variable through out.
                if (uteLogin.GetUtente(codUtente, out uteLogin))
                {
                    cartellaSorgente = uteLogin.CartellaSorgente;
                }
                // se c'è un testo inserito lo passo come parametro, altrimenti apro il path salvato setup
                if (txtRicerca.Text.Trim() != string.Empty)
                {
                    cartellaSorgente = txtRicerca.Text.Trim();
                }
                // The MDI parent is handed to the scanner together with the chosen folder.
                scanner.Acquisisci(this.MdiParent, cartellaSorgente);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAcquisisciDocumenti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Raised by the scanner when acquisition ends. A null argument or an empty file list
        /// leaves the current list and view untouched.
        /// </summary>
        void _scanner_ScanCompleted(object sender, System.EventArgs e)
        {
            if (e != null)
            {
                // A direct cast, so arguments of another type throw here, and this method has no
                // catch.
                ScannerEventArgs se = (ScannerEventArgs)e;
                if (se.ScannerFiles.Count > 0)
                {
                    // The folder list is replaced, not appended to, so files from a previous
                    // folder are dropped. Each scanned path serves as both name and full path and
                    // is marked as a local file.
                    ElencoFilesCartella = null;
                    ElencoFilesCartella = new List<ClsTipoFileCartellaSorgente>();
                    for (int i = 0; i < se.ScannerFiles.Count; i++)
                    {
                        ElencoFilesCartella.Add(new ClsTipoFileCartellaSorgente()
                        {
                            Tipo = EnumTipoFileCartellaSorgente.FILE_LOCALE,
                            NomeFile = se.ScannerFiles[i],
                            Percorso = se.ScannerFiles[i],
                        }); ;
                    }

                    // The total shows the new count and the position box is set to 1 before the
                    // first document is loaded and the list view rebuilt, so counter, viewer and
                    // list agree.
                    lblTotDocumenti.Text = ElencoFilesCartella.Count.ToString();
                    txtIdDocumentoCorrente.Text = 1.ToString();
                    CaricaPrimoDocumento();
                    CaricaListView();
                }
            }
        }
        #endregion

        #region Concorrenza

        /// <summary>
        /// Legge i parametri di attivazione Pkj check in ochechout 
        /// </summary>
        private void LetturaParametriConcorrenza()
        {
            // Se non è il docbase esco dalla procedura
            if (Tag != null)
            {
                // A null Tag passes this check. Only a non-null Tag other than "DOC_BASE" skips
                // the whole setup.
                if (Tag.ToString() != "DOC_BASE")
                {
                    return;
                }
            }

            // In SDK mode with an SDK document loaded, the setup is skipped, and the check-in/out
            // fields keep whatever values they already had.
            if (bSdk)
            {
                if (docSDK != null)
                {
                    // Le modifiche del documento sdk non vengono salvate su db.
                    return;
                }
            }

            // The local user folder reaches the viewer control even when the user lookup below
            // fails or check-in/out is off.
            pathCartellaLocaleUtente = Lanveren.BusinessObject.GestoreFramework.ClsFramework.PATH_LOCAL_USER;
            ucVisualizzatore.PathCartellaLocaleUtente = pathCartellaLocaleUtente;

            var uteLoggato = new ClsUtenti();
            // If the user cannot be loaded or the check-in/out parameter is off, this call leaves
            // IsModuloCheckInOutAbilitato and the other lock fields untouched.
            if (uteLoggato.GetUtente(ClsFramework.Login, out uteLoggato))
            {
                // Se attivo il check in e check out
                if (ClsParametri.getControlloCheckInOut())
                {
                    // si controlla se l'utente ha una cartella estratti predefinita
                    if (string.IsNullOrEmpty(uteLoggato.CartellaEstratti))
                    {
                        // Per poter eseguire le pkj è necessario configurare il percorso di estrazione
                        if (bSdk)
                        {
                            // A missing extraction folder is reported but does not block the
                            // setup. SDK mode records it with AddErrore and the form shows it with
                            // GestException. In both cases execution continues and the fallback
                            // below applies.
                            Utility.ClsException.AddErrore(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERE_CARTELLA_ESTRATTIPKJ), "LetturaParametriConcorrenza");
                        }
                        else
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.ERE_CARTELLA_ESTRATTIPKJ, Utility.enumErrorType.ERRORE);
                        }
                      
                    }
                    // utenza check in check out attiva
                    IsModuloCheckInOutAbilitato = true;
                    // The graphic-files flag is read separately. InserisciConcorrenzadb and
                    // btnArchiviaFile_Click use it for documents that cannot be downloaded.
                    IsModuloCheckInOutAbilitato_FileGrafici = ClsParametri.getControlloCheckInOut_FileGrafici();
                    // The login stored here is later written onto the document as lock owner.
                    utenteFileEstratto = uteLoggato.Login;

                    // Fallback: with no personal extraction folder, extracted files go to the
                    // local user folder. Example: an empty CartellaEstratti makes
                    // pathCartellaEstratti equal to PATH_LOCAL_USER.
                    if (string.IsNullOrEmpty(uteLoggato.CartellaEstratti))
                    {
                        pathCartellaEstratti = pathCartellaLocaleUtente;
                    }
                    else
                    {
                        pathCartellaEstratti = uteLoggato.CartellaEstratti;
                    }

                    // The viewer control gets the same flag, owner and folder that the lock record
                    // uses.
                    ucVisualizzatore.IsAbilitatoCheckInOut = IsModuloCheckInOutAbilitato;
                    ucVisualizzatore.UtenteFileEstratto = utenteFileEstratto;
                    ucVisualizzatore.PathCartellaEstratti = pathCartellaEstratti;
                }
            }
        }

        /// <summary>
        /// Inserisce utente,data e path estrattopkj in db
        /// </summary>
        private void InserisciConcorrenzadb()
        {
            // se attivo il check in e check out
            if (IsModuloCheckInOutAbilitato)
            {
                // The viewer is marked as editing even when no download or lock happens below.
                ucVisualizzatore.IsModifica = true;
                // The download runs only for a downloadable document that is not already locked.
                // An existing lock skips both the download and the lock write.
                if (ucVisualizzatore.IsDocScaricabile && !docCorrente.IsLockFileEstratto)
                {
                    string PKJ_OpenInModifica = string.Empty;
                    // A PKJ_OpenInModifica value of "N" (any case) keeps the downloaded file from
                    // opening for editing. An empty or different value leaves IsApriDocModifica as
                    // it was.
                    ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PKJ_OpenInModifica, ClsFramework.CodiceDitta, ClsFramework.Login, out PKJ_OpenInModifica);
                    if(!string.IsNullOrEmpty(PKJ_OpenInModifica) && PKJ_OpenInModifica.ToString().ToUpper() == "N")
                    {
                        ucVisualizzatore.IsApriDocModifica = false;
                    }
                    // IsLocalUserDownload is cleared before the download. IconaDocStatoLock_Click
                    // sets the same pair of flags before the same call.
                    ucVisualizzatore.IsLocalUserDownload = false;
                    ucVisualizzatore.ScaricaDocumento();
                }

                // docScaricabile ma schedepassivelocali=n, adss scansionati, da importare da cartella sorgente se attivo pkj_filegrafici
                // OPPURE se è docindexable=true, ma voglio fare la pkj se ho anche il file caricato
                if ((!ucVisualizzatore.IsDocScaricabile && IsModuloCheckInOutAbilitato_FileGrafici && !docCorrente.IsLockFileEstratto) ||
                    (ucVisualizzatore.IsDocScaricabile && docCorrente.IsEsisteFileScaricato(pathCartellaEstratti) && !docCorrente.IsLockFileEstratto))
                {
                    // The lock is written in two cases. One is a non-downloadable document with
                    // graphic-file locking on. The other is a downloadable document whose file now
                    // exists in pathCartellaEstratti, so a download that left no file there takes
                    // no lock. The form field and the document flag are set together, then owner,
                    // time and folder are persisted by AggiornaEstrazioneFile.
                    IsLockFileEstratto = true;
                    docCorrente.IsLockFileEstratto = IsLockFileEstratto;
                    docCorrente.UtenteFileEstratto = utenteFileEstratto;
                    // The local clock time becomes the extraction time, later shown in the lock
                    // icon tooltip.
                    DateTime nowDate = DateTime.Now;
                    docCorrente.DataFileEstratto = nowDate;
                    docCorrente.PathCartellaEstratti = pathCartellaEstratti;
                    docCorrente.AggiornaEstrazioneFile();
                }
   
            }
        }

        /// <summary>
        /// Elimina utente,data e path estrattopkj in db
        /// </summary>
        private void EliminaConcorrenzadb()
        {
            // se attivo il check in e check out
            if (IsModuloCheckInOutAbilitato)
            {
                // Edit mode on the viewer is cleared whether or not a lock is released below.
                ucVisualizzatore.IsModifica = false;

                // Se l'utente loggato e il proprietario dell'estratto
                if (docCorrente != null && docCorrente.UtenteFileEstratto != null)
                {
                    // Release needs a real extraction date (a 1900-01-01 date, compared as a short
                    // date string, means none), the login matching the owner case-insensitively,
                    // and the lock flag on. Example: owner "User1" and login "user1" match.
                    if (Convert.ToDateTime(docCorrente.DataFileEstratto).ToShortDateString() != "01/01/1900" &&
                        ClsFramework.Login.ToLower() == docCorrente.UtenteFileEstratto.ToLower()
                        && docCorrente.IsLockFileEstratto)
                    {

                        // These are the "no extraction" values: no lock, empty owner and folder,
                        // and the 1900-01-01 sentinel date that the check above treats as empty.
                        IsLockFileEstratto = false;
                        docCorrente.IsLockFileEstratto = false;
                        docCorrente.UtenteFileEstratto = string.Empty;
                        docCorrente.DataFileEstratto = new DateTime(1900, 01, 01, 0, 0, 0, 0);
                        docCorrente.PathCartellaEstratti = string.Empty;
                        // The download path is set to the file name inside the extraction folder
                        // before AggiornaEstrazioneFile persists the cleared fields.
                        docCorrente.PathCompletoFileDowload = pathCartellaEstratti + "\\" + docCorrente.getNomeFile();
                        docCorrente.AggiornaEstrazioneFile();
                    }
                }
            }
        }

        /// <summary>
        /// Se estrae un documento lo visualizzo in view mode
        /// </summary>
        private void ImpostazioneUI()
        {
            if (IsModuloCheckInOutAbilitato)
            {
                if (docCorrente != null)
                {
                    // Edit mode is dropped and the buttons refreshed before the reload, so the
                    // reloaded document opens in view mode.
                    bInModifica = false;
                    AbilitazionePulsanti();
                    // The document is found in listaDocumenti by category and id and reloaded from
                    // that entry, so the view reflects the stored lock state.
                    int indice = ClsFunzioni.GetIndex(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento));
                    CaricaDocumento(listaDocumenti[indice].idCategoria, listaDocumenti[indice].idDocumento, indice);
                }
            }
        }

        /// <summary>
        /// Controlla se attivita il salvataggio dell'intera cartella se siamo in scanner 
        /// </summary>
        private void ImpostaIconaSalvaInteraCartella()
        {
            // Controlla se devo attivare il parametro, sono nello scanner e corretto
            string attivaSalvaIntera = string.Empty;
            // The checkbox is hidden by default. It is shown only when SCA_AttivaSalvaIntera is
            // "S" (any case) and chkMantieniFile is visible, so the option appears only where that
            // checkbox does.
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.SCA_AttivaSalvaIntera, ClsFramework.CodiceDitta, ClsFramework.Login, out attivaSalvaIntera);
            chkSalvaCartellaIntera.Visible = false;
            if (!string.IsNullOrEmpty(attivaSalvaIntera) && attivaSalvaIntera.ToString().ToUpper() == "S")
            {
                if (chkMantieniFile.Visible)
                {
                    chkSalvaCartellaIntera.Visible = true;
                }
            }
        }

        /// <summary>
        /// Se il documento e in visione mostro l'icona alla categoria e documento 
        /// </summary>
        private void SetDocumentiInVisione()
        {
            if (docCorrente == null)
            {
                // No document hides the button.
                btnDocumentiInVisione.Visible = false;
                return;
            }

            if (docCorrente.IdCategoria != null)
            {
                bool isNotificaUtenti = false;
                // When the loaded category is the document's, its notification count decides;
                // otherwise the static visibility check on the document's category is used.
                if (clsCat.TestataCAT.Codice == docCorrente.IdCategoria)
                {
                    // Example: the loaded category matches and NotificheUtenti is 2, so the button
                    // is shown. With 0 the visibility is left unchanged.
                    isNotificaUtenti = clsCat.TestataCAT.NotificheUtenti > 0;
                }
                else
                {
                    // For a different category, ClsCategoria's static check is given the
                    // document's category id.
                    isNotificaUtenti = ClsCategoria.IsGestioneDocumentiVisibilita((int)docCorrente.IdCategoria);
                }

                // A false result does not hide the button; it keeps its earlier visibility. Only
                // the null-document and null-category paths hide it.
                if (isNotificaUtenti)
                {
                    btnDocumentiInVisione.Visible = true;
                }
            }
            else
            {
                btnDocumentiInVisione.Visible = false;
            }
        }

        /// <summary>
        /// Abilita l'aggiornamento degli attributi per le notifiche delle fatture elettroniche passive
        /// </summary>
        private void SetVisibilitaAggiornaAttributixNotificheFEPassive()
        {
            // The button starts disabled. It is enabled only outside edit mode, for a document
            // with a category equal to the configured notifications category. A configured id of 0
            // or less keeps it disabled for every document.
            btnAggiornaAttributixNotificheFEPassive.Enabled = false;
            if (docCorrente == null)
            {
                return;
            }

            if (docCorrente.IdCategoria != null && !bInModifica)
            {
                int idCategoriaNotifichePassive = ClsParametri.getIdCategoriaNotifichePassive();
                if (idCategoriaNotifichePassive > 0 && idCategoriaNotifichePassive == (int)docCorrente.IdCategoria)
                {
                    btnAggiornaAttributixNotificheFEPassive.Enabled = true;
                }
            }
        }
        #endregion
        #region Protocollo

        /// <summary>
        /// Gestisce la visualizzazione del ripetitore di PROTOCOLLO IMPEGNATIVO
        /// </summary>
        private void SetProtocollo()
        {
            // Both protocol buttons start hidden, and every early return below leaves them hidden.
            btnProtocollo1.Visible = false;
            btnProtocolloImp.Visible = false;
            if (docCorrente == null)
            {
                return;
            }

            // Historicized documents, and licenses without the Protocollo module, never show
            // protocol buttons.
            if (docCorrente.IsStoricizzato)
            {
                return;
            }

            if (!new ClsSecurity(this).IsModuloPresenteSuLic(Utility.ClsStrutture.enumModuli.Protocollo))
            {
                return;
            }

            // Se sono in modalità modifica
            if (bInModifica)
            {
                // Nuovo documento
                if (docCorrente.IdDocumento != 0)
                {
                    // In edit mode only a new document (IdDocumento 0) continues. Editing an
                    // existing document shows neither button.
                    return;
                }
            }

            // Protocollo Impegnativo
            if (docCorrente.IdCategoria != null)
            {
                // The category is loaded fresh by code. A category with no TipoProtocollo shows
                // neither button, and the reserve check is not even run.
                ClsCategoria catCorrente = new ClsCategoria(this);
                catCorrente.ValorizzaClasseCategoriaByCodice((int)docCorrente.IdCategoria);
                if (catCorrente.TestataCAT.TipoProtocollo != null && catCorrente.TestataCAT.TipoProtocollo != String.Empty)
                {
                    // Se siamo in presenza di un nuovo documento abbiamo 
                    // impostato il protocollo con la tipologia di riserva
                    // vediamo se è visibile il bottone di protocollo in riserva
                    SetVisibileProtocolloRiserva();

                    // Se il documento è esistente, imposto visibile il bottone di modifica protocollo
                    if (docCorrente.IdDocumento != 0)
                    {
                        // An existing document gets the edit-protocol button and the method stops
                        // here. The reserve button state set just above is kept.
                        btnProtocollo1.ButtonElement.ToolTipText = "Modifica protocollo";
                        btnProtocollo1.Visible = true;

                        return;
                    }

                    // Per un nuovo documento il pulsante di assegnazione protocollo sarà visibile
                    // se il valore del campo Numero Protocollo è 0
                    string protocolloImpegnativoSNT = "";
                    // For a new document, the assign button needs ProtocolloSNT to be exactly "S"
                    // (this comparison does not ignore case). The body field named "Numero
                    // Protocollo" must also be "0" after trimming.
                    if (ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.ProtocolloSNT, ClsFramework.CodiceDitta, ClsFramework.Login,out protocolloImpegnativoSNT))
                    {
                        if(protocolloImpegnativoSNT == "S")
                        {

                            if (docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore.Trim() == "0")
                            {
                                btnProtocollo1.ButtonElement.ToolTipText = "Assegna protocollo";
                                btnProtocollo1.Visible = true;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Mostra o meno il pulsante per il protocollo impegnativo
        /// </summary>
        private void SetVisibileProtocolloRiserva()
        {
            // After trimming and uppercasing: "N" hides the button, "T" shows it to everyone, and
            // "A" shows it only to users enabled for protocol. Any other value, "A" for a user not
            // enabled, or a failed parameter read leaves the visibility unchanged, which
            // SetProtocollo has already set to hidden.
            string eseguiProtocolloIMP = "";
            if (ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.ProtocolloImpegnativo, ClsFramework.CodiceDitta, ClsFramework.Login, out eseguiProtocolloIMP))
            {
                eseguiProtocolloIMP = eseguiProtocolloIMP.Trim().ToUpper();
                if (eseguiProtocolloIMP == "N")
                {
                    btnProtocolloImp.Visible = false;
                    return;
                }
                if (eseguiProtocolloIMP == "T")
                {
                    btnProtocolloImp.Visible = true;
                    return;
                }
                if (eseguiProtocolloIMP == "A")
                {
                    if (ClsUtenti.IsUtenteAbilitatoProtocollo())
                    {
                        btnProtocolloImp.Visible = true;
                        return;
                    }
                }
            }
        }

        #region IconaStatoEstrrazione

        /// <summary>
        /// Imposta l'icona se il file e' stato scaricato
        /// </summary>
        public void ImpostaIconaStatoEstrazione()
        {
            // All lock commands start disabled and the file menu collapsed, so each early return
            // leaves them off. Only an enabled check-in/out module makes the menu visible.
            rdmnuFile.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            cmbtnCheckIn.Enabled = false;
            cmbtnCheckIn_Next.Enabled = false;
            cmbtnUndocheckout.Enabled = false;
            IconaDocStatoLock.Visible = false;

            if (IsModuloCheckInOutAbilitato)
            {
                rdmnuFile.Visibility = Telerik.WinControls.ElementVisibility.Visible;
             
                // Bloccare il tasto di modifica per le versioni precedenti all'ultima
                // documento per ogni categoria se documento indice
                if (docCorrente != null && ClsParametri.GetRecordParametri().BloccaModificheRevisioni && docCorrente.GestisciRevisioni)
                {
                    // With revision locking on, a document whose "Ultima Revisione" value is "N"
                    // keeps the menu visible but all check-in commands disabled and no lock icon.
                    // Earlier revisions therefore cannot be checked in.
                    if (docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "N")
                    {
                        return;
                    }
                }

                if (docCorrente != null && docCorrente.IsLockFileEstratto)
                {
                    // A locked document shows the icon, and the edit button is disabled for
                    // everyone, owner included.
                    IconaDocStatoLock.Visible = true;
                    // Solo il proprietario del file può modificare
                    btnEntraInModifica.Enabled = false;
                    // The owner is compared case-insensitively. The owner gets check-in and undo
                    // checkout, plus check-in-and-next only when save is enabled, and the tooltip
                    // shows the extraction date.
                    if (docCorrente.UtenteFileEstratto.ToLower() == ClsFramework.Login.ToLower())
                    {
                        rdmnuFile.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                        cmbtnCheckIn.Enabled = true;
                        cmbtnCheckIn_Next.Enabled = btnSalva.Enabled;
                        cmbtnUndocheckout.Enabled = true;

                        // Utente proprietario dell'estratto che può modficiare
                        IsLockFileEstrattoOwner = true;

                        // Icona con relative informazioni
                        IconaDocStatoLock.ButtonElement.ToolTipText = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERE_TOOLTIP_CHECKIN, new string[] { docCorrente.DataFileEstratto.ToString() });
                        return;
                    }

                    // A non-owner gets a tooltip with owner and date, and delete, attribute
                    // update, signing and signed-file removal are disabled. With no lock at all,
                    // IsLockFileEstrattoOwner is not changed here.
                    IsLockFileEstrattoOwner = false;
                    IconaDocStatoLock.ButtonElement.ToolTipText = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERE_TOOLTIP_CHECKOUT, new string[] { docCorrente.UtenteFileEstratto.ToLower(), docCorrente.DataFileEstratto.ToString() });
                    btnElimina.Enabled = false;
                    btnEliminaTutti.Enabled = false;
                    btnAggiornaAttributi.Enabled = false;
                    btnFirmaDigitalmenteFileCorrente.Enabled = false;
                    btnCancellaFileFirmato.Enabled = false;
                }
            }
        }
        #endregion

        /// <summary>
        /// Realizza il salvataggio di un segnaposto  protocollo impegnativo, ovvero con data e numero "0"
        /// </summary> 
        private void btnProtocolloImp_Click(object sender, EventArgs e)
        {
            // creare documento con data corrente e numero protocollo 0, se non esistente
            try
            {
                // Type and series stay empty when the category has no protocol type, and the
                // counter lookup then uses empty values.
                string tipo = "";
                string serie = "";

                ClsCategoria catCorrente = new ClsCategoria(null);
                // A document without a category makes this cast throw, and the catch at the end
                // reports it.
                int idCategoria = (int)docCorrente.IdCategoria;
                catCorrente.ValorizzaClasseCategoriaByCodice((int)docCorrente.IdCategoria);

                if (catCorrente.TestataCAT.TipoProtocollo != null && catCorrente.TestataCAT.TipoProtocollo != String.Empty)
                {
                    tipo = catCorrente.TestataCAT.TipoProtocollo;
                    serie = catCorrente.TestataCAT.SerieProtocollo;
                }

                // cerca il protocollo corrente
                ClsProtocollo protoCorrente = ClsProtocollo.GetByTipoSerie(tipo, serie,
                                                                            ClsFramework.CodiceDitta, DateTime.Now.Year.ToString());
                // The proposed number is the current year's counter for this type and series plus
                // one. A missing row or null number gives 1. Example: a counter at 41 proposes 42.
                int nuovoNumeroProtocollo = 1;
                if (protoCorrente != null)
                {
                    if (protoCorrente.NumeroProtocollo != null)
                    {
                        nuovoNumeroProtocollo = (int)protoCorrente.NumeroProtocollo + 1;
                    }
                }

                // conferma creazione protocollo impegnativo con data corrente e numero indicato
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.EER_MSG_CONFERMA_PROTOCOLLO_IMP
                                                        , nuovoNumeroProtocollo.ToString(), tipo, serie,
                                                        DateTime.Now.Year.ToString()) == Utility.DialogResultBF.No)
                {
                    // Answering No ends the handler with no document saved and no counter change.
                    return;
                }


                // procedo alla verifica se il file di appoggio esiste
                var filePathSito = "";
                // ProtocolloImpegnativoSitoDoc names a template file relative to
                // PATH_APPLICAZIONE. When set, a placeholder document built from that file is
                // saved. When empty, a second confirmation is asked instead.
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ProtocolloImpegnativoSitoDoc, ClsFramework.CodiceDitta, ClsFramework.Login, out filePathSito);
                if (filePathSito.Trim() != string.Empty)
                {
                    // Path.Combine returns filePathSito alone when it is a rooted path, so an
                    // absolute setting bypasses the application folder.
                    var fileBasePath = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, filePathSito);
                    if (System.IO.File.Exists(fileBasePath))
                    {
                        // apro documento corrente e cambio docusite con file di appoggio documento 
                        Lanveren.BusinessObject.GestoreFramework.ClsDocumento doc = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(idCategoria, 0);
                        // Id 0 asks for a document of this category with no existing id, which is
                        // then loaded with the template's content.
                        doc.LoadStreamFromfile(fileBasePath);

                        // le due valorizzazioni seguenti servono per permettere la conversione
                        doc.PathCompletoFile = fileBasePath;
                        var nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(fileBasePath);
                        doc.SetNomeFile(nomeFile);
                        doc.MantieniFileOriginale = true;
                        doc.PathCompletoFileDowload = fileBasePath;

                        // salvo il nuovo documento con data corrente
                        string ris = "";
                        // The placeholder is saved before the counter is advanced below.
                        doc.SalvaDocumentoVuoto(out ris);
                    }
                    else
                    {
                        // A missing template ends the handler without touching the counter.
                        Utility.ClsException.GestException(Utility.enumErrore.ERE_IMPEGNATIVO_FILEAPPOGGIO_NON_TROVATO);
                        return;
                    }
                }
                else
                {
                    if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ERR_CONFERMA_PROTOCOLLO_IMP
                                                        , nuovoNumeroProtocollo.ToString(), tipo, serie,
                                                        DateTime.Now.Year.ToString()) == Utility.DialogResultBF.No)
                    {
                        return;
                    }
                }

                // Aggiorno indice del documento corrente 
                if (protoCorrente == null)
                {
                    // With no counter row for the year, a new row is inserted carrying the number
                    // the user confirmed. Otherwise the existing row's number is updated. A
                    // failure in either case is reported with the message returned in ris.
                    protoCorrente = new ClsProtocollo();
                    protoCorrente.Anno = DateTime.Now.Year;
                    protoCorrente.Serie = serie;
                    protoCorrente.Tipo = tipo;
                    protoCorrente.Anno = Convert.ToInt16(DateTime.Now.Year.ToString());
                    protoCorrente.NumeroProtocollo = nuovoNumeroProtocollo;
                    int rowsAffect = 0;
                    string ris = "";
                    if (!protoCorrente.Insert(ref ris, ref rowsAffect))
                    {
                        ClsException.GestException(ris, Utility.enumErrorType.ERRORE, "btnProtocolloImp_Click");
                    }
                }
                else
                {
                    // aggiorno numero protocollo corrente
                    protoCorrente.NumeroProtocollo = nuovoNumeroProtocollo;
                    string ris = "";
                    if (!protoCorrente.Update(ref ris))
                    {
                        ClsException.GestException(ris, Utility.enumErrorType.ERRORE, "btnProtocolloImp_Click");
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnProtocolloImp_Click");
            }
        }
        #endregion
        #region Archivia file
        /// <summary>
        /// Gestisce il click dell'archiviazione del file corrente
        /// </summary>
        private void btnArchiviaFile_Click(object sender, EventArgs e)
        {
            // Solo il proprietario può intervenire
            if (ClsFramework.Login.ToLower() == docCorrente.UtenteFileEstratto.ToLower())
            {
                // Only the lock owner (compared case-insensitively) reaches this branch; anyone
                // else gets ERE_ARCHIVIA_NO_LOCK naming the owner. The expected file is the
                // document's file name inside the extraction folder.
                string pathCompletoFile = System.IO.Path.Combine(pathCartellaEstratti, docCorrente.getNomeFile());
                bool risOperazione = false;

                // Verifico esitenza del file in oggetto
                if (!ClsGestoreFiles.EsistenzaFile(pathCompletoFile, false) && ucVisualizzatore.IsDocScaricabile)
                {
                    // Chiedo all'utente di fornire un nuovo file se quello estratto non fosse piu esistente
                    ClsException.GestException("Attenzione! Il file precedentemente estratto non è stato trovato. Fornire un file da archiviare", Utility.enumErrorType.ERRORE, "btnArchiviaFile_Click");
                    // If the extracted file is gone and the document is downloadable, the user
                    // picks a replacement starting in the extraction folder. bInModifica is true
                    // only while SelezionaFile runs. A cancelled or blank selection empties the
                    // path, so nothing is archived.
                    bInModifica = true;
                    openFileDialog.InitialDirectory = pathCartellaEstratti;
                    risOperazione = SelezionaFile();
                    bInModifica = false;
                    if (string.IsNullOrEmpty(openFileDialog.FileName.Trim()) || risOperazione == false)
                    {
                        pathCompletoFile = string.Empty;
                    }
                    else
                    {
                        pathCompletoFile = openFileDialog.FileName.Trim();
                    }
                }

                // An empty path ends the handler silently.
                if (!string.IsNullOrEmpty(pathCompletoFile))
                {
                    // Se il documento non è scaricabile salva direttamente
                    if (!ucVisualizzatore.IsDocScaricabile && IsModuloCheckInOutAbilitato_FileGrafici
                        && ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ERR_NO_DOC_PKJ_MODULO) == DialogResultBF.Si)
                    {
                        // For a non-downloadable document with graphic-file locking, a Yes saves
                        // directly, without entering edit mode or setting the download path.
                        Salva();
                        return;
                    }

                    if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ERE_ARCHIVIA_AE, pathCompletoFile) == Utility.DialogResultBF.Si)
                    {
                        // Otherwise a Yes enters edit mode through the normal handler, sets the
                        // chosen file as download path and marks the viewer changed before Salva
                        // runs.
                        btnEntraModifica_Click(this, new EventArgs());
                        docCorrente.PathCompletoFileDowload = pathCompletoFile;
                        ucVisualizzatore.DocumentIsChanged = true;
                        Salva();
                        return;
                    }
                }
            }
            else
            {
                // Non-owners are told who holds the lock.
                Utility.ClsException.GestException(Utility.enumErrore.ERE_ARCHIVIA_NO_LOCK, Utility.enumErrorType.ERRORE, new string[] { docCorrente.UtenteFileEstratto.ToLower() });
            }
        }
        #endregion
        #region Mantieni il file estratto
        /// <summary>
        /// Gestisce il click del mantenimento del file estratto
        /// </summary>
        private void btnMantieniEstrattoFile_Click(object sender, EventArgs e)
        {
            // The download path is cleared but the lock stays. ImpostazioneUI then leaves edit
            // mode and reloads the document.
            docCorrente.PathCompletoFileDowload = string.Empty;
            ImpostazioneUI();
        }
        #endregion
        #region Annulla l'estrazione del file
        /// <summary>
        /// Gestisce il click dell'annullamento estrazione file
        /// </summary>
        private void btnAnnullaEstrazioneFile_Click(object sender, EventArgs e)
        {
            if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ERE_ANNULLA_ESTRAZIONE_FILE) == Utility.DialogResultBF.Si)
            {
                // The flag is forced true so the lock check in EliminaConcorrenzadb passes. Its
                // date and owner conditions still decide whether the record is cleared.
                docCorrente.IsLockFileEstratto = true;
                EliminaConcorrenzadb();
                ImpostazioneUI();
            }
        }
        #endregion
        #region gestisce click del pk_dwl
        /// <summary>
        /// Gestisce il click del pulsante dell'estratto
        /// </summary>
        private void IconaDocStatoLock_Click(object sender, EventArgs e)
        {
            // Only the owner, as set by ImpostaIconaStatoEstrazione, can download the file again,
            // opened for editing.
            if (IsLockFileEstrattoOwner)
            {
                ucVisualizzatore.IsApriDocModifica = true;
                ucVisualizzatore.IsLocalUserDownload = false;
                ucVisualizzatore.ScaricaDocumento();
            }
        }
        #endregion

        #region DocumentViewer drag/drop
        /// <summary>
        /// Dropped files become local entries with their file name and full path. The first file's
        /// full path goes to CaricaDocumentiDaPath with the whole list. On success the selected
        /// folder is cleared and the list view rebuilt.
        /// </summary>
        private void ucVisualizzatore_DragDrop(object sender, DragEventArgs e)
        {
            List<string> elencoNomeFile;
            List<ClsTipoFileCartellaSorgente> elencoFile = new List<ClsTipoFileCartellaSorgente>();

            // When GetFilename fails or returns no names, the drop does nothing.
            if (GetFilename(out elencoNomeFile, e) && elencoNomeFile.Count > 0)
            {
                string path = System.IO.Path.GetFullPath(elencoNomeFile[0]);
                foreach (string url in elencoNomeFile)
                {
                    elencoFile.Add(new ClsTipoFileCartellaSorgente()
                    {
                        Tipo = EnumTipoFileCartellaSorgente.FILE_LOCALE,
                        NomeFile = ClsGestoreFiles.GetNomeFilesFromPath(url),
                        Percorso = url,
                    }); 
                }

                if (CaricaDocumentiDaPath(path, elencoFile))
                {
                    SelectedFolder = "";
                    CaricaListView();
                }
            }
        }

        #endregion
    }
}
