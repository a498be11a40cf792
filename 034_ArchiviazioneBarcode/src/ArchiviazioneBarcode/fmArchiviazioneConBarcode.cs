/*
 * Builds a dialog that gathers options for splitting and archiving files by barcode and hands them
 * to an ArchConBarcode entity, which does the work and reports back through two events. The
 * constructor creates the controls, swaps their texts for messages returned by GetMsg, creates the
 * entity and subscribes to its events. Load then fills the two folder boxes and the barcode-series
 * note from the entity. Changes to the recognition mode and to the two main checkboxes all go
 * through EditabilitaOpzioniArchiviazione, which keeps the dependent controls consistent. Elabora
 * asks for confirmation, validates, optionally saves folder defaults, maps the UI to arguments,
 * checks the user's permission and runs the archiving synchronously.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Lanveren.Sdk.IntegrazioneSdk;
using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using ClsUtilityTelerik = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik;

namespace ArchiviazioneBarcode
{
    public partial class fmArchiviazioneConBarcode : VELTADEX_RadForm
    {
        /// <summary>
        /// Created once in the constructor and used for every folder read and write, the
        /// validation, the series check and the run itself; its objSdk also supplies the user and
        /// the permission check in btnElabora_Click.
        /// </summary>
        private ArchConBarcode entity;

        public fmArchiviazioneConBarcode(ClsIntegrazioneSdk objSdk)
        {
            this.InitializeComponent();

            //setto lo standard dell'interfaccia e cambio il testo degli oggetti standard del form
            this.InitializeDesignComponent();

            //crea oggetto entity
            this.entity = new ArchConBarcode(false, objSdk);
            //imposta eventi ricevuti dall'entity
            this.entity.StatoElaborazione += StatoElaborazioneHandler;
            // Both handlers are attached before any entity call, so progress text and messages
            // raised during Load or Elabora reach this form.
            this.entity.UIMsgBox += UIMsgBoxHandler;
            // These reads must follow InitializeDesignComponent, because that method replaces both
            // label texts with GetMsg results; the stored defaults are therefore the texts the
            // user sees, not the designer strings.
            this.CartellaInizioSpezzamentoDefault = this.lblCartellaInputSpezzamento.Text;
            this.CartellaBaseDefault = this.lblCartellaBaseLavoro.Text;
        }

        /// <summary>
        /// Load builds the label as this stored text plus a suffix, so the suffix is added to a
        /// clean base and never doubled, even if Load ran again.
        /// </summary>
        private string CartellaBaseDefault { get; set; }
        private string CartellaInizioSpezzamentoDefault { get; set; }

        /// <summary>
        /// Menu button styling and icons are applied first, then every caption set in the designer
        /// is overwritten with a GetMsg text. An exception is passed to GestException as an error,
        /// so captions not yet reached keep their designer text. The wait cursor is restored in the
        /// finally block in every case.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The menu item property changes are placed between BeginInit and EndInit so the
                // menu applies them together instead of relaying out after each one.
                this.radMenuMetadato.BeginInit();

                this.btnElabora.TextAlignment = ContentAlignment.MiddleCenter;
                this.btnElabora.TextImageRelation = TextImageRelation.ImageAboveText;
                this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnElabora.ImageAlignment = ContentAlignment.MiddleCenter;
                this.btnElabora.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");

                //Pulsante Info Prodotto
                this.btnInfoLicenza.TextAlignment = ContentAlignment.MiddleCenter;
                this.btnInfoLicenza.TextImageRelation = TextImageRelation.ImageAboveText;
                this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnInfoLicenza.ImageAlignment = ContentAlignment.MiddleCenter;
                this.btnInfoLicenza.Image = ClsUtilityTelerik.GetResourceIcon("icon_guida");

                //Pulsante esci
                this.btnEsci.TextAlignment = ContentAlignment.MiddleCenter;
                this.btnEsci.TextImageRelation = TextImageRelation.ImageAboveText;
                this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnEsci.ImageAlignment = ContentAlignment.MiddleCenter;
                this.btnEsci.Image = ClsUtilityTelerik.GetResourceIcon("icon_chiudi_finestra");

                this.radMenuMetadato.EndInit();

                //******
                //scrivo i testi dell'interfaccia con quelli del gestionale
                //******
                this.Text = this.GetMsg("E63053D3-EB26-4384-904B-543B918938E6"); //Archiviazione File Con Barcode
                this.btnElabora.Text = this.GetMsg("FE3C2844-59AB-49D2-ABEC-74FAEA004AB8"); //Elabora
                this.btnEsci.Text = this.GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805"); //Chiudi
                this.btnInfoLicenza.Text = this.GetMsg("27A55397-1D5E-4F75-9E7A-5BCE266CB55C"); //Info licenza
                //******
                this.chkArchiviaFile.Text = this.GetMsg("2B8DFBF3-F7C7-4F23-B079-AFEDD4975119"); //Archivia File
                this.chkArchiviazioneMultipla.Text = this.GetMsg("99C418A9-D95B-42B8-92EB-93490E2ABC7C"); //Archiviazione multipla in categorie
                this.chkImpostaCartelleComeDefaultDittaCorrente.Text = this.GetMsg("AE4724FF-BBC8-4960-BB98-6A053C7B40C5"); //Imposta le cartelle come default per l'utente e la ditta corrente (param. pers.)
                this.chkImpostaCartelleComeDefaultTutteDitta.Text = this.GetMsg("A5641F1E-25E9-4203-A066-AE042D034A62"); //Imposta le cartelle come default per l'utente
                this.chkInvioEmailProblArchiviazione.Text = this.GetMsg("FAE1DBA3-08C8-45B8-8FAC-FB2BD3D1C960"); //Invia e-mail di notifica in caso di errori/anomalie rilevati durante l’acquisizione
                this.chkSpezzaFile.Text = this.GetMsg("64D95830-021B-41D6-8D1F-C915718A387C"); //Spezza File
                this.groupBox1.Text = this.GetMsg("33CD3B7A-546A-4E9C-91F4-EAF41F1EFEB6"); //Opzioni spezzamento
                this.groupBox2.Text = this.GetMsg("34AE90DB-EA9C-48FB-949C-141FE3757D8D"); //Opzioni archiviazione
                this.grpModoRiconoscimento.Text = this.GetMsg("8B519D80-CB63-4D88-B566-0D223829CE84"); //Modalità riconoscimento Barcode
                this.grpOpzioniArchiviazione.Text = this.GetMsg("8F529146-A1BB-477F-8722-258E527DFA66"); //Opzioni archiviazione se presente
                // The constructor reads this text and the next one back as the default label
                // texts, so the two lines must keep running before those reads.
                this.lblCartellaBaseLavoro.Text = this.GetMsg("9C140D74-D719-4A3E-A67D-26DDD7EBC7DE"); //Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l'elaborazione)
                this.lblCartellaInputSpezzamento.Text = this.GetMsg("BB86C363-1202-4082-8028-3504CD1103C7"); //Cartella input (cartella in cui devono risiedere i file da analizzare)
                this.lblNumFilePrevisti.Text = this.GetMsg("7DDEAD47-7AD8-4682-8144-E6F231EEBABA"); //Numero di documenti complessivi attesi dallo spezza file (0=non fare il controllo)
                this.optAppendFile.Text = this.GetMsg("30FD4D64-1C4C-4006-B858-217DB7A96711"); //Aggiungi file a quelli presenti
                this.optNessunaArchviazione.Text = this.GetMsg("99225674-17A2-48A6-9EC8-8E21E75E410E"); //Nessuna archiviazione
                this.optRiconoscimentoBarcodeGenerici.Text = this.GetMsg("5771289A-6E7C-40FB-9362-BAE6F8C7B2C8"); //Barcode generici
                this.optRiconoscimentoBarcodePersonalizzati.Text = this.GetMsg("320A68A0-72A9-4E50-A003-011DB17BB9B8"); //Barcode personalizzati
                this.optRiconoscimentoBarcodeSpecifici.Text = this.GetMsg("19CE5BD7-D02F-44AD-BFFF-1EEF30C22DF2"); //Barcode specifici
                this.optSostituisciFile.Text = this.GetMsg("E9463917-73B1-4046-8D7E-8F6861AC52AA"); //Sostituisci il file esistente
                this.radCbSaltaPaginaBianca.Text = this.GetMsg("59C1CD24-DB3B-483B-B9CA-915893235F6E"); //Salta pagine bianche
                //******
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// GetCartelleBarcode fills the four ref variables. When it returns false, both folder
        /// boxes stay empty and the text left in errore is not shown. Each flag set to true marks
        /// its folder as coming from a personal parameter: for example the input label becomes its
        /// stored default followed by " [da param. pers.]".
        /// </summary>
        private void fmArchiviazioneConBarcode_Load(object sender, EventArgs e)
        {
            try
            {
                string cartellaBaseLavoro = "";
                bool usaCartelleParametro1 = false;
                string cartellaInputSpezzamento = "";
                bool usaCartelleParametro2 = false;
                string errore = "";
                if (this.entity.GetCartelleBarcode(ref cartellaBaseLavoro, ref usaCartelleParametro1,
                    ref cartellaInputSpezzamento, ref usaCartelleParametro2, ref errore))
                {
                    this.edCartellaBaseLavoro.Text = cartellaBaseLavoro;
                    this.edCartellaInputSpezzamento.Text = cartellaInputSpezzamento;
                    if (usaCartelleParametro1)
                        this.lblCartellaBaseLavoro.Text = this.CartellaBaseDefault + " [da param. pers.]";
                    if (usaCartelleParametro2)
                        this.lblCartellaInputSpezzamento.Text = this.CartellaInizioSpezzamentoDefault +
                                                                " [da param. pers.]";
                }
                // The note is chosen by the entity's series setting, 3 characters when
                // SerieDoc3Char is true and 1 character otherwise; unlike the other captions these
                // two texts are fixed here and do not come from GetMsg.
                if (this.entity.SerieDoc3Char())
                {
                    this.lblNoteBarcodeSpecifici.Text = "I barcode dei doc.magaz. e ordini saranno analizzati considerando la serie a 3 caratteri";
                }
                else
                {
                    this.lblNoteBarcodeSpecifici.Text = "I barcode dei doc.magaz. e ordini saranno analizzati considerando la serie ad 1 carattere";
                }
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }

        /// <summary>
        /// Evento scatenato dall'entity quando aggiorna lo stato elaborazione
        /// </summary>
        /// <param name="testo"></param>
        private void StatoElaborazioneHandler(string testo)
        {
            try
            {
                this.stStatoElaborazione.Text = testo;
                Application.DoEvents();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "StatoElaborazioneHandler");
            }
        }

        /// <summary>
        /// Evento scatenato dall'entity quando vuole visualizzare un messaggio
        /// </summary>
        /// <param name="testo"></param>
        private void UIMsgBoxHandler(string testo)
        {
            try
            {
                ClsException.GestException(testo, enumErrorType.A, "UIMsgBoxHandler");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "UIMsgBoxHandler");
            }
        }

        /// <summary>
        /// Legge le opzioni dell'UI e abilita/disabilita il groupbox delle opzioni di archiviazione
        /// </summary>
        private void EditabilitaOpzioniArchiviazione()
        {
            try
            {
                bool editabilitaOpzioni = this.chkArchiviaFile.Checked && !this.optRiconoscimentoBarcodeGenerici.IsChecked;
                this.optSostituisciFile.Enabled = editabilitaOpzioni;
                this.optNessunaArchviazione.Enabled = editabilitaOpzioni;
                this.optAppendFile.Enabled = editabilitaOpzioni;

                this.edNumeroFilePrevisti.Enabled = this.chkSpezzaFile.Checked;

                // This runs on every change of mode, of Archivia File and of Spezza File. Outside
                // specific mode it forces append each time.
                if (!this.optRiconoscimentoBarcodeSpecifici.IsChecked)
                {
                    // Unchecking before disabling matters, because btnElabora_Click passes these
                    // two values even when the controls are disabled; outside specific mode both
                    // therefore always reach the entity as false.
                    this.chkArchiviazioneMultipla.Checked = false;
                    this.chkArchiviazioneMultipla.Enabled = false;
                    this.chkEliminaPagineBianche.Checked = false;
                    this.chkEliminaPagineBianche.Enabled = false;
                    this.optAppendFile.IsChecked = true; //non è previsto il rimpiazzo file x la gestione del ciclo attivo
                }
                else
                {
                    // Only Enabled is restored here; the two boxes remain unchecked from the
                    // earlier forcing, so the user has to tick them again after returning to
                    // specific mode.
                    this.chkArchiviazioneMultipla.Enabled = true;
                    this.chkEliminaPagineBianche.Enabled = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "EditabilitaOpzioniArchiviazione");
            }
        }

        /// <summary>
        /// Chiude la form
        /// </summary>
        private void ChiudiForm()
        {
            this.Close();
        }

        private void cmdEsci_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The ref string is changed only when the dialog returns OK, so on Cancel the callers
        /// write the old text back unchanged. SelectedPath is never set from the incoming value, so
        /// the dialog does not open on the current folder.
        /// </summary>
        private void CambioCartella(ref string cartella)
        {
            FolderBrowserDialog d = new FolderBrowserDialog();

            d.Description = "Scegli cartella";
            d.ShowNewFolderButton = true;
            if (d.ShowDialog() == DialogResult.OK)
                cartella = d.SelectedPath;
        }

        private void cmdCambiaCartellaBaseLavoro_Click(object sender, EventArgs e)
        {
            try
            {
                string cartella = this.edCartellaBaseLavoro.Text;
                this.CambioCartella(ref cartella);
                this.edCartellaBaseLavoro.Text = cartella;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "cmdCambiaCartellaBaseLavoro_Click");
            }
        }

        private void cmdCambiaCartellaInputSpezzamento_Click(object sender, EventArgs e)
        {
            try
            {
                string cartella = this.edCartellaInputSpezzamento.Text;
                this.CambioCartella(ref cartella);
                this.edCartellaInputSpezzamento.Text = cartella;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "cmdCambiaCartellaInputSpezzamento_Click");
            }
        }

        /// <summary>
        /// This fires when the button is unchecked as well as when it is checked. Entering specific
        /// mode resets the choice to "Nessuna archiviazione", which undoes the append forced by the
        /// other modes, before the enabled states are recalculated.
        /// </summary>
        private void optRiconoscimentoBarcodeSpecifici_CheckedChanged(object sender, EventArgs e)
        {
            if (this.optRiconoscimentoBarcodeSpecifici.IsChecked)
                this.optNessunaArchviazione.IsChecked = true;
            this.EditabilitaOpzioniArchiviazione();
        }

        private void optRiconoscimentoBarcodeGenerici_CheckedChanged(object sender, EventArgs e)
        {
            this.EditabilitaOpzioniArchiviazione();
        }

        private void optRiconoscimentoBarcodePersonalizzati_CheckedChanged(object sender, EventArgs e)
        {
            this.EditabilitaOpzioniArchiviazione();
        }

        /// <summary>
        /// Wrapped so that an exception while recalculating is reported as an error instead of
        /// escaping the toggle event; the Spezza File handler below does the same.
        /// </summary>
        private void chkArchiviaFile_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            try
            {
                this.EditabilitaOpzioniArchiviazione();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "chkArchiviaFile_ToggleStateChanged");
            }
        }

        private void chkSpezzaFile_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            try
            {
                this.EditabilitaOpzioniArchiviazione();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.E, "chkSpezzaFile_ToggleStateChanged");
            }
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            try
            {
                string errore = "";
                // Answering No returns before validation, so nothing is saved and nothing is run.
                if (ClsMessaggioCustom.show(enumErrore.ArchiviazioneConBarcode_ConfermaAvvio, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                    return;
                //
                if (!this.entity.ValidateUIPreElaborazione(this.chkSpezzaFile.Checked, this.chkArchiviaFile.Checked,
                    this.edCartellaBaseLavoro.Text, this.edCartellaInputSpezzamento.Text, ref errore))
                {
                    // Validation covers the split and archive flags and both folder texts; on
                    // failure the entity's message in errore is shown as an error and the run
                    // stops before any defaults are saved.
                    ClsException.GestException(errore, enumErrorType.E, "btnElabora_Click");
                    return;
                }

                //salvataggio delle cartelle come default prima di procedere con l'analisi
                if (this.chkImpostaCartelleComeDefaultTutteDitta.Checked ||
                    this.chkImpostaCartelleComeDefaultDittaCorrente.Checked)
                {
                    // Defaults are saved before the permission and numeric checks below and before
                    // the run, so they stay saved even when one of those steps later stops the
                    // process. Both checkbox states are passed as they are, and either one alone
                    // is enough to get here.
                    if (!this.entity.SettaCartelleBarcode(this.chkImpostaCartelleComeDefaultTutteDitta.Checked,
                        this.chkImpostaCartelleComeDefaultDittaCorrente.Checked,
                        this.edCartellaBaseLavoro.Text, this.edCartellaInputSpezzamento.Text, ref errore))
                    {
                        ClsException.GestException(errore, enumErrorType.E, "btnElabora_Click");
                        return;
                    }
                }

                // The first checked option in the order below wins; if none is checked the value
                // stays NON_ARCHIVIARE.
                opzioniArchSeFilePresente opzioneCaricamentoSeFilePresente =
                    opzioniArchSeFilePresente.NON_ARCHIVIARE;
                if (this.optNessunaArchviazione.IsChecked)
                    opzioneCaricamentoSeFilePresente = opzioniArchSeFilePresente.NON_ARCHIVIARE;
                else if (this.optSostituisciFile.IsChecked)
                    opzioneCaricamentoSeFilePresente = opzioniArchSeFilePresente.SOSTITUISCI_SE_PRESENTE;
                else if (this.optAppendFile.IsChecked)
                    opzioneCaricamentoSeFilePresente = opzioniArchSeFilePresente.AGGIUNGI_FILE;

                int numeroFilePrevisti = 0;
                // The field's text is parsed as it stands: an empty field fails and stops the run
                // with an error, while "0" passes and, as the label says, turns the count check
                // off.
                if (!Int32.TryParse(this.edNumeroFilePrevisti.Text, out numeroFilePrevisti))
                {
                    ClsException.GestException("È necessario inserire un valore numerico nel campo numero file previsti", enumErrorType.E, "btnElabora_Click");
                    return;
                }

                //se il metodo di riconoscimento e' tramite barcode specifico verifico se l'utente ha l'abilitazione al modulo business
                if (this.optRiconoscimentoBarcodeSpecifici.IsChecked)
                {
                    // Only specific mode needs the module permission; generic and custom modes
                    // skip this check entirely.
                    bool retVal = false;
                    if (!this.entity.objSdk.IsUtenteAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli.Business,
                        this.entity.objSdk.UtenteBusiness, retVal))
                    {
                        ClsException.GestException("L'utente " + this.entity.objSdk.UtenteBusiness +
                            " non è abilitato al modulo BF10 (Integrazione Business) necessario per l'acquisizione " +
                            "dei documenti tramite Barcode Specifici", enumErrorType.E, "btnElabora_Click");
                        return;
                    }
                }

                //
                Application.UseWaitCursor = true;
                // DoEvents right after switching on the wait cursor lets it appear before the
                // synchronous call below keeps the UI thread busy.
                Application.DoEvents();
                // The mode is passed as two flags, generic and custom; specific mode is the case
                // where both are false. When the call returns false, the method returns without
                // the completion notice, and the finally block still turns the wait cursor off.
                if (!this.entity.ArchiviazioneTramiteBarcode(
                        this.chkSpezzaFile.Checked, //spezzFileAbilitatoInQuestaElab
                        this.chkArchiviaFile.Checked, //archiviaFilesAbilitatoInQuestaElab
                        opzioneCaricamentoSeFilePresente,
                        this.optRiconoscimentoBarcodeGenerici.IsChecked, //modalitaBarcode
                        this.optRiconoscimentoBarcodePersonalizzati.IsChecked,
                        this.radCbSaltaPaginaBianca.Checked,
                        this.edCartellaBaseLavoro.Text, //cartellaBaseElab
                        this.edCartellaInputSpezzamento.Text, //cartellaInputSpezzamento
                        this.chkInvioEmailProblArchiviazione.Checked,
                        numeroFilePrevisti, this.chkArchiviazioneMultipla.Checked, this.chkEliminaPagineBianche.Checked))
                    return;
                Application.UseWaitCursor = false;
                Application.DoEvents();
                ClsException.GestException("Elaborazione terminata", enumErrorType.A, "btnElabora_Click");
            }
            catch (Exception ex)
            {
                // Any exception, from validation to the run, ends here as an error message, and
                // the finally block then restores the cursor.
                ClsException.GestException(ex.ToString(), enumErrorType.E, "btnElabora_Click");
            }
            finally
            {
                Application.UseWaitCursor = false;
                Application.DoEvents();
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // The base form's CC_Elimina flag is set before the form is closed through ChiudiForm.
            base.CC_Elimina = true;
            this.ChiudiForm();
        }

        private void btnInfoLicenza_Click(object sender, EventArgs e)
        {
            // The info window is opened with Show, not ShowDialog, so this form stays usable, and
            // each click creates a new window.
            InformazioniProdotto.Frm_Info objInfo = new InformazioniProdotto.Frm_Info();
            objInfo.WindowState = FormWindowState.Normal;
            objInfo.StartPosition = FormStartPosition.CenterScreen;
            objInfo.Show();
        }
    }
}
