/*
 * Shows a dialog for filing an e-mail message and its attached files, either through categories or
 * through one business object with key fields. The constructor copies the incoming message
 * settings into labels and objOutlook, fills cmbOggetto and may preset keys, lock the choices and
 * mark the run as automatic. Load lists the files of the message folder in grdFile, restores saved
 * size and checkbox state, and may start processing at once. Picking an object builds key controls
 * tagged "B" in grdControlli, which GetElencoChiavi reads and SetElencoChiavi fills.
 * LanciaElaborazione deletes unticked files, calls the category or object integration and may
 * close the form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Sdk.IntegrazioneSdk;

using TelerikWinFormGriglie;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using static ElroZo.UtilityOutlook;

namespace ElroZo
{
    /// <summary>
    /// The fields below carry state from the constructor to the Load handler and on to
    /// LanciaElaborazione, so the constructor must have run fully before Load fires for its
    /// presets, flags and category data to be used.
    /// </summary>
    public class Frm_ImpostazioniArchiviazioni : VELTADEX_RadForm
    {
        /// <summary>
        /// One row of grdFile, bound through listaFile; NomeFile feeds the read-only File column
        /// and Selezionati the checkbox column.
        /// </summary>
        public class FileSelezionati
        {
            public string NomeFile { get; set; }

            public string PathFile { get; set; }

            /// <summary>
            /// Bound to the Seleziona checkbox column. Load sets it false for names containing
            /// "imag" and true otherwise, and LanciaElaborazione deletes the file at PathFile when
            /// it is false.
            /// </summary>
            public bool Selezionati { get; set; }
        }

        /// <summary>
        /// When true, the Load handler keeps the form hidden and runs LanciaElaborazione straight
        /// away, passing the current auto-save checkbox state as the automatic flag.
        /// </summary>
        public bool ElaborazioneNonVisibile = false;

        /// <summary>
        /// Also assigned to the form's Name at the end of InitializeComponent.
        /// </summary>
        private const string NomeClasse = "Frm_ImpostazioniArchiviazioni";

        /// <summary>
        /// Per-login store for the form size and the auto-save checkbox; read in Load, written in
        /// FormClosed and then set to null.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        //Id univoco messaggio outlook
        private string Id_Msg = "";
        private string NomeFileEmail = "";
        // Elenco campi categoria
        private Dictionary<Int32, string> ElencoCampi = new Dictionary<Int32, string>();
        /// <summary>
        /// Drop-down values recorded by SetElencoChiavi while the constructor presets keys; Load
        /// applies them again to controls of the same name and then sets this to null, after which
        /// SetElencoChiavi records nothing more.
        /// </summary>
        private Dictionary<string, string> ValoriComboXML = new Dictionary<string, string>();
        /// <summary>
        /// Passed to ClsIntegrazioneSdk.TabellaEsistente before each integration, verification or
        /// filter call.
        /// </summary>
        private string CRC = "INTEGRATION_KEY_PLACEHOLDER";

        /// <summary>
        /// Category code taken from impostazioniOut.Categoria; it stays 0 when none is given, and
        /// both integration calls receive it together with ElencoCampi and bForzaCategoria.
        /// </summary>
        private int codiceCategoria;

        /// <summary>
        /// Base temporary folder; Load looks inside it for a subfolder named after Id_Msg, and both
        /// the integration calls and the log receive it.
        /// </summary>
        private string PathCartellaTmp = "";
        /// <summary>
        /// Passed to UtilityBF.LogOutlook only; inside Load a local variable with the same name
        /// hides this field.
        /// </summary>
        private string PathFile = "";
        /// <summary>
        /// Set by the constructor when it locks the panels for an automatic run; btnSalva_Click
        /// passes it to LanciaElaborazione in place of the checkbox state.
        /// </summary>
        private bool bIntegrazioneAutomatico = false;
        /// <summary>
        /// Filled by Load from the message folder and bound to grdFile, so ticks made in the grid
        /// change these objects directly.
        /// </summary>
        private List<FileSelezionati> listaFile = new List<FileSelezionati>();

        /// <summary>
        /// Message data built in the constructor: date, sender, semicolon-joined recipients,
        /// subject, direction, ids and body. It goes to both integration calls and to the log.
        /// </summary>
        public ClsOutlook objOutlook = new ClsOutlook();   // Oggetto in Uso da Outlook         

        /// <summary>
        /// Set from impostazioniOut.UsaCategoriaForzata and passed unchanged to both integration
        /// calls.
        /// </summary>
        public bool bForzaCategoria = false;

        /// <summary>
        /// Preset business entries from impostazioniOut. When one of them has bPrincipale true,
        /// LanciaElaborazione takes the object code from CodiceOggetto instead of from the combo.
        /// </summary>
        public ClsBusSalvataggio busSalvataggioObj = new ClsBusSalvataggio();

        private System.ComponentModel.IContainer components = null;
        private RadRadioButton optCategorie;
        private RadRadioButton optOggettoBusienss;
        private VELTADEX_RadMenuItem btnSalvaEsci;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private VELTADEX_RadMenuItem btnSalvaRiga;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadLabel radLabel22;
        private RadDropDownList cmbOggetto;
        private RadLabel lblSender;
        private RadGroupBox rgbIntestazione;
        private RadLabel lblData;
        private RadLabel lblOggetto;
        private RadLabel radLabel8;
        private RadLabel radLabel9;
        private RadLabel radLabel10;
        private RadGroupBox grboxOggettoBusiness;
        private RadGroupBox rgbSeleziona;
        private RadGroupBox radGroupBox3;
        public VELTADEX_RadGridView grdFile;
        /// <summary>
        /// Holds the key controls generated by LoadControlliBusOggetto; only those with Tag "B" are
        /// read and written as keys, the labels are not.
        /// </summary>
        private RadGroupBox grdControlli;
        private VELTADEX_RadMenuItem btnSalvaAutomatico;
        private VELTADEX_RadMenuItem btnCambioDitta;
        /// <summary>
        /// Its checked state is the automatic flag for btnSalvaAutomatico and for the hidden run
        /// started by Load, and it is saved per login when the form closes.
        /// </summary>
        private RadCheckBox chkSalvataggioAutomatico;
        private VELTADEX_RadMenuItem btnVerificaBus;
        private RadButton btnMaster2;
        private RadLabel lblInfo;
        private RadLabel radlblDittaCorrente;
        private RadLabel radLabel1;
        private VELTADEX_RadMenuItem btnStrumenti;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        private RadMenu radMenu;


        //---------------------------------------------------------------------------
        public Frm_ImpostazioniArchiviazioni(UtilityOutlook.OutlookIntegrazione impostazioniOut, ref string Error)
        {
            // Any exception is logged through ClsException and swallowed, so the caller still gets
            // a form; Error is set only when a preset business object code is not found.
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent, because it sets texts and the default option
                // on controls that InitializeComponent creates.
                InitializeDesignComponent();
                radlblDittaCorrente.Text = string.Empty;
                if (!string.IsNullOrEmpty(ClsFramework.CodiceDitta))
                {
                    radlblDittaCorrente.Text = ClsFramework.CodiceDitta;
                }
                //
                if (!string.IsNullOrEmpty(impostazioniOut.MsgID))
                {
                    // Id_Msg names the subfolder Load searches for the files, and it is passed to
                    // the integration calls and the log.
                    this.Id_Msg = impostazioniOut.MsgID;
                }
                //
                lblOggetto.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.Oggetto))
                {
                    lblOggetto.Text = impostazioniOut.Oggetto;
                }
                lblData.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailCreationTime))
                {
                    lblData.Text = impostazioniOut.MailCreationTime;
                }
                lblSender.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.Sender))
                {
                    lblSender.Text = impostazioniOut.Sender;
                }

                if (!string.IsNullOrEmpty(impostazioniOut.PathFile))
                {
                    NomeFileEmail = impostazioniOut.PathFile;
                }

                if (!string.IsNullOrEmpty(impostazioniOut.PathCartellaTmp))
                {
                    PathCartellaTmp = impostazioniOut.PathCartellaTmp;
                }
                // PathFile is copied into both NomeFileEmail and this field; the field later
                // reaches the log record.
                if (!string.IsNullOrEmpty(impostazioniOut.PathFile))
                {
                    this.PathFile = impostazioniOut.PathFile;
                }

                // The creation time must be day, month and year separated by spaces followed by a
                // 24-hour time with seconds; any other layout, or a missing value, leaves
                // objOutlook.Data at the default DateTime.
                DateTime data = new DateTime();
                if (!string.IsNullOrEmpty(impostazioniOut.MailCreationTime))
                {
                    DateTime.TryParseExact(impostazioniOut.MailCreationTime, "dd MM yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out data);
                }
                objOutlook.Data = data;
                objOutlook.Mittente = impostazioniOut.Sender;
                objOutlook.Destinatario = "";
                // Each non-empty recipient is appended with a trailing semicolon, so recipients a
                // and b give "a;b;"; a null or empty list leaves Destinatario empty.
                if (impostazioniOut.Receives != null)
                {
                    foreach (string item in impostazioniOut.Receives)
                    {
                        if (!string.IsNullOrEmpty(item))
                        {
                            objOutlook.Destinatario += item + ";";
                        }
                    }
                }
                objOutlook.Oggetto = impostazioniOut.Oggetto;
                // Only "R" maps to INGRESSO; any other value, null included, gives USCITA.
                objOutlook.Tipo = impostazioniOut.MailSenderReceived == "R" ? "INGRESSO" : "USCITA";
                objOutlook.IdMsgOutlook = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailEntryID))
                {
                    objOutlook.IdMsgOutlook = impostazioniOut.MailEntryID;
                }
                if (!string.IsNullOrEmpty(impostazioniOut.X_Riferimento_Message_ID))
                {
                    objOutlook.X_Riferimento_Message_ID = impostazioniOut.X_Riferimento_Message_ID;
                }
                if (!string.IsNullOrEmpty(impostazioniOut.X_Ricevuta))
                {
                    objOutlook.X_Ricevuta = impostazioniOut.X_Ricevuta;
                }
                // messaggio mail
                objOutlook.Testo = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailBody))
                {
                    objOutlook.Testo = impostazioniOut.MailBody;
                }
                //

                ClsBusOggetti.BUS_Oggetti_Collection lstBusOggetti = LoadOggetti();
                // Without a settings block none of the save options, key presets or category data
                // are loaded, and the form is not hidden here.
                if (impostazioniOut.impostazioni != null)
                {
                    if (impostazioniOut.impostazioni.SalvataggioAutomatico != null)
                    {
                        // Only "S" ticks the box; Load may later override it with the value saved
                        // for the login, but only after any hidden run has started.
                        chkSalvataggioAutomatico.Checked = impostazioniOut.impostazioni.SalvataggioAutomatico == "S" ? true : false;
                    }
                    if (impostazioniOut.impostazioni.SalvataggioAutomatico != null)
                    {
                        // "N" turns the business object option on and "S" the category option on;
                        // any other value turns both off.
                        optOggettoBusienss.ToggleState = impostazioniOut.impostazioni.ArchiviazioneByCategoria == "N" ? Telerik.WinControls.Enumerations.ToggleState.On : Telerik.WinControls.Enumerations.ToggleState.Off;
                        optCategorie.ToggleState = impostazioniOut.impostazioni.ArchiviazioneByCategoria == "S" ? Telerik.WinControls.Enumerations.ToggleState.On : Telerik.WinControls.Enumerations.ToggleState.Off;

                        // Automatic saving by category disables the header, the object panel and
                        // the option selector, and the run is flagged as automatic for
                        // btnSalva_Click.
                        if (chkSalvataggioAutomatico.Checked == true && impostazioniOut.impostazioni.ArchiviazioneByCategoria == "S")
                        {
                            grboxOggettoBusiness.Enabled = false;
                            rgbIntestazione.Enabled = false;
                            rgbSeleziona.Enabled = false;
                            bIntegrazioneAutomatico = true;
                        }
                    }
                    if (impostazioniOut.UsaCategoriaForzata != null)
                    {
                        // The value is upper-cased and trimmed, so " s " also counts as yes.
                        bForzaCategoria = impostazioniOut.UsaCategoriaForzata.ToUpper().Trim() == "S" ? true : false;
                    }
                    // Presets are read only when the user has the BusinessFilePlus module and
                    // BUSNESS is present; the list from LoadOggetti is used to check each code.
                    if (new ClsSecurity().IsUtenteAbilitatoModulo(enumModuli.MR_BusinessFilePlus, false) && impostazioniOut.impostazioni.BUSNESS != null)
                    {
                        busSalvataggioObj = new ClsBusSalvataggio();
                        busSalvataggioObj.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                        foreach (UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUS item in impostazioniOut.impostazioni.BUSNESS)
                        {
                            if (item != null && item.codOggetto != null)
                            {
                                // Codes are compared trimmed and case-insensitively. An unknown
                                // code sets Error and returns at once, so entries already read
                                // stay in busSalvataggioObj while the category data and the hiding
                                // of the form are skipped.
                                if (lstBusOggetti.Find(x => x.Codice.Trim().ToLower() == item.codOggetto.ToString().Trim().ToLower()) == null)
                                {
                                    Error = "Oggetto Business non trovato.";
                                    return;
                                }
                            }

                            // Keys for this entry, by field name; a repeated nomeCampo makes Add
                            // throw, which lands in the constructor's catch.
                            var dizionario = new Dictionary<string, string>();
                            var oInfoSalvataggio = new ClsInfoSalvataggio();
                            oInfoSalvataggio.bPrincipale = false;
                            if (item.ChiaveBus != null)
                            {
                                UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUSAttributo[] arrayChiavi = item.ChiaveBus;
                                if (arrayChiavi.Length > 0)
                                {
                                    foreach (UtilityOutlook.OutlookIntegrazioneImpostazioniOggettoBUSAttributo attributo in arrayChiavi)
                                    {
                                        if (attributo.nomeCampo != null)
                                        {
                                            dizionario.Add(attributo.nomeCampo, attributo.valore);
                                        }
                                    }
                                }
                            }
                            oInfoSalvataggio.ListCampiValore = dizionario;

                            // principale is lower-cased and compared with "s", so both "S" and "s"
                            // mark the main entry.
                            if (item.principale.ToLower().ToLower() == "S".ToLower())
                            {
                                oInfoSalvataggio.bPrincipale = true;

                                // Metto il valore degli attributi di salvataggio sulla maschera
                                Application.DoEvents();

                                // Writes the main entry's keys into the "B" controls without
                                // verification; because ValoriComboXML is still set, any drop-down
                                // value is also recorded for Load to apply again.
                                SetElencoChiavi(dizionario, false);

                                var bloccaOggettoBusiness = false;
                                if (impostazioniOut.BloccaOggettoBusiness != null)
                                {
                                    // Only "S", after trimming and ignoring case, locks the
                                    // business object choice.
                                    bloccaOggettoBusiness = impostazioniOut.BloccaOggettoBusiness.Trim().ToLower() == "S".ToLower();
                                }

                                if (bloccaOggettoBusiness)
                                {
                                    optCategorie.IsChecked = false;
                                    optOggettoBusienss.IsChecked = true;
                                }

                                // The panels are locked when automatic saving is on and archiving
                                // is not by category, or whenever BloccaOggettoBusiness is set,
                                // whatever the other settings.
                                if ((chkSalvataggioAutomatico.Checked == true && impostazioniOut.impostazioni.ArchiviazioneByCategoria != "S") || bloccaOggettoBusiness)
                                {
                                    grboxOggettoBusiness.Enabled = false;
                                    rgbIntestazione.Enabled = false;
                                    rgbSeleziona.Enabled = false;
                                    bIntegrazioneAutomatico = true;
                                }
                                // With a main entry the option buttons and the company change are
                                // disabled and the object option is relabelled as a secondary
                                // object.
                                optOggettoBusienss.Enabled = false;
                                optCategorie.Enabled = false;
                                this.optOggettoBusienss.Text = "Oggetto secondario business";
                                this.btnCambioDitta.Enabled = false;

                                // The empty selection is what lets LanciaElaborazione skip reading
                                // keys from the controls and use busSalvataggioObj.CodiceOggetto
                                // instead.
                                this.cmbOggetto.SelectedValue = "";

                                busSalvataggioObj.CodiceOggetto = item.codOggetto;
                            }
                            // Every entry, main or not, is added to the list that
                            // OUTLOOK_IntegrazioneByOggetto later receives.
                            busSalvataggioObj.ListaInfoSalvataggio.Add(oInfoSalvataggio);
                        }

                        // Category data is read only inside the same module and BUSNESS check;
                        // otherwise codiceCategoria stays 0 and ElencoCampi stays empty.
                        if (impostazioniOut.Categoria != null)
                        {
                            if (impostazioniOut.Categoria.CodCategoria > 0)
                            {
                                // The code is turned to text and parsed back, so a CodCategoria of
                                // 12 gives codiceCategoria 12.
                                int.TryParse(impostazioniOut.Categoria.CodCategoria.ToString(), out codiceCategoria);
                            }
                            if (codiceCategoria > 0 && impostazioniOut.Categoria.AttributiCategoria != null)
                            {
                                foreach (UtilityOutlook.OutlookIntegrazioneCategoriaAttributo attributo in impostazioniOut.Categoria.AttributiCategoria)
                                {
                                    // Values are keyed by field number; a repeated numeroCampo
                                    // makes Add throw into the catch.
                                    ElencoCampi.Add(attributo.numeroCampo, attributo.valore);
                                }
                            }
                        }
                    }

                    // Hidden during construction whenever a settings block was given; Load shows
                    // it again unless ElaborazioneNonVisibile is set or the file folder is
                    // missing.
                    this.Visible = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("ERR: '" + ex.ToString() + "'", enumErrorType.Error);
            }
        }

        /// <summary>
        /// Selects the category option by default and replaces the designer texts with messages
        /// fetched by key through base.GetMsg; a failure is logged and the cursor is reset in
        /// finally.
        /// </summary>
        public void InitializeDesignComponent()
        {

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The ToggleStateChanged handler wired in InitializeComponent runs
                // ImpostaVisualizzazione here, so panel visibility is set before the constructor
                // applies the incoming options.
                optCategorie.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
                this.Text = base.GetMsg("E5654D45-A4D4-43B5-906A-9264B5089727");
                btnCambioDitta.Text = base.GetMsg("23B9BDAF-C577-428F-B92D-817EAD5CFFF9");
                btnVerificaBus.Text = base.GetMsg("5863A9BE-83CC-40B8-B12B-6C6719312EE8");
                chkSalvataggioAutomatico.Text = base.GetMsg("0332AA4F-8F38-4559-BBE3-40D0DCD9A1AA");
                lblInfo.Text = base.GetMsg("A10F35C7-DCEF-49A8-ABBD-3EAC49AE2A9D");
                optCategorie.Text = base.GetMsg("A09FE2F5-8B21-4010-B7F8-B7E43E058AAA");
                optOggettoBusienss.Text = base.GetMsg("BDA33F08-8385-480A-B2AD-51AD0D0734C2");
                radGroupBox3.Text = base.GetMsg("2F3EE152-EC8D-45AE-A4AE-33A13B92169A");
                radLabel1.Text = base.GetMsg("4B579312-F8B1-4CC5-ADDA-DE659DB0FA82");
                radLabel10.Text = base.GetMsg("0D97DC37-165B-4DC3-A886-0800EF61B594");
                radLabel22.Text = base.GetMsg("61CA9080-BD24-45B4-ADCD-32E04617465C");
                radLabel8.Text = base.GetMsg("E9B36BF5-CE20-4981-97AD-F15FD8661EC2");
                radLabel9.Text = base.GetMsg("33F65A81-810D-4393-99A2-50FCFFBDD2D1");
                rgbIntestazione.Text = base.GetMsg("D0361E4A-0753-45A6-85CB-3A4B4AAFAB07");
                rgbSeleziona.Text = base.GetMsg("53EBFF22-0E8C-47FC-BC96-F245A874CF94");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Carico tutte le tipologie di oggetti di Business File
        /// </summary>
        /// <returns></returns>
        ClsBusOggetti.BUS_Oggetti_Collection LoadOggetti()
        {
            // An empty object is inserted at index 0, so the combo starts with a blank choice and
            // the returned list holds at least one item even when GetAllVisible returns none.
            ClsBusOggetti.BUS_Oggetti_Collection listOggetti = ClsBusOggetti.GetAllVisible(true);
            ClsBusOggetti oggetto = new ClsBusOggetti();
            listOggetti.Insert(0, oggetto);
            // The combo is bound only for users with the BusinessFilePlus module; the list is
            // returned either way for the constructor's code check.
            if (new ClsSecurity().IsUtenteAbilitatoModulo(enumModuli.MR_BusinessFilePlus, false))
            {
                cmbOggetto.DataSource = null;
                if (listOggetti.Count > 0)
                {
                    cmbOggetto.DisplayMember = "Descrizione";
                    cmbOggetto.ValueMember = "Codice";
                    // Binding may change the selection and so raise
                    // cmbOggetto_SelectedIndexChanged, which rebuilds the key controls.
                    cmbOggetto.DataSource = listOggetti;
                }
            }
            return listOggetti;
        }

        /// <summary>
        /// Gestione elaborazioni delle email in base al tipo fdi elaborazione
        /// </summary>
        /// <param name="bAutomatico">true se è l'integrazione è automatico false se l'elaborazione è stata confermata dagll'utente</param>
        void LanciaElaborazione(bool bAutomatico)
        {

            // Moving focus to the menu and calling EndEdit commits a pending edit in the file
            // grid, so listaFile holds the final ticks before files are deleted.
            Cursor.Current = Cursors.WaitCursor;
            this.radMenu.Focus();
            this.grdFile.EndEdit();
            string Tipo = "";
            if (optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                Tipo = this.cmbOggetto.SelectedValue.ToString();
            }
            else
            {
                Tipo = "CATEGORIE BF";
            }

            // Unticked files are deleted from disk before any integration runs, whatever its
            // outcome; delete errors are ignored and such a file stays in place.
            foreach (FileSelezionati file in listaFile)
            {
                if (!file.Selezionati)
                {
                    try
                    {
                        File.Delete(file.PathFile);
                    }
                    catch
                    { }
                }
            }


            ClsIntegrazioneSdk clsInt = new ClsIntegrazioneSdk();
            // Called with CRC before integrating, as VerificaOggetto and btnMaster2_Click also do.
            clsInt.TabellaEsistente(CRC);

            // Logs the start with elaborazione true; the object branch logs again with false after
            // a successful run.
            this.ScriviLogOutlookAddin(true);

            if (this.optCategorie.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
            {

                string report = string.Empty;
                // The category call returns its report through out; errors it raises are read back
                // from the ClsException message list right after.
                IntegrazioneOutlook.OUTLOOK_IntegrazioneByCategorie(this.Id_Msg, PathCartellaTmp, objOutlook, bAutomatico, ElencoCampi, codiceCategoria, bForzaCategoria, out report);
                ClsException.TipoMessaggio = enumMessaggeType.MSG;
                List<ClsErrore> listaMessaggi = ClsException.GetListaMessaggiErrore();
                // Errors win: they are shown joined by line breaks and the form stays open;
                // otherwise a non-empty report is shown as information.
                if (listaMessaggi != null && listaMessaggi.Count > 0)
                {
                    ClsException.GestException(string.Join(Environment.NewLine, listaMessaggi.Select(x => x.Descrizione.ToString()).ToArray()), enumErrorType.Error);
                }
                else
                {
                    if (report.Trim() != string.Empty)
                    {
                        ClsException.GestException(report, enumErrorType.Info);
                    }

                    // Only automatic category runs close the form; an empty report then gets its
                    // own notice before closing.
                    if (bAutomatico == true)
                    {
                        if (report.Trim() == string.Empty)
                        {
                            ClsException.GestException("Nessun file è stato selezionato per l'elaborazione!", enumErrorType.Info);
                        }
                        this.Close();
                    }
                }
            }
            else // Oggetto singolo
            {


                string outMessage = "";
                string outMessageInfo = "";

                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                // Becomes true when any preset entry is the main one.
                bool bChekCampiValorizzati2 = false;
                if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                {
                    foreach (ClsInfoSalvataggio itemSalva in busSalvataggioObj.ListaInfoSalvataggio)
                    {
                        if (itemSalva.bPrincipale == true)
                        {
                            bChekCampiValorizzati2 = true;
                        }
                    }
                }

                // With a main entry and an empty combo no keys are read and null is passed on;
                // otherwise GetElencoChiavi validates the controls and a failure stops here, after
                // the unticked files were already deleted.
                if (Convert.ToString(this.cmbOggetto.SelectedValue) == "" && bChekCampiValorizzati2 == true)
                {
                    ElencoChiaviBusSalvataggio = null;
                }
                else
                {
                    if (!GetElencoChiavi(out ElencoChiaviBusSalvataggio, true))
                    {
                        return;
                    }
                }
                // A main entry replaces the combo code with busSalvataggioObj.CodiceOggetto; the
                // blank first item gives an empty code, which is refused with a warning below.
                var codiceOggetto = this.cmbOggetto.SelectedValue.ToString();
                if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                {
                    foreach (ClsInfoSalvataggio itemSalva in busSalvataggioObj.ListaInfoSalvataggio)
                    {
                        if (itemSalva.bPrincipale == true)
                        {
                            codiceOggetto = busSalvataggioObj.CodiceOggetto;
                        }
                    }
                }

                if (string.IsNullOrEmpty(codiceOggetto))
                {
                    ClsException.GestException("Selezionare un oggetto Business", enumErrorType.Warning);
                    return;
                }

                // On failure outMessage is shown as an error and the form stays open; on success
                // outMessageInfo is shown when set, the end is logged and the form closes.
                if (!IntegrazioneOutlook.OUTLOOK_IntegrazioneByOggetto(this.Id_Msg, PathCartellaTmp, codiceOggetto, ElencoChiaviBusSalvataggio, objOutlook, bAutomatico, ElencoCampi, codiceCategoria, bForzaCategoria, busSalvataggioObj, ref outMessage, ref outMessageInfo))
                {
                    ClsException.TipoMessaggio = enumMessaggeType.MSG;
                    ClsException.GestException(outMessage, enumErrorType.Error);
                    return;
                }
                ClsException.TipoMessaggio = enumMessaggeType.MSG;

                if (!string.IsNullOrEmpty(outMessageInfo))
                {
                    ClsException.GestException(outMessageInfo, enumErrorType.Info);
                }

                this.ScriviLogOutlookAddin(false);
                Cursor.Current = Cursors.Default;
                this.Close();
                
            }
        }


        /// <summary>
        /// Reads every control tagged "B" in grdControlli into a dictionary keyed by lower-cased
        /// control name, checking each name against the field types from clsKeyBusSalvataggio; it
        /// returns false after a warning on the first field that fails.
        /// </summary>
        private bool GetElencoChiavi(out Dictionary<string, string> ElencoChiaviBusSalvataggio, bool bChekCampiValorizzati)
        {
            ElencoChiaviBusSalvataggio = new Dictionary<string, string>();
            Dictionary<string, string> dizSalva = clsKeyBusSalvataggio.GetElencoCampiBUS_SalvataggioDoc();
            Dictionary<string, string> dizLowerCaseKey = new Dictionary<string, string>();
            foreach (KeyValuePair<string, string> x in dizSalva)
            {
                // Type-table keys are trimmed and lower-cased to match the lower-cased control
                // names; two keys differing only in case or spaces would make Add throw.
                dizLowerCaseKey.Add(x.Key.Trim().ToLower(), x.Value);
            }
            dizSalva = dizLowerCaseKey;

            foreach (System.Windows.Forms.Control c in grdControlli.Controls)
            {
                if (System.Convert.ToString(c.Tag) == "B")
                {
                    //DDL
                    string KeyName = c.Name.Trim().ToLower();
                    // Text controls give their Text; drop-downs give their SelectedValue, which
                    // must be set even when bChekCampiValorizzati is false.
                    string Value = c.Text;
                    if (c.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                    {
                        RadDropDownList DDLValue = (RadDropDownList)c;
                        if (DDLValue.SelectedValue == null)
                        {
                            ClsException.GestException("Attenzione il campo :'" + KeyName + "' deve essere valorizzato. ", enumErrorType.Warning);
                            return false;
                        }
                        Value = DDLValue.SelectedValue.ToString();
                    }

                    string TipoCampo = "";
                    // A control whose name is not in the type table always fails, whatever
                    // bChekCampiValorizzati says.
                    if (!dizSalva.TryGetValue(KeyName, out TipoCampo))
                    {
                        ClsException.GestException("Attenzione il campo :'" + KeyName + "' non è presente nella tabella bus salvataggio doc", enumErrorType.Warning);
                        return false;
                    }
                    TipoCampo = TipoCampo.ToLower().Trim();

                    // Number and date fields are checked only when bChekCampiValorizzati is true:
                    // "12" passes for int, "12a" fails and the control gets focus. Otherwise the
                    // text is added as typed.
                    if (TipoCampo == "int" || TipoCampo == "smallint")
                    {
                        int S = 0;
                        if (!int.TryParse(Value, out S))
                        {
                            if (bChekCampiValorizzati == true)
                            {
                                ClsException.GestException("Inserire il campo: '" + ClsDecodifica.GetDescrizione(KeyName) + "' correttamente", enumErrorType.Warning);
                                c.Focus();
                                return false;
                            }
                        }
                    }


                    if (TipoCampo == "datetime")
                    {
                        DateTime data = new DateTime();
                        if (!DateTime.TryParse(Value, out data))
                        {
                            if (bChekCampiValorizzati == true)
                            {
                                ClsException.GestException("Inserire il campo: '" + ClsDecodifica.GetDescrizione(KeyName) + "' correttamente", enumErrorType.Warning);
                                c.Focus();
                                return false;
                            }
                        }
                    }


                    // Keys are lower-cased names, so btnMaster2_Click looks them up in lower case
                    // and SetElencoChiavi compares ignoring case.
                    ElencoChiaviBusSalvataggio.Add(KeyName, Value);
                }
            }
            return true;
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Uses the automatic flag decided in the constructor instead of the checkbox.
            this.LanciaElaborazione(bIntegrazioneAutomatico);
        }

        private void radMenuItem4_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which saves the size and checkbox state.
            this.Close();
        }

        private void optOggettoBusiness_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            ImpostaVisualizzazione();
        }

        /// <summary>
        /// Both option handlers call this, so the object panel and btnVerificaBus follow the
        /// business object option whenever either option changes.
        /// </summary>
        private void ImpostaVisualizzazione()
        {
            if (optOggettoBusienss.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
            {
                grboxOggettoBusiness.Visible = true;
                btnVerificaBus.Enabled = true;
            }
            else
            {
                grboxOggettoBusiness.Visible = false;
                btnVerificaBus.Enabled = false;
            }

        }

        private void optCategorie_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            ImpostaVisualizzazione();
        }

        private void Frm_ImpostazioniArchiviazioni_Load(object sender, EventArgs e)
        {
            // Without the module only category archiving is possible: the object panel is hidden
            // and its option disabled.
            if (!new ClsSecurity().IsUtenteAbilitatoModulo(enumModuli.MR_BusinessFilePlus, false))
            {
                grboxOggettoBusiness.Visible = false;
                this.optCategorie.IsChecked = true;
                optOggettoBusienss.Enabled = false;
            }

            // This local hides the field. It becomes PathCartellaTmp\Id_Msg when that folder
            // exists, otherwise the LOG_EMAIL folder under the application path plus Id_Msg.
            string PathFile = "";
            if (Directory.Exists(PathCartellaTmp))
            {
                string pathCartella = Path.Combine(PathCartellaTmp, Id_Msg);
                if (Directory.Exists(pathCartella))
                {
                    PathFile = pathCartella;
                }
            }

            if (PathFile == "")
            {
                PathFile = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                PathFile = Path.Combine(PathFile, Id_Msg);
            }
            // If the folder chosen does not exist an error is shown and the rest of Load is
            // skipped: no files, no reapplied drop-downs, no hidden run and no restored size.
            if (PathFile == "" || !Directory.Exists(PathFile))
            {
                ClsException.GestException("Path inesistente: '" + PathFile + "'", enumErrorType.Error);
                return;
            }
            DirectoryInfo d = new DirectoryInfo(PathFile);
            foreach (var file in d.GetFileSystemInfos())
            {
                // Entries without an extension are skipped, and so are entries whose attributes
                // are exactly Directory.
                if (!string.IsNullOrEmpty(file.Extension) && file.Attributes != FileAttributes.Directory)
                {
                    FileSelezionati fileSel = new FileSelezionati();
                    fileSel.NomeFile = file.Name;
                    fileSel.PathFile = file.FullName;
                    // Names containing "imag", such as "image001.png", start unticked and are
                    // deleted on processing unless the user ticks them.
                    if (file.Name.Contains("imag"))
                    {
                        fileSel.Selezionati = false;
                    }
                    else
                    {
                        fileSel.Selezionati = true;
                    }
                    this.listaFile.Add(fileSel);
                }
            }

            this.grdFile.DataSource = this.listaFile;

            // Reapplies the drop-down values recorded during construction to controls of the same
            // name found anywhere inside grdControlli.
            foreach (var item in ValoriComboXML)
            {
                Control[] c = grdControlli.Controls.Find(item.Key, true);
                if (c != null)
                {
                    foreach (Control c1 in c)
                    {
                        if (c1.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                        {
                            ((RadDropDownList)c1).SelectedValue = item.Value;
                        }
                    }
                }
            }
            // From here on SetElencoChiavi records no more drop-down values.
            this.ValoriComboXML = null;
            // The hidden run starts before the saved checkbox is restored below, so it uses the
            // checkbox state set in the constructor.
            if (this.ElaborazioneNonVisibile == true)
            {
                this.Visible = false;
                LanciaElaborazione(chkSalvataggioAutomatico.Checked);
            }
            else { this.Visible = true; }


            try
            {
                int Width;
                int Height;

                // GetRecent returns the size saved when the form last closed; if found, the form
                // is resized and centred.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE", out Width, out Height))
                {
                    this.Width = Width;
                    this.Height = Height;
                    this.CenterToScreen();
                }

                // The checkbox entry is saved as 1,1 or 0,0; only the first number is tested, 0
                // unticks and any other value ticks, which then applies to later manual runs.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", out Width, out Height))
                {
                    if (Width == 0)
                    {
                        chkSalvataggioAutomatico.Checked = false;
                    }
                    else
                    {
                        chkSalvataggioAutomatico.Checked = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Error);
            }
        }

        private void cmbOggetto_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {

            lblInfo.Text = "";
            // The old key controls are dropped on every change; a null or blank selection leaves
            // the panel empty.
            grdControlli.Controls.Clear();

            if (this.cmbOggetto.SelectedValue != null && Convert.ToString(cmbOggetto.SelectedValue) != "")
            {
                string codiceBusObject = this.cmbOggetto.SelectedValue.ToString();
                LoadControlliBusOggetto(codiceBusObject);
            }
        }

        /// <summary>
        /// Carico i controlli corrispondenti ai campi salvataggio
        /// </summary>
        /// <param name="codiceOggetto"></param>
        private void LoadControlliBusOggetto(string codiceOggetto)
        {
            try
            {
                grdControlli.Controls.Clear();
                ClsBusOggetti oBusOggetto = ClsBusOggetti.GetByPK(codiceOggetto);
                if (oBusOggetto != null)
                {
                    // Rows are stacked 25 pixels apart from y 10, labels at x 10 and inputs at x
                    // 140; a document-type object always uses the first row, so its first ordinary
                    // field sits at y 35.
                    int y = 10;
                    // Workaround fisso per i tipi di documenti.
                    if (oBusOggetto.AmmetteTipoDoc)
                    {
                        bool bContineCampoTipo = false;
                        // An object that allows document types but has no CampoTipoDoc stops after
                        // a warning with no controls built.
                        if (oBusOggetto.CampoTipoDoc == null)
                        {
                            ClsException.GestException("Attenzione oggetto che ammette tipo documento, ma non ha valorizzato correttamete il campo TipoDocumento", enumErrorType.Warning);
                            return;
                        }
                        string tipoDocumento = oBusOggetto.CampoTipoDoc.Trim().ToLower();
                        if (!string.IsNullOrEmpty(oBusOggetto.CampoTipoDoc))
                        {
                            // The type field gets a drop-down only if its name occurs in
                            // CampiSalvataggioDoc, by a substring test on the lower-cased list.
                            if (oBusOggetto.CampiSalvataggioDoc.Trim().ToLower().Contains(tipoDocumento))
                            {
                                bContineCampoTipo = true;
                            }
                        }
                        if (bContineCampoTipo)
                        {
                            string sname = "lbl_" + oBusOggetto.CampoTipoDoc;
                            if (grdControlli.Controls[sname] == null)
                            {
                                Telerik.WinControls.UI.RadLabel lblDescrizione = new Telerik.WinControls.UI.RadLabel();
                                lblDescrizione.AutoSize = false;
                                lblDescrizione.Location = new System.Drawing.Point(10, y);
                                lblDescrizione.Size = new Size(120, 25);
                                lblDescrizione.Text = ClsDecodifica.GetDescrizione(oBusOggetto.CampoTipoDoc);
                                grdControlli.Controls.Add(lblDescrizione);
                            }

                            RadDropDownList txtKeyBus = new RadDropDownList();
                            // For PRIMA_NOTA the drop-down lists the causals of the current
                            // business company; any other object lists its internal codes.
                            if (oBusOggetto.Codice.ToUpper() == "PRIMA_NOTA")
                            {

                                txtKeyBus.ValueMember = "tb_codcauc";
                                txtKeyBus.DisplayMember = "tb_descauc";
                                txtKeyBus.DataSource = ClsTabcauc.GetListTabCauc(ClsFramework.AziendaBusiness);

                            }
                            else
                            {
                                txtKeyBus.ValueMember = "TipologiaOggetto";
                                txtKeyBus.DisplayMember = "DescrizioneEstesa";
                                txtKeyBus.DataSource = ClsBus_CodificaInternaOggetti.GetByCodOggetto(oBusOggetto.Codice);
                            }

                            txtKeyBus.Location = new System.Drawing.Point(140, y);
                            // Naming the drop-down after the field is what lets GetElencoChiavi
                            // and SetElencoChiavi match it to its key.
                            txtKeyBus.Name = oBusOggetto.CampoTipoDoc;
                            txtKeyBus.Size = new Size(160, 25);
                            txtKeyBus.DropDownStyle = RadDropDownStyle.DropDownList;
                            txtKeyBus.ThemeName = "";

                            txtKeyBus.SelectedIndexChanged += ddl_SelectedIndexChanged;
                            // Tag "B" marks the control as a key input for the readers and writers
                            // of grdControlli.
                            txtKeyBus.Tag = "B";
                            grdControlli.Controls.Add(txtKeyBus);
                        }
                        y = y + 25;
                    }

                    if (!string.IsNullOrEmpty(oBusOggetto.CampiSalvataggioDoc))
                    {
                        // Items are split on commas; the comparisons below trim them, but the
                        // control name keeps each item as written.
                        string[] CampiSalvataggioDoc = oBusOggetto.CampiSalvataggioDoc.Split(',');

                        foreach (string item in CampiSalvataggioDoc)
                        {
                            // Ho già messo sopra il campo Tipo documento se ammette tipo documento
                            string tipoDocumento = "";
                            if (!string.IsNullOrEmpty(oBusOggetto.CampoTipoDoc))
                            {
                                tipoDocumento = oBusOggetto.CampoTipoDoc.Trim().ToLower();
                            }
                            // codditt and the document-type field are skipped here; y advances
                            // only for the fields that get a row.
                            if (item.Trim().ToLower() != "codditt".Trim().ToLower() && item.Trim().ToLower() != tipoDocumento)
                            {
                                string gridColKeyName = "lbl_" + item;
                                if (grdControlli.Controls[gridColKeyName] == null)
                                {
                                    Telerik.WinControls.UI.RadLabel lblDescrizione = new Telerik.WinControls.UI.RadLabel();
                                    lblDescrizione.AutoSize = false;
                                    lblDescrizione.Location = new System.Drawing.Point(10, y);
                                    lblDescrizione.Size = new Size(120, 25);
                                    lblDescrizione.Text = ClsDecodifica.GetDescrizione(item);
                                    grdControlli.Controls.Add(lblDescrizione);
                                }

                                string keyname = item;
                                // A control already present under that name is not added again,
                                // but y still advances for its row.
                                if (grdControlli.Controls[keyname] == null)
                                {
                                    RadMaskedEditBox txtKeyBus = new RadMaskedEditBox();
                                    txtKeyBus.AutoSize = true;
                                    txtKeyBus.Location = new System.Drawing.Point(140, y);
                                    txtKeyBus.Name = keyname;
                                    txtKeyBus.Size = new Size(100, 25);
                                    txtKeyBus.ThemeName = "";
                                    txtKeyBus.Text = "";
                                    txtKeyBus.Tag = "B";
                                    // Any edit clears the verification text in lblInfo.
                                    txtKeyBus.TextChanged += txt_TextChanged;
                                    grdControlli.Controls.Add(txtKeyBus);
                                }

                                y = y + 25;
                            }
                        }
                    }
                }
            }
            catch (Exception ex1)
            {
                // Errors raise only a warning, and controls added before the error stay in the
                // panel.
                ClsException.GestException(ex1.Message, enumErrorType.Warning);
            }

        }


        private void ddl_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Changing a key clears the verification result, which may no longer match.
            lblInfo.Text = "";
        }

        private void txt_TextChanged(object sender, EventArgs e)
        {
            lblInfo.Text = "";
        }


        /// <summary>
        /// Writes a log record only when the LOG_OUTLOOK_ADDIN parameter for the current company
        /// and login is "S". In category mode it returns before logging; in object mode it joins
        /// the "B" controls, e.g. "Tipo : X|numero : '15'".
        /// </summary>
        private void ScriviLogOutlookAddin(bool elaborazione)
        {
            string par_valore = "";
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LOG_OUTLOOK_ADDIN, ClsFramework.CodiceDitta, ClsFramework.Login, out par_valore) && par_valore.Trim().ToUpper() == "S")
            {

                var tipo = string.Empty;
                var elementiSalvati = string.Empty;
                if (optCategorie.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
                {
                    tipo = "CATEGORIE BF";
                    return;
                }
                else
                {
                    elementiSalvati = "Tipo : " + this.cmbOggetto.SelectedValue.ToString();
                }

                foreach (Control c in grdControlli.Controls)
                {
                    if (c.Tag != null && System.Convert.ToString(c.Tag) == "B")
                    {
                        string keyname = c.Name;
                        string keyvalue = c.Text;
                        elementiSalvati = elementiSalvati + "|" + keyname + " : '" + keyvalue + "'";
                    }
                    // tipo becomes "OGGETTO BUS" as soon as grdControlli holds any control, tagged
                    // or not; with an empty panel it stays empty.
                    tipo = "OGGETTO BUS";
                }
                UtilityBF.LogOutlook(Id_Msg, ClsFramework.Login, ClsFramework.CodiceDitta, objOutlook.Data, PathCartellaTmp, elementiSalvati, tipo, PathFile, objOutlook.Mittente, elaborazione);
            }
        }

        private void btnSalvaAutomatico_Click(object sender, EventArgs e)
        {
            // The visible Salva button passes the checkbox state as the automatic flag.
            LanciaElaborazione(chkSalvataggioAutomatico.Checked);
        }

        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
            frm_CambioDitta frmDitta = new frm_CambioDitta();
            frmDitta.ShowDialog();
            frmDitta.Dispose();
            // After the company dialog closes, the label shows whatever ClsFramework.CodiceDitta
            // now holds.
            radlblDittaCorrente.Text = string.Empty;
            if (!string.IsNullOrEmpty(ClsFramework.CodiceDitta))
            {
                radlblDittaCorrente.Text = ClsFramework.CodiceDitta;
            }
        }

        private void Frm_ImpostazioniArchiviazioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the size and the checkbox as 1,1 or 0,0 for Load to read next time;
                // errors are ignored and the shared objects are dropped in finally.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE", this.Width, this.Height);
                if (chkSalvataggioAutomatico.Checked)
                {
                    rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", 1, 1);
                }
                else
                {
                    rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", 0, 0);
                }
            }
            catch
            {
            }
            finally
            {
                objOutlook = null;
                ElencoCampi = null;
                ValoriComboXML = null;
                rec = null;
                listaFile = null;
            }
        }

        private void btnVerificaBus_Click(object sender, EventArgs e)
        {
            // Focus moves to the menu first, as in LanciaElaborazione, before the keys are read.
            radMenu.Focus();
            VerificaOggetto(true);
        }
        private void VerificaOggetto(bool fromBtn)
        {
            // Works only in object mode: reads the keys with type checks, asks
            // OUTLOOK_VerificaOggetto and shows its info in lblInfo; the report is shown as a
            // warning only when called from the button.
            if (optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                GetElencoChiavi(out ElencoChiaviBusSalvataggio, true);
                string report = "";
                string info = "";
                ClsIntegrazioneSdk clsInt = new ClsIntegrazioneSdk();
                clsInt.TabellaEsistente(CRC);
                if (IntegrazioneOutlook.OUTLOOK_VerificaOggetto(this.cmbOggetto.SelectedValue.ToString(), ElencoChiaviBusSalvataggio, ref info, ref report) == false)
                {
                    if (fromBtn == true)
                    {
                        ClsException.GestException(report, enumErrorType.Warning);
                    }
                }
                lblInfo.Text = info;
            }
        }

        private void btnMaster2_Click(object sender, EventArgs e)
        {
            // Opens the filter dialog for the selected object, seeding it with the document-type
            // key and the shown text of its control; keys are read here without type checks.
            if (this.optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                ClsIntegrazioneSdk clsInt = new ClsIntegrazioneSdk();
                clsInt.TabellaEsistente(CRC);

                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                GetElencoChiavi(out ElencoChiaviBusSalvataggio, false);
                Dictionary<string, string> DizionarioBus_SalvataggioCampoOrigine = new Dictionary<string, string>();
                Dictionary<string, string> DizionarioBus_SalvataggioCampoOrigineValori = new Dictionary<string, string>();
                string CodOggetBusiness1 = this.cmbOggetto.SelectedValue.ToString();

                ClsBusOggetti oggettoBusiness = ClsBusOggetti.GetByPK(CodOggetBusiness1);

                if (oggettoBusiness != null)
                {
                    if (oggettoBusiness.AmmetteTipoDoc && !string.IsNullOrEmpty(oggettoBusiness.CampoTipoDoc))
                    {
                        string tipoDocumento = oggettoBusiness.CampoTipoDoc.Trim().ToLower();
                        // The lower-cased name matches the lower-cased keys from GetElencoChiavi.
                        if (ElencoChiaviBusSalvataggio.ContainsKey(tipoDocumento))
                        {
                            string tipoDocValore = ElencoChiaviBusSalvataggio[tipoDocumento].ToString();
                            DizionarioBus_SalvataggioCampoOrigine.Add(tipoDocumento, tipoDocValore);
                            // The string indexer of a WinForms control collection finds the
                            // control by name ignoring case.
                            Control t = this.grdControlli.Controls[tipoDocumento];
                            if (t != null)
                            {
                                DizionarioBus_SalvataggioCampoOrigineValori.Add(tipoDocumento, t.Text);
                            }
                        }
                    }

                    frm_filtro lbus1 = new frm_filtro(CodOggetBusiness1, DizionarioBus_SalvataggioCampoOrigine, DizionarioBus_SalvataggioCampoOrigineValori, ElencoChiaviBusSalvataggio);
                    lbus1.ShowDialog();

                    // Values returned by the dialog are written back into the controls and then
                    // verified without a warning popup.
                    if (lbus1.ElencoChiaviBusSalvataggioImpostate != null)
                    {
                        SetElencoChiavi(lbus1.ElencoChiaviBusSalvataggioImpostate, true);
                    }
                    lbus1.Dispose();
                }
                oggettoBusiness = null;
                DizionarioBus_SalvataggioCampoOrigineValori = null;                
                DizionarioBus_SalvataggioCampoOrigine = null;
                ElencoChiaviBusSalvataggio = null;
            }
        }

        /// <summary>
        /// Does nothing unless at least one key is non-blank. Each "B" control then takes the value
        /// whose key matches its name ignoring case; with no match the default pair gives a null
        /// value.
        /// </summary>
        private void SetElencoChiavi(Dictionary<string, string> ElencoChiaviBusSalvataggio, bool verificaOggetto)
        { 
            bool b = false;
            foreach (KeyValuePair<string, string> item in ElencoChiaviBusSalvataggio)
            {
                if (!string.IsNullOrEmpty(item.Key.Trim()))
                {
                    b = true;
                    break;
                }
            }

            if (!b)
            {
                return;
            }

            foreach (Control ctl in grdControlli.Controls)
            {
                if (Convert.ToString(ctl.Tag) == "B")
                {
                    var valore = ElencoChiaviBusSalvataggio.FirstOrDefault(x => x.Key.ToLower() == ctl.Name.ToLower());
                    if (ctl.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                    {
                        ((RadDropDownList)ctl).SelectedValue = valore.Value;
                        // While ValoriComboXML is still set, that is before Load ends, the first
                        // value per drop-down name is recorded so Load can apply it again.
                        if (ValoriComboXML != null && ValoriComboXML.Keys.Contains(ctl.Name) == false)
                        {
                            ValoriComboXML.Add(ctl.Name, valore.Value);

                        }

                    }
                    else
                    {
                        ctl.Text = valore.Value;
                    }
                }
            }
            
           
            // Verification follows only when asked, and then shows no warning popup.
            if (verificaOggetto)
            {
                VerificaOggetto(false);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: the mail header docked at the top, a split container with the
        /// archiving options on the left and the file grid on the right, and a menu with Salva, a
        /// collapsed Elabora, Strumenti and Chiudi.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ImpostazioniArchiviazioni));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.optCategorie = new Telerik.WinControls.UI.RadRadioButton();
            this.optOggettoBusienss = new Telerik.WinControls.UI.RadRadioButton();
            this.btnSalvaEsci = new VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnSalvaRiga = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.btnSalvaAutomatico = new VELTADEX_RadMenuItem();
            this.btnCambioDitta = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.cmbOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel22 = new Telerik.WinControls.UI.RadLabel();
            this.lblSender = new Telerik.WinControls.UI.RadLabel();
            this.rgbIntestazione = new Telerik.WinControls.UI.RadGroupBox();
            this.radlblDittaCorrente = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.chkSalvataggioAutomatico = new Telerik.WinControls.UI.RadCheckBox();
            this.lblData = new Telerik.WinControls.UI.RadLabel();
            this.lblOggetto = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.grboxOggettoBusiness = new Telerik.WinControls.UI.RadGroupBox();
            this.lblInfo = new Telerik.WinControls.UI.RadLabel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.grdControlli = new Telerik.WinControls.UI.RadGroupBox();
            this.rgbSeleziona = new Telerik.WinControls.UI.RadGroupBox();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdFile = new VELTADEX_RadGridView();
            this.btnVerificaBus = new VELTADEX_RadMenuItem();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.optCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optOggettoBusienss)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSender)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbIntestazione)).BeginInit();
            this.rgbIntestazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radlblDittaCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSalvataggioAutomatico)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxOggettoBusiness)).BeginInit();
            this.grboxOggettoBusiness.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdControlli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbSeleziona)).BeginInit();
            this.rgbSeleziona.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // optCategorie
            // 
            this.optCategorie.Location = new System.Drawing.Point(25, 25);
            this.optCategorie.Name = "optCategorie";
            this.optCategorie.RootElement.ControlBounds = new System.Drawing.Rectangle(25, 25, 110, 18);
            this.optCategorie.Size = new System.Drawing.Size(276, 19);
            this.optCategorie.TabIndex = 0;
            this.optCategorie.TabStop = false;
            this.optCategorie.Text = "Archiviazione tramite categorie di Business File";
            this.optCategorie.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.optCategorie_ToggleStateChanged);
            // 
            // optOggettoBusienss
            // 
            this.optOggettoBusienss.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optOggettoBusienss.Location = new System.Drawing.Point(25, 50);
            this.optOggettoBusienss.Name = "optOggettoBusienss";
            this.optOggettoBusienss.RootElement.ControlBounds = new System.Drawing.Rectangle(25, 50, 110, 18);
            this.optOggettoBusienss.Size = new System.Drawing.Size(233, 19);
            this.optOggettoBusienss.TabIndex = 1;
            this.optOggettoBusienss.Text = "Archiviazione tramite oggetto Business";
            this.optOggettoBusienss.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optOggettoBusienss.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.optOggettoBusiness_ToggleStateChanged);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Text = "";
            this.btnNuovaRiga.ToolTipText = "Nuova Riga";
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "";
            this.btnRipristina.ToolTipText = "Ripristina";
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "";
            this.btnEliminaRiga.ToolTipText = "Elimina riga ";
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "";
            this.btnEsci.ToolTipText = "Esci";
            // 
            // btnSalvaAutomatico
            // 
            this.btnSalvaAutomatico.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaAutomatico.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaAutomatico.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaAutomatico.Image")));
            this.btnSalvaAutomatico.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaAutomatico.Name = "btnSalvaAutomatico";
            this.btnSalvaAutomatico.Text = "Salva";
            this.btnSalvaAutomatico.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaAutomatico.ToolTipText = "Salva";
            this.btnSalvaAutomatico.Click += new System.EventHandler(this.btnSalvaAutomatico_Click);
            // 
            // btnCambioDitta
            // 
            this.btnCambioDitta.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCambioDitta.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCambioDitta.Image = null;
            this.btnCambioDitta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCambioDitta.Name = "btnCambioDitta";
            this.btnCambioDitta.Text = "Cambio ditta";
            this.btnCambioDitta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCambioDitta.ToolTipText = "Cambio ditta";
            this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.radMenuItem4_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Elabora";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Elabora";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // cmbOggetto
            // 
            this.cmbOggetto.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.cmbOggetto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbOggetto.AutoSize = false;
            this.cmbOggetto.Location = new System.Drawing.Point(122, 13);
            this.cmbOggetto.Name = "cmbOggetto";
            this.cmbOggetto.Size = new System.Drawing.Size(156, 24);
            this.cmbOggetto.TabIndex = 38;
            this.cmbOggetto.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggetto_SelectedIndexChanged);
            // 
            // radLabel22
            // 
            this.radLabel22.Location = new System.Drawing.Point(14, 18);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(102, 19);
            this.radLabel22.TabIndex = 39;
            this.radLabel22.Text = "Oggetto Business";
            // 
            // lblSender
            // 
            this.lblSender.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lblSender.Location = new System.Drawing.Point(143, 78);
            this.lblSender.Name = "lblSender";
            this.lblSender.Size = new System.Drawing.Size(307, 19);
            this.lblSender.TabIndex = 44;
            this.lblSender.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit.";
            // 
            // rgbIntestazione
            // 
            this.rgbIntestazione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.rgbIntestazione.Controls.Add(this.radlblDittaCorrente);
            this.rgbIntestazione.Controls.Add(this.radLabel1);
            this.rgbIntestazione.Controls.Add(this.chkSalvataggioAutomatico);
            this.rgbIntestazione.Controls.Add(this.lblData);
            this.rgbIntestazione.Controls.Add(this.lblOggetto);
            this.rgbIntestazione.Controls.Add(this.lblSender);
            this.rgbIntestazione.Controls.Add(this.radLabel8);
            this.rgbIntestazione.Controls.Add(this.radLabel9);
            this.rgbIntestazione.Controls.Add(this.radLabel10);
            this.rgbIntestazione.Dock = System.Windows.Forms.DockStyle.Top;
            this.rgbIntestazione.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.rgbIntestazione.HeaderText = "Informazioni e-mail";
            this.rgbIntestazione.Location = new System.Drawing.Point(0, 50);
            this.rgbIntestazione.MinimumSize = new System.Drawing.Size(560, 0);
            this.rgbIntestazione.Name = "rgbIntestazione";
            this.rgbIntestazione.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.rgbIntestazione.Size = new System.Drawing.Size(692, 184);
            this.rgbIntestazione.TabIndex = 45;
            this.rgbIntestazione.Text = "Informazioni e-mail";
            // 
            // radlblDittaCorrente
            // 
            this.radlblDittaCorrente.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.radlblDittaCorrente.Location = new System.Drawing.Point(143, 25);
            this.radlblDittaCorrente.Name = "radlblDittaCorrente";
            this.radlblDittaCorrente.Size = new System.Drawing.Size(307, 19);
            this.radlblDittaCorrente.TabIndex = 48;
            this.radlblDittaCorrente.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit.";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(25, 25);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(85, 19);
            this.radLabel1.TabIndex = 47;
            this.radLabel1.Text = "Ditta corrente ";
            // 
            // chkSalvataggioAutomatico
            // 
            this.chkSalvataggioAutomatico.Location = new System.Drawing.Point(25, 149);
            this.chkSalvataggioAutomatico.Name = "chkSalvataggioAutomatico";
            this.chkSalvataggioAutomatico.Size = new System.Drawing.Size(130, 18);
            this.chkSalvataggioAutomatico.TabIndex = 46;
            this.chkSalvataggioAutomatico.Text = "Salva in automatico";
            // 
            // lblData
            // 
            this.lblData.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lblData.Location = new System.Drawing.Point(143, 53);
            this.lblData.Name = "lblData";
            this.lblData.Size = new System.Drawing.Size(69, 19);
            this.lblData.TabIndex = 43;
            this.lblData.Text = "01/01/2099";
            // 
            // lblOggetto
            // 
            this.lblOggetto.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lblOggetto.AutoSize = false;
            this.lblOggetto.Location = new System.Drawing.Point(143, 103);
            this.lblOggetto.Name = "lblOggetto";
            this.lblOggetto.Size = new System.Drawing.Size(532, 36);
            this.lblOggetto.TabIndex = 42;
            this.lblOggetto.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit. Fusce quis malesuada tortor. Ut in nulla elit. Cum sociis natoque penatibus et magnis dis parturient montes, nascetur ridiculus mus.";
            this.lblOggetto.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(25, 103);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(52, 19);
            this.radLabel8.TabIndex = 45;
            this.radLabel8.Text = "Oggetto";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(25, 78);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(90, 19);
            this.radLabel9.TabIndex = 43;
            this.radLabel9.Text = "E-mail mittente";
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(25, 53);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(87, 19);
            this.radLabel10.TabIndex = 39;
            this.radLabel10.Text = "Data creazione";
            // 
            // grboxOggettoBusiness
            // 
            this.grboxOggettoBusiness.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grboxOggettoBusiness.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grboxOggettoBusiness.Controls.Add(this.radLabel22);
            this.grboxOggettoBusiness.Controls.Add(this.lblInfo);
            this.grboxOggettoBusiness.Controls.Add(this.btnMaster2);
            this.grboxOggettoBusiness.Controls.Add(this.grdControlli);
            this.grboxOggettoBusiness.Controls.Add(this.cmbOggetto);
            this.grboxOggettoBusiness.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grboxOggettoBusiness.HeaderText = "";
            this.grboxOggettoBusiness.Location = new System.Drawing.Point(11, 77);
            this.grboxOggettoBusiness.Name = "grboxOggettoBusiness";
            this.grboxOggettoBusiness.Size = new System.Drawing.Size(318, 294);
            this.grboxOggettoBusiness.TabIndex = 46;
            // 
            // lblInfo
            // 
            this.lblInfo.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lblInfo.AutoScroll = true;
            this.lblInfo.AutoSize = false;
            this.lblInfo.Location = new System.Drawing.Point(14, 233);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(289, 56);
            this.lblInfo.TabIndex = 55;
            this.lblInfo.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit. Aliquam vestibulum commodo lacus congue mollis. Integer quis quam tellus.";
            this.lblInfo.TextAlignment = System.Drawing.ContentAlignment.TopLeft;
            // 
            // btnMaster2
            // 
            this.btnMaster2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnMaster2.Location = new System.Drawing.Point(284, 13);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(24, 24);
            this.btnMaster2.TabIndex = 54;
            this.btnMaster2.Tag = "ORIGINALE";
            this.btnMaster2.Text = "...";
            this.btnMaster2.Click += new System.EventHandler(this.btnMaster2_Click);
            // 
            // grdControlli
            // 
            this.grdControlli.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdControlli.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grdControlli.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grdControlli.HeaderText = "";
            this.grdControlli.Location = new System.Drawing.Point(14, 47);
            this.grdControlli.Name = "grdControlli";
            this.grdControlli.Size = new System.Drawing.Size(294, 180);
            this.grdControlli.TabIndex = 51;
            // 
            // rgbSeleziona
            // 
            this.rgbSeleziona.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.rgbSeleziona.Controls.Add(this.optCategorie);
            this.rgbSeleziona.Controls.Add(this.grboxOggettoBusiness);
            this.rgbSeleziona.Controls.Add(this.optOggettoBusienss);
            this.rgbSeleziona.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rgbSeleziona.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.rgbSeleziona.HeaderText = "Seleziona tipo archiviazione";
            this.rgbSeleziona.Location = new System.Drawing.Point(0, 0);
            this.rgbSeleziona.Name = "rgbSeleziona";
            this.rgbSeleziona.Size = new System.Drawing.Size(345, 383);
            this.rgbSeleziona.TabIndex = 47;
            this.rgbSeleziona.Text = "Seleziona tipo archiviazione";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.grdFile);
            this.radGroupBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Seleziona i file";
            this.radGroupBox3.Location = new System.Drawing.Point(0, 0);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Size = new System.Drawing.Size(339, 383);
            this.radGroupBox3.TabIndex = 48;
            this.radGroupBox3.Text = "Seleziona i file";
            // 
            // grdFile
            // 
            this.grdFile.AutoScroll = true;
            this.grdFile.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnEnter;
            this.grdFile.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdFile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdFile.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdFile.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdFile.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdFile.MasterTemplate.AllowAddNewRow = false;
            this.grdFile.MasterTemplate.AllowDeleteRow = false;
            this.grdFile.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdFile.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdFile.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewCheckBoxColumn1.FieldName = "Selezionati";
            gridViewCheckBoxColumn1.HeaderText = "Seleziona";
            gridViewCheckBoxColumn1.MaxWidth = 80;
            gridViewCheckBoxColumn1.Name = "Seleziona";
            gridViewCheckBoxColumn1.Width = 80;
            gridViewTextBoxColumn1.FieldName = "NomeFile";
            gridViewTextBoxColumn1.HeaderText = "File";
            gridViewTextBoxColumn1.Name = "File";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 225;
            this.grdFile.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewTextBoxColumn1});
            this.grdFile.MasterTemplate.EnableFiltering = true;
            this.grdFile.MasterTemplate.EnableGrouping = false;
            this.grdFile.MasterTemplate.MultiSelect = true;
            this.grdFile.MasterTemplate.ShowFilteringRow = false;
            this.grdFile.MasterTemplate.ShowGroupedColumns = true;
            this.grdFile.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdFile.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdFile.Name = "grdFile";
            this.grdFile.ShowHeaderCellButtons = true;
            this.grdFile.Size = new System.Drawing.Size(335, 363);
            this.grdFile.TabIndex = 9;
            // 
            // btnVerificaBus
            // 
            this.btnVerificaBus.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVerificaBus.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVerificaBus.Image = null;
            this.btnVerificaBus.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVerificaBus.Name = "btnVerificaBus";
            this.btnVerificaBus.Text = "Verifica oggetto Business";
            this.btnVerificaBus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVerificaBus.ToolTipText = "Verifica oggetto Business";
            this.btnVerificaBus.Click += new System.EventHandler(this.btnVerificaBus_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCambioDitta,
            this.radMenuSeparatorItem1,
            this.btnVerificaBus});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 234);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(692, 383);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 10;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.rgbSeleziona);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(345, 383);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.01754385F, 0F);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(345, 0);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-335, 0);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radGroupBox3);
            this.splitPanel2.Location = new System.Drawing.Point(353, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(339, 383);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.01754385F, 0F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(335, 0);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaAutomatico,
            this.btnSalva,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 21;
            // 
            // Frm_ImpostazioniArchiviazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(692, 617);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.rgbIntestazione);
            this.Controls.Add(this.radMenu);
            this.MinimumSize = new System.Drawing.Size(700, 650);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Impostazioni archiviazione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ImpostazioniArchiviazioni_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ImpostazioniArchiviazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.optCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optOggettoBusienss)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSender)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbIntestazione)).EndInit();
            this.rgbIntestazione.ResumeLayout(false);
            this.rgbIntestazione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radlblDittaCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSalvataggioAutomatico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxOggettoBusiness)).EndInit();
            this.grboxOggettoBusiness.ResumeLayout(false);
            this.grboxOggettoBusiness.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdControlli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbSeleziona)).EndInit();
            this.rgbSeleziona.ResumeLayout(false);
            this.rgbSeleziona.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdFile.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
