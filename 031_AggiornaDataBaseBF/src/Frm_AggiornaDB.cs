/*
 * A Windows Forms tool that runs database update actions against the server and database named in
 * the form. On load it fills the connection fields from the stored connection parameters and reads
 * the license and database version; these decide which items in the tools menu may later be
 * enabled. The Elabora button runs the main update, either simulated or real, and the tools menu
 * runs separate maintenance jobs. Long jobs report progress through event handlers that update the
 * two progress bars and pump the message loop. A user-initiated close asks for confirmation and
 * sets exitCode to 0.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using ClsStrutture = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using System.IO;
using System.Collections.Generic;

namespace AggiornaDataBaseBF
{
    public class Frm_AggiornaDB : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_AggiornaDB";

        /// <summary>
        /// Version values returned by ClsGestioneDB.AggiornaDatabase; after a real run, ver2
        /// greater than ver1 triggers the Registrazione.exe step.
        /// </summary>
        private decimal ver1;
        private decimal ver2;
        /// <summary>
        /// Set in Load when the license read succeeds and the ADMIN_BF module is present; without
        /// it the lot-index item stays disabled whenever the simulation box is toggled.
        /// </summary>
        private bool RiversaIndiciLotti;
        private bool AggiornaScadenzaCertificati;
        /// <summary>
        /// True only when Load obtained a database version of at least 80000; it gates the
        /// password-encryption menu item.
        /// </summary>
        private bool AggiornaPassword;

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMaskedEditBox txtDATABASE;
        private Telerik.WinControls.UI.RadMaskedEditBox txtServer;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadCheckBox chkSimulazione;
        private Telerik.WinControls.UI.RadMaskedEditBox txtPASSWORD;
        private Telerik.WinControls.UI.RadLabel lblPASSWORD;
        private Telerik.WinControls.UI.RadMaskedEditBox txtUTENTE;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList cmbTipoDB;
        private Telerik.WinControls.UI.RadProgressBar prBarCategorie;
        private Telerik.WinControls.UI.RadProgressBar prBarFile;
        private VELTADEX_RadMenuItem rdmnuStrumenti;
        private VELTADEX_RadMenuItem rdmnuAggiornaCategorie;
        private VELTADEX_RadMenuItem rdmnuConvertiNVarchar;
        private VELTADEX_RadMenuItem rdmnuIndiciLotti;
        private VELTADEX_RadMenuItem rdmnuAggiornaCert;
        private VELTADEX_RadMenuItem rdmnuCryptPwd;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadPanel radPanel1;

        /// <summary>
        /// The constructor resets this to false, so a caller must set it after construction and
        /// before the form loads. When true, Load disables every tool item and a real Elabora run
        /// ends the application.
        /// </summary>
        public bool InstallazionePersonalizzata { get; set; }

        /// <summary>
        /// Starts at 1 and becomes 0 only in FormClosed when the close reason is UserClosing;
        /// closing through Application.Exit leaves it at 1.
        /// </summary>
        public int exitCode = 1;

        public Frm_AggiornaDB()
        {
            this.InitializeComponent();
            this.InitializeDesignComponent();
            InstallazionePersonalizzata = false;
        }

        private void InitializeDesignComponent()
        {
            // Enables every tool item at construction; Load and chkSimulazione_ToggleStateChanged
            // may disable them again later.
            this.radMenu.BeginInit();
            this.rdmnuStrumenti.Enabled = true;
            this.rdmnuAggiornaCategorie.Enabled = true;
            this.rdmnuConvertiNVarchar.Enabled = true;
            this.rdmnuIndiciLotti.Enabled = true;
            this.rdmnuAggiornaCert.Enabled = true;
            this.rdmnuCryptPwd.Enabled = true;
            this.radMenu.EndInit();
        }

        private void Frm_AggiornaDB_Load(object sender, EventArgs e)
        {
            double ver = 0;

            this.prBarFile.Visible = false;
            this.prBarCategorie.Visible = false;
            RiversaIndiciLotti = false;
            AggiornaScadenzaCertificati = false;

            // Each item pairs a display text with the provider value that LeggiIni assigns through
            // SelectedValue and that the database calls receive as a string.
            cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("MSSQL Server", "SQLSERVER"));
            cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("Integrata", "SQLSERVER_INTSEC"));


            // Called before the license and version checks, so RiversaIndiciLotti,
            // AggiornaScadenzaCertificati and AggiornaPassword are still false if checking the
            // simulation box here runs the toggle handler.
            bool valoriTrovati = LeggiIni();

            using (ClsSecurity objSecurity = new ClsSecurity(null))
            {
                if (objSecurity.LeggiLicenzaDaDB(false) && objSecurity.IsModuloPresenteSuLic(ClsStrutture.enumModuli.ADMIN_BF, true))
                {
                    RiversaIndiciLotti = true;
                    AggiornaScadenzaCertificati = true;
                }
            }

            if (InstallazionePersonalizzata)
            {
                rdmnuAggiornaCategorie.Enabled = false;
                rdmnuConvertiNVarchar.Enabled = false;
                rdmnuIndiciLotti.Enabled = false;
                rdmnuAggiornaCert.Enabled = false;
                rdmnuCryptPwd.Enabled = false;
            }

            try
            {
                // The version is read only when LeggiIni found usable parameters. Any exception is
                // swallowed, leaving ver at 0, so AggiornaPassword stays false.
                if (valoriTrovati)
                {
                    ClsFramework.TrovaVersioneDatabase(out ver);
                } 
            }
            catch { }

            AggiornaPassword = false;
            if (ver >= 80000)
            {
                AggiornaPassword = true;
            }
        }

        /// <summary>
        /// Leggo dal file .ini i parametri per la connessione
        /// </summary>
        /// <returns></returns>
        private bool LeggiIni()
        {
            // Returns true only when the stored parameters could be read and at least one of the
            // five is non-empty. If all five are empty, the fields are still filled, with empty
            // values, but false is returned and Load skips the version lookup.
            txtDATABASE.Text = string.Empty;
            txtServer.Text = string.Empty;
            
            string strProvider;
            string strServer;
            string strDatabase;
            string strUserName;
            string strPassword;

            bool ret = ClsFramework.GetParametriConnectionString(out strProvider, out strServer, out strDatabase, out strUserName, out strPassword);

            if (ret)
            {
                if (String.IsNullOrEmpty(strProvider) && String.IsNullOrEmpty(strServer) && String.IsNullOrEmpty(strDatabase) && String.IsNullOrEmpty(strUserName) && String.IsNullOrEmpty(strPassword))
                {
                    ret = false;
                }

                txtDATABASE.Text = strDatabase;
                txtServer.Text = strServer;
                cmbTipoDB.SelectedValue = strProvider;
                txtPASSWORD.Text = strPassword;
                txtUTENTE.Text = strUserName;

                // Starts the form in simulation mode; chkSimulazione_ToggleStateChanged links
                // every tool item to this box being unchecked.
                chkSimulazione.Checked = true;
            }
            else
            {
                // If the parameters cannot be read, the fields keep the empty text set above and
                // an error is shown.
                ClsException.GestException(enumErrore.VALORI_NON_TROVATI, enumErrorType.ERROR_MESSAGE);
            }
            return ret;
        }
        /// <summary>
        ///  Chiudi il form corrente
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Progress for the file bar. Maximum is written only when the reported total changes. For
        /// example, total 40, done 12 and phase "X" give the text "X Elaborazione  12 di 40". A
        /// total of 0 leaves only the phase text. Any exception, such as e not being
        /// EventArgsElaborazione, replaces the text with a fixed message.
        /// </summary>
        private void objUtility_ElaborazioneFileLotto(object sender, EventArgs e)
        {
            try
            {
                if (this.prBarFile.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                {
                    this.prBarFile.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                }
                this.prBarFile.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                this.prBarFile.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (this.prBarFile.Maximum > 0)
                {
                    this.prBarFile.Text = this.prBarFile.Text + " Elaborazione  " + this.prBarFile.Value1.ToString() + " di " + this.prBarFile.Maximum.ToString();
                }
                //Per non far andare in wait la win form
                Application.DoEvents();
            }
            catch
            {
                this.prBarFile.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }
        /// <summary>
        /// Same logic as objUtility_ElaborazioneFileLotto, but for the categories bar, driven by
        /// UtilityAggiornamento.OnElaborazioneLotto.
        /// </summary>
        private void objUtility_ElaborazioneLotto(object sender, EventArgs e)
        {
            try
            {
                if (this.prBarCategorie.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                {
                    this.prBarCategorie.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                }
                this.prBarCategorie.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                this.prBarCategorie.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (this.prBarCategorie.Maximum > 0)
                {
                    this.prBarCategorie.Text = this.prBarCategorie.Text + " Elaborazione  " + this.prBarCategorie.Value1.ToString() + " di " + this.prBarCategorie.Maximum.ToString();
                }
                //Per non far andare in wait la win form
                Application.DoEvents();
            }
            catch
            {
                this.prBarCategorie.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }

        /// <summary>
        /// Runs only when ChekLottiDaRiversare returns true and reports a count, which is shown in
        /// the Yes/No prompt. Both bars stay visible only while RiversaLotti runs. On failure the
        /// error text it returns is passed to the message.
        /// </summary>
        private void btnRiversaIndiciLotti_Click(object sender, EventArgs e)
        {
            string errore = "";
            int totLotti = 0;
            if (UtilityAggiornamento.ChekLottiDaRiversare(ref totLotti))
            {
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.LOTTI_DA_RIVERSARE, totLotti.ToString()) == DialogResultBF.No)
                {
                    return;
                }

                UtilityAggiornamento.OnElaborazioneLotto += new EventHandler<EventArgsElaborazione>(this.objUtility_ElaborazioneLotto);
                UtilityAggiornamento.OnElaborazioneFileLotto += new EventHandler<EventArgsElaborazione>(this.objUtility_ElaborazioneFileLotto);
                this.prBarFile.Visible = true;
                this.prBarCategorie.Visible = true;
                bool isAppServer = false;
                if (UtilityAggiornamento.RiversaLotti(ClsStrutture.enumTipoProvenienzaLog.DA_DESKTOP_A_DB, ref isAppServer, ref errore))
                {
                    ClsException.GestException(enumErrore.OPERAZIONE_EFFETTUATA);
                }
                else
                {
                    ClsException.GestException(enumErrore.OPERAZIONE_NON_RIUSCITA_ERRORE_DB, enumErrorType.ERROR_MESSAGE, errore);
                }
                this.prBarFile.Visible = false;
                this.prBarCategorie.Visible = false;
            }
        }

        /// <summary>
        /// Asks for confirmation, then runs AggiornaScadenzaCertificati on a new
        /// UtilityAggiornamento instance. Its two count events feed the file bar and the categories
        /// bar while the job runs. Unlike the lot job, the failure message carries no error text.
        /// </summary>
        private void btnAggiornaScadenzaCertificati_Click(object sender, EventArgs e) 
        {
            string errore = "";

            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.AGGIORNA_SCAD_CERT) == DialogResultBF.No)
            {
                return;
            }
            UtilityAggiornamento uteAgg = new UtilityAggiornamento();
            uteAgg.CountdownCompleted += new EventHandler(this.objUtility_CountdownCompleted);
            uteAgg.CountElaboratiFile += new EventHandler(this.objUtility_CountElaboratiFile);

            this.prBarFile.Visible = true;
            this.prBarCategorie.Visible = true;
            if (uteAgg.AggiornaScadenzaCertificati(ref errore))
            {
                ClsException.GestException(enumErrore.OPERAZIONE_EFFETTUATA);
            }
            else
            {
                ClsException.GestException(enumErrore.OPERAZIONE_NON_RIUSCITA_ERRORE_DB, enumErrorType.ERROR_MESSAGE);
            }
            this.prBarFile.Visible = false;
            this.prBarCategorie.Visible = false;
        }

        private void btnAggiornaPassword_Click(object sender, EventArgs e)
        {
            string msg = string.Empty;
            string codeMsg = string.Empty;

            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.AGGIORNA_CODICI_AUTENTICAZIONE) == DialogResultBF.No)
            {
                return;
            }

            // ConvertiPwd fills codeMsg through its ref parameter, and that code is what the info
            // message shows.
            ClsGDPR_Helper.ConvertiPwd(ref codeMsg, ref msg);
            ClsException.GestException(codeMsg, enumErrorType.INFO_MESSAGE, nameof(btnAggiornaPassword_Click));
        }

        /// <summary>
        /// The file bar's maximum is taken only from an event reporting 0 done, so each run must
        /// start with such an event. For example, (0, 25) sets the maximum to 25, and a later (7,
        /// 25) shows "File Elaborati : 7 di 25".
        /// </summary>
        private void objUtility_CountElaboratiFile(object sender, EventArgs e)
        {
            prBarFile.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
            if (prBarFile.Value1 == 0)
            {
                prBarFile.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
            }
            prBarFile.Text = "File Elaborati : " + prBarFile.Value1.ToString() + " di " + prBarFile.Maximum.ToString();
            //Per non far andare in wait la win form
            Application.DoEvents();
        }
        /// <summary>
        /// The first event, with 0 done, only sets the maximum and writes no text. Later events
        /// write text such as "Categorie Elaborate:5 di 20" against that maximum.
        /// </summary>
        private void objUtility_CountdownCompleted(object sender, EventArgs e)
        {
            prBarCategorie.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
            if (prBarCategorie.Value1 == 0)
            {
                prBarCategorie.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
            }
            else
            {
                prBarCategorie.Value1 = prBarCategorie.Value1;
                prBarCategorie.Text = "Categorie Elaborate:" + prBarCategorie.Value1.ToString() + " di " + prBarCategorie.Maximum.ToString(); 
            }
            //Per non far andare in wait la win form
            Application.DoEvents();
        }
        /// <summary>
        /// The order is confirmation, then database type, then login as "Admin" on "DEFAULT". A
        /// failed login shows that the master user is missing and stops. The two updates run only
        /// when ClsFramework.Login is not empty afterwards: first the categories, then the base
        /// tables, both with the form's connection values.
        /// </summary>
        private void btnAggiornaCategorie_Click(object sender, EventArgs e)
        {
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.AGGIORNA_CATEGORIE) == DialogResultBF.No)
            {
                return;
            }

            if (!TipoDBScelto())
                return;

            bool isAppServer = false;
            bool res = ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, true, ClsStrutture.enumTipoProvenienzaLog.DA_DESKTOP_A_DB, ref isAppServer);

            if (!res)
            {
                ClsException.GestException(enumErrore.UTENTE_MASTER_NON_PRESENTE);
                return;
            }

            if (ClsFramework.Login != string.Empty)
            {
                ClsGestioneDB gestDB = new ClsGestioneDB();
                gestDB.senderPerGestore = this;
                gestDB.AggiornaCategorie(this.txtServer.Text, this.txtDATABASE.Text, txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString());
                gestDB.AggiornaTabelleBase(this.txtServer.Text, this.txtDATABASE.Text, txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString());
            }
        }

        /// <summary>
        /// The main update. A simulation needs two confirmations, a real run one. When
        /// AggiornaDatabase returns false, the method returns early. In the custom-install real
        /// case it first ends the application if the database version is at least the application
        /// version. Otherwise a real run may launch Registrazione.exe and, in a custom install,
        /// then ends the application.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            double verBase = 0;
            ClsGestioneDB gestDB = new ClsGestioneDB();
            gestDB.senderPerGestore = this;
            bool simulazione;

            if (chkSimulazione.Checked)
            {
                simulazione = true;
            }
            else
            {
                simulazione = false;
            }

            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ELABORA_DATABASE,this.txtDATABASE.Text) == DialogResultBF.No)
            {
                return;
            }

            if (simulazione && ClsMessaggioCustom.showOptionSiNo(enumErrore.SIMULA_ELABORA_DATABASE, this.txtDATABASE.Text) == DialogResultBF.No)
            {
                return;
            }

            if (!TipoDBScelto())
                return;

            bool isAppServer = false;
            if (!gestDB.AggiornaDatabase(simulazione, this.txtServer.Text, this.txtDATABASE.Text, txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString(),out ver1 , out ver2, ClsStrutture.enumTipoProvenienzaLog.DA_DESKTOP_A_DB, ref isAppServer))
            {
                if (InstallazionePersonalizzata && simulazione == false)
                {
                    ClsFramework.TrovaVersioneDatabase(out verBase);
                    // The two comparisons together mean verBase >= Versione_Double(); for example,
                    // 8.0 against 8.0 exits.
                    if (verBase > ClsFramework.Versione_Double() || verBase == ClsFramework.Versione_Double())
                    {
                        Application.Exit();
                    }
                }

                return;
            }

            // Runs only for a real update where ver2 is greater than ver1, e.g. ver1 7.5 and ver2
            // 8.0. WaitForExit blocks the form until the launched program ends. Any start error is
            // swallowed and the process object is still disposed.
            if (simulazione == false && ver2 > ver1)
            {
                System.Diagnostics.Process proc = new System.Diagnostics.Process();
                try
                {
                    proc.StartInfo.FileName = "Registrazione.exe";
                    proc.Start();
                    proc.WaitForExit();
                }
                catch
                { }
                finally
                {
                    proc.Dispose();
                }
            }

            if (InstallazionePersonalizzata && simulazione == false)
            {
                Application.Exit();
            }
        }

        // The three database actions need a database type; without one the user is told and nothing runs.
        private bool TipoDBScelto()
        {
            // The callers go on to call SelectedValue.ToString(), which depends on this non-null
            // check.
            if (this.cmbTipoDB.SelectedValue != null)
                return true;
            ClsException.GestException(enumErrore.VALORI_NON_TROVATI, enumErrorType.ERROR_MESSAGE);
            return false;
        }

        private void btnConvertiNvarchar_Click(object sender, EventArgs e)
        {
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CONVERTI_INTERO_DATABASE) == DialogResultBF.No)
            {
                return;
            }

            if (!TipoDBScelto())
                return;

            ClsGestioneDB gestDB = new ClsGestioneDB();
            gestDB.senderPerGestore = this;
            gestDB.ConversioneCharToNvarCharSuDatabase(this.txtServer.Text, this.txtDATABASE.Text, txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString());
        }

        /// <summary>
        /// Both credential fields are re-enabled first, so switching back from integrated security
        /// restores them. If SelectedValue is null, ToString throws, the empty catch absorbs it,
        /// and the fields stay enabled.
        /// </summary>
        private void cmbTipoDB_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                this.txtPASSWORD.Enabled = true;
                this.txtUTENTE.Enabled = true;
                if (this.cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    // Integrated security needs no user or password, so both are cleared as well
                    // as disabled.
                    this.txtPASSWORD.Text = "";
                    this.txtPASSWORD.Enabled = false;
                    this.txtUTENTE.Text = "";
                    this.txtUTENTE.Enabled = false;
                }
            }
            catch (Exception)
            {}
        }

        /// <summary>
        /// Each tool item is enabled only when simulation is off and the install is not custom.
        /// Three items also need their license or version flag. For example, unchecked, not custom
        /// and AggiornaPassword false enables categories and NVarchar, but not password encryption.
        /// </summary>
        private void chkSimulazione_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            this.rdmnuAggiornaCategorie.Enabled = !chkSimulazione.Checked && !InstallazionePersonalizzata;
            this.rdmnuConvertiNVarchar.Enabled = !chkSimulazione.Checked && !InstallazionePersonalizzata;
            if (RiversaIndiciLotti)
            {
                this.rdmnuIndiciLotti.Enabled = !chkSimulazione.Checked && !InstallazionePersonalizzata;
            }
            else
            {
                this.rdmnuIndiciLotti.Enabled = false;
            }

            if (AggiornaScadenzaCertificati)
            {
                this.rdmnuAggiornaCert.Enabled = !chkSimulazione.Checked && !InstallazionePersonalizzata;
            }
            else
            {
                this.rdmnuAggiornaCert.Enabled = false;
            }
            if (AggiornaPassword)
            {
                this.rdmnuCryptPwd.Enabled = !chkSimulazione.Checked && !InstallazionePersonalizzata;
            }
            else
            {
                this.rdmnuCryptPwd.Enabled = false;
            }

        }

        /// <summary>
        /// FormClosing has already confirmed, so reaching this point with UserClosing means the
        /// user chose to leave. This includes btnEsci, since Close() reports UserClosing.
        /// </summary>
        private void Frm_AggiornaDB_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                exitCode = 0;
            }
        }

        private void Frm_AggiornaDB_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                // Answering No cancels the close and keeps the form open. Closes that are not
                // user-initiated, such as Application.Exit, skip this prompt.
                if (ClsMessaggioCustom.show(enumErrore.CONFERMA_USCITA_ELABORA_DB, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                {
                    e.Cancel = true;
                    return;
                }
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
        /// Builds the layout and wires every event handler, including Load, FormClosing, FormClosed
        /// and the menu Click events, so removing a line here silently disconnects its handler.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AggiornaDB));
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtDATABASE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtServer = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.rdmnuStrumenti = new VELTADEX_RadMenuItem();
            this.rdmnuAggiornaCategorie = new VELTADEX_RadMenuItem();
            this.rdmnuConvertiNVarchar = new VELTADEX_RadMenuItem();
            this.rdmnuIndiciLotti = new VELTADEX_RadMenuItem();
            this.rdmnuAggiornaCert = new VELTADEX_RadMenuItem();
            this.rdmnuCryptPwd = new VELTADEX_RadMenuItem();
            this.btnEsci = new VELTADEX_RadMenuItem();
            this.chkSimulazione = new Telerik.WinControls.UI.RadCheckBox();
            this.txtPASSWORD = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.lblPASSWORD = new Telerik.WinControls.UI.RadLabel();
            this.txtUTENTE = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.cmbTipoDB = new Telerik.WinControls.UI.RadDropDownList();
            this.prBarCategorie = new Telerik.WinControls.UI.RadProgressBar();
            this.prBarFile = new Telerik.WinControls.UI.RadProgressBar();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSimulazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radLabel3
            // 
            this.radLabel3.AutoSize = false;
            this.radLabel3.Location = new System.Drawing.Point(17, 83);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(88, 19);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Autenticazione";
            // 
            // txtDATABASE
            // 
            this.txtDATABASE.Location = new System.Drawing.Point(111, 50);
            this.txtDATABASE.Name = "txtDATABASE";
            this.txtDATABASE.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 50, 125, 20);
            this.txtDATABASE.RootElement.StretchVertically = true;
            this.txtDATABASE.Size = new System.Drawing.Size(386, 23);
            this.txtDATABASE.TabIndex = 2;
            this.txtDATABASE.TabStop = false;
            this.txtDATABASE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // txtServer
            // 
            this.txtServer.Location = new System.Drawing.Point(111, 21);
            this.txtServer.Name = "txtServer";
            this.txtServer.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 21, 125, 20);
            this.txtServer.RootElement.StretchVertically = true;
            this.txtServer.Size = new System.Drawing.Size(386, 23);
            this.txtServer.TabIndex = 1;
            this.txtServer.TabStop = false;
            this.txtServer.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Location = new System.Drawing.Point(18, 54);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(87, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Database";
            // 
            // radLabel10
            // 
            this.radLabel10.AutoSize = false;
            this.radLabel10.Location = new System.Drawing.Point(18, 25);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(87, 19);
            this.radLabel10.TabIndex = 0;
            this.radLabel10.Text = "Server";
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "";
            this.btnSalva.Text = "Elabora";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Elabora";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // rdmnuStrumenti
            // 
            this.rdmnuStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuStrumenti.DescriptionFont = null;
            this.rdmnuStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("rdmnuStrumenti.Image")));
            this.rdmnuStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmnuAggiornaCategorie,
            this.rdmnuConvertiNVarchar,
            this.rdmnuIndiciLotti,
            this.rdmnuAggiornaCert,
            this.rdmnuCryptPwd});
            this.rdmnuStrumenti.Name = "rdmnuStrumenti";
            this.rdmnuStrumenti.Text = "Strumenti";
            this.rdmnuStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.rdmnuStrumenti.ToolTipText = "Strumenti";
            // 
            // rdmnuAggiornaCategorie
            // 
            this.rdmnuAggiornaCategorie.Name = "rdmnuAggiornaCategorie";
            this.rdmnuAggiornaCategorie.Text = "Aggiorna categorie";
            this.rdmnuAggiornaCategorie.Click += new System.EventHandler(this.btnAggiornaCategorie_Click);
            // 
            // rdmnuConvertiNVarchar
            // 
            this.rdmnuConvertiNVarchar.Name = "rdmnuConvertiNVarchar";
            this.rdmnuConvertiNVarchar.Text = "Converti NVarchar";
            this.rdmnuConvertiNVarchar.Click += new System.EventHandler(this.btnConvertiNvarchar_Click);
            // 
            // rdmnuIndiciLotti
            // 
            this.rdmnuIndiciLotti.Name = "rdmnuIndiciLotti";
            this.rdmnuIndiciLotti.Text = "Riversa indici lotti";
            this.rdmnuIndiciLotti.Click += new System.EventHandler(this.btnRiversaIndiciLotti_Click);
            // 
            // rdmnuAggiornaCert
            // 
            this.rdmnuAggiornaCert.Name = "rdmnuAggiornaCert";
            this.rdmnuAggiornaCert.Text = "Aggiorna Certificati";
            this.rdmnuAggiornaCert.Click += new System.EventHandler(this.btnAggiornaScadenzaCertificati_Click);
            // 
            // rdmnuCryptPwd
            // 
            this.rdmnuCryptPwd.AccessibleDescription = "Crypta password";
            this.rdmnuCryptPwd.AccessibleName = "Crypta password";
            this.rdmnuCryptPwd.BorderHighlightColor = System.Drawing.Color.White;
            this.rdmnuCryptPwd.Name = "rdmnuCryptPwd";
            this.rdmnuCryptPwd.Text = "Criptazione password";
            this.rdmnuCryptPwd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rdmnuCryptPwd.ToolTipText = "Crypta password";
            this.rdmnuCryptPwd.Click += new System.EventHandler(this.btnAggiornaPassword_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Chiudi";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // chkSimulazione
            // 
            this.chkSimulazione.Location = new System.Drawing.Point(18, 179);
            this.chkSimulazione.Name = "chkSimulazione";
            this.chkSimulazione.RootElement.ControlBounds = new System.Drawing.Rectangle(18, 179, 100, 18);
            this.chkSimulazione.Size = new System.Drawing.Size(200, 18);
            this.chkSimulazione.TabIndex = 6;
            this.chkSimulazione.Text = "&Simula aggiornamento database";
            this.chkSimulazione.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkSimulazione_ToggleStateChanged);
            // 
            // txtPASSWORD
            // 
            this.txtPASSWORD.Location = new System.Drawing.Point(111, 139);
            this.txtPASSWORD.Name = "txtPASSWORD";
            this.txtPASSWORD.PasswordChar = '*';
            this.txtPASSWORD.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 139, 125, 20);
            this.txtPASSWORD.Size = new System.Drawing.Size(192, 23);
            this.txtPASSWORD.TabIndex = 5;
            this.txtPASSWORD.TabStop = false;
            this.txtPASSWORD.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // lblPASSWORD
            // 
            this.lblPASSWORD.AutoSize = false;
            this.lblPASSWORD.Location = new System.Drawing.Point(18, 143);
            this.lblPASSWORD.Name = "lblPASSWORD";
            this.lblPASSWORD.Size = new System.Drawing.Size(87, 19);
            this.lblPASSWORD.TabIndex = 8;
            this.lblPASSWORD.Text = "Password";
            // 
            // txtUTENTE
            // 
            this.txtUTENTE.Location = new System.Drawing.Point(111, 109);
            this.txtUTENTE.Name = "txtUTENTE";
            this.txtUTENTE.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 109, 125, 20);
            this.txtUTENTE.RootElement.StretchVertically = true;
            this.txtUTENTE.Size = new System.Drawing.Size(192, 23);
            this.txtUTENTE.TabIndex = 4;
            this.txtUTENTE.TabStop = false;
            this.txtUTENTE.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // radLabel2
            // 
            this.radLabel2.AutoSize = false;
            this.radLabel2.Location = new System.Drawing.Point(18, 113);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(87, 19);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Utente";
            // 
            // cmbTipoDB
            // 
            this.cmbTipoDB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDB.AutoSize = false;
            this.cmbTipoDB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTipoDB.Location = new System.Drawing.Point(111, 79);
            this.cmbTipoDB.Name = "cmbTipoDB";
            this.cmbTipoDB.RootElement.ControlBounds = new System.Drawing.Rectangle(111, 79, 125, 20);
            this.cmbTipoDB.Size = new System.Drawing.Size(192, 23);
            this.cmbTipoDB.TabIndex = 3;
            this.cmbTipoDB.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDB_SelectedIndexChanged);
            // 
            // prBarCategorie
            // 
            this.prBarCategorie.Dash = true;
            this.prBarCategorie.Location = new System.Drawing.Point(17, 212);
            this.prBarCategorie.Name = "prBarCategorie";
            this.prBarCategorie.SeparatorWidth = 0;
            this.prBarCategorie.ShowProgressIndicators = true;
            this.prBarCategorie.Size = new System.Drawing.Size(498, 23);
            this.prBarCategorie.Step = 1;
            this.prBarCategorie.StepWidth = 13;
            this.prBarCategorie.SweepAngle = 120;
            this.prBarCategorie.TabIndex = 7;
            this.prBarCategorie.Text = "0";
            // 
            // prBarFile
            // 
            this.prBarFile.ImageScalingSize = new System.Drawing.Size(0, 0);
            this.prBarFile.Location = new System.Drawing.Point(17, 241);
            this.prBarFile.Name = "prBarFile";
            this.prBarFile.SeparatorWidth = 0;
            this.prBarFile.ShowProgressIndicators = true;
            this.prBarFile.Size = new System.Drawing.Size(498, 23);
            this.prBarFile.Step = 1;
            this.prBarFile.StepWidth = 13;
            this.prBarFile.SweepAngle = 120;
            this.prBarFile.TabIndex = 8;
            this.prBarFile.Text = "0";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.rdmnuStrumenti,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(592, 50);
            this.radMenu.TabIndex = 53;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radLabel10);
            this.radPanel1.Controls.Add(this.prBarFile);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.prBarCategorie);
            this.radPanel1.Controls.Add(this.txtServer);
            this.radPanel1.Controls.Add(this.cmbTipoDB);
            this.radPanel1.Controls.Add(this.txtDATABASE);
            this.radPanel1.Controls.Add(this.txtPASSWORD);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.lblPASSWORD);
            this.radPanel1.Controls.Add(this.chkSimulazione);
            this.radPanel1.Controls.Add(this.txtUTENTE);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 267);
            this.radPanel1.TabIndex = 54;
            // 
            // Frm_AggiornaDB
            // 
            this.ClientSize = new System.Drawing.Size(592, 317);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Aggiornamento database";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Frm_AggiornaDB_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_AggiornaDB_FormClosed);
            this.Load += new System.EventHandler(this.Frm_AggiornaDB_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDATABASE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSimulazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPASSWORD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUTENTE)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDB)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.prBarFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
