/*
 * Shows a login dialog and reports its outcome through its getters once it closes. On load it
 * checks that the program is up to date, applies database fixes and checks the database version.
 * It then fills the company and language lists and restores the last used user, company and
 * language. When Active Directory is enabled and the current Windows user is found, it pre-fills
 * that user. Accedi reads the license, validates the credentials through
 * ClsSecurity.ImpostaDatiLogin, saves the recent values, may force a password change and then
 * closes the form. Login data goes into a static struct that all instances share.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Login
{
    public class FrmLogin : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Set to true by Accedi only after a successful login and to false by Annulla; the first
        /// two constructors seed it from their argument, the third leaves it false.
        /// </summary>
        private bool isAttivaProgramma = false;
        /// <summary>
        /// Filled in FrmLogin_Load with the program version, e.g. a version string "5.1.0" gives
        /// "Business File 5.1.0".
        /// </summary>
        private const string FORM_TITLE = "Business File {0}";
        /// <summary>
        /// When true, FrmLogin_Load hides the company list and its label.
        /// </summary>
        private bool isNascondiDitta = false;
        /// <summary>
        /// Passed unchanged to ClsSecurity.ImpostaDatiLogin; only the three-argument constructor
        /// sets it.
        /// </summary>
        private bool isByPassControlliTuttiModuli = false;
        /// <summary>
        /// Static, so every FrmLogin instance reads and writes the same data; FrmLogin_Load clears
        /// it and Accedi fills Login and CodiceDitta.
        /// </summary>
        private static Utility.ClsStrutture.DatiIniziali datiIniziali;

        #region Codice generato da Progettazione Windows Form 

        /// <summary>
        /// Loads the translated captions here but leaves the lists empty; FrmLogin_Load fills them.
        /// </summary>
        public FrmLogin(bool attiva)
        {
            //Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent();
            InitializeDesignComponent();
            isAttivaProgramma = attiva;
        }

        /// <summary>
        /// Fills both lists right away, and FrmLogin_Load fills them again; the captions are not
        /// reloaded here, so they keep the designer text until the language changes.
        /// </summary>
        public FrmLogin(bool attiva, bool nascondiDitta)
        {
            //Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent();
            LoadComboDitte();
            LoadComboLingua();
            isAttivaProgramma = attiva;
            isNascondiDitta = nascondiDitta;
        }

        /// <summary>
        /// Does not touch isAttivaProgramma, so it stays false until Accedi succeeds.
        /// </summary>
        public FrmLogin(bool attiva, bool nascondiDitta, bool byPassControlliTuttiModulo)
        {
            //Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent();
            LoadComboDitte();
            LoadComboLingua();
            isNascondiDitta = nascondiDitta;
            isByPassControlliTuttiModuli = byPassControlliTuttiModulo;
        }

        // Il form esegue l'override di Dispose per pulire l'elenco dei componenti.
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        // NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
        // Può essere modificata in Progettazione Windows Form.  
        // Non modificarla nell'editor del codice.
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadDropDownList ddlCategoria;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadDropDownList cmbCodiceDitta;
        private Telerik.WinControls.UI.RadTextBox txtUtente;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnAccedi;
        private Telerik.WinControls.UI.RadButton btnAccediAltro;
        private Telerik.WinControls.UI.RadDropDownList cmbLingua;
        private Telerik.WinControls.UI.RadLabel lblMessaggioCredenziali;
        private Telerik.WinControls.UI.RadLabel lblLingua;
        private Telerik.WinControls.UI.RadLabel lblDitta;
        private Telerik.WinControls.UI.RadLabel lblPassword;
        private Telerik.WinControls.UI.RadLabel lblUsername;

        /// <summary>
        /// Replaces each caption with the text GetMsg returns for its key;
        /// cmbLingua_SelectedValueChanged calls it again so the captions are read anew after a
        /// language change.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                lblMessaggioCredenziali.Text = GetMsg("EAEDD651-1125-4728-AA26-50933DE0E93B");
                lblUsername.Text = GetMsg("2721D458-3927-4100-B05E-67DA31290823");
                lblPassword.Text = GetMsg("0B68E6D4-12A0-453D-9350-CD0978437A0D");
                lblDitta.Text = GetMsg("6CE18043-7BC9-40C4-9CE8-3B736C137C5C");
                lblLingua.Text = GetMsg("596E86FA-E472-45E1-9EB0-A0CE678ACE8D");
                btnAccedi.Text = GetMsg("7D5659D7-32CF-4D21-95B8-DF1E0DA61394");
                btnAnnulla.Text = GetMsg("C0C4D576-0412-4B15-BA1D-06D9BE7240BA");
                btnAccediAltro.Text = GetMsg("137BB78B-0922-4026-8CF7-8ABDC2081111");
            }
            catch (System.Exception ex)
            {
                // If a lookup throws, the captions set before it keep their new text and the rest
                // keep their old text.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Exception, "InitializeDesignComponent");
                // The finally block still runs, so the cursor is restored on this path too.
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Designer layout; note that txtPassword.KeyPress is wired to txtUtente_KeyPress, so both
        /// boxes share that handler.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmLogin));
            this.ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.lblLingua = new Telerik.WinControls.UI.RadLabel();
            this.lblDitta = new Telerik.WinControls.UI.RadLabel();
            this.lblPassword = new Telerik.WinControls.UI.RadLabel();
            this.lblUsername = new Telerik.WinControls.UI.RadLabel();
            this.lblMessaggioCredenziali = new Telerik.WinControls.UI.RadLabel();
            this.cmbLingua = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.cmbCodiceDitta = new Telerik.WinControls.UI.RadDropDownList();
            this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnAccedi = new Telerik.WinControls.UI.RadButton();
            this.btnAccediAltro = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLingua)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUsername)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMessaggioCredenziali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbLingua)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccediAltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // ddlCategoria
            // 
            this.ddlCategoria.Location = new System.Drawing.Point(137, 6);
            this.ddlCategoria.Name = "ddlCategoria";
            // 
            // 
            // 
            this.ddlCategoria.RootElement.ControlBounds = new System.Drawing.Rectangle(137, 6, 125, 20);
            this.ddlCategoria.RootElement.StretchVertically = true;
            this.ddlCategoria.Size = new System.Drawing.Size(213, 16);
            this.ddlCategoria.TabIndex = 26;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.lblLingua);
            this.radPanel1.Controls.Add(this.lblDitta);
            this.radPanel1.Controls.Add(this.lblPassword);
            this.radPanel1.Controls.Add(this.lblUsername);
            this.radPanel1.Controls.Add(this.lblMessaggioCredenziali);
            this.radPanel1.Controls.Add(this.cmbLingua);
            this.radPanel1.Controls.Add(this.txtPassword);
            this.radPanel1.Controls.Add(this.cmbCodiceDitta);
            this.radPanel1.Controls.Add(this.txtUtente);
            this.radPanel1.Controls.Add(this.btnAnnulla);
            this.radPanel1.Controls.Add(this.btnAccedi);
            this.radPanel1.Controls.Add(this.btnAccediAltro);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Right;
            this.radPanel1.Location = new System.Drawing.Point(225, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(347, 292);
            this.radPanel1.TabIndex = 9;
            // 
            // lblLingua
            // 
            this.lblLingua.Location = new System.Drawing.Point(21, 159);
            this.lblLingua.Name = "lblLingua";
            this.lblLingua.Size = new System.Drawing.Size(43, 19);
            this.lblLingua.TabIndex = 23;
            this.lblLingua.Text = "Lingua";
            // 
            // lblDitta
            // 
            this.lblDitta.Location = new System.Drawing.Point(21, 130);
            this.lblDitta.Name = "lblDitta";
            this.lblDitta.Size = new System.Drawing.Size(33, 19);
            this.lblDitta.TabIndex = 22;
            this.lblDitta.Text = "Ditta";
            // 
            // lblPassword
            // 
            this.lblPassword.Location = new System.Drawing.Point(21, 101);
            this.lblPassword.Name = "lblPassword";
            this.lblPassword.Size = new System.Drawing.Size(58, 19);
            this.lblPassword.TabIndex = 21;
            this.lblPassword.Text = "Password";
            // 
            // lblUsername
            // 
            this.lblUsername.Location = new System.Drawing.Point(21, 72);
            this.lblUsername.Name = "lblUsername";
            this.lblUsername.Size = new System.Drawing.Size(43, 19);
            this.lblUsername.TabIndex = 20;
            this.lblUsername.Text = "Utente";
            // 
            // lblMessaggioCredenziali
            // 
            this.lblMessaggioCredenziali.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblMessaggioCredenziali.AutoSize = false;
            this.lblMessaggioCredenziali.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblMessaggioCredenziali.Location = new System.Drawing.Point(3, 18);
            this.lblMessaggioCredenziali.Name = "lblMessaggioCredenziali";
            this.lblMessaggioCredenziali.Size = new System.Drawing.Size(341, 24);
            this.lblMessaggioCredenziali.TabIndex = 19;
            this.lblMessaggioCredenziali.Text = "Accedi con le tue credenziali";
            this.lblMessaggioCredenziali.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // 
            // 
            ((Telerik.WinControls.UI.RadLabelElement)(this.lblMessaggioCredenziali.GetChildAt(0))).TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            ((Telerik.WinControls.UI.RadLabelElement)(this.lblMessaggioCredenziali.GetChildAt(0))).Text = "Accedi con le tue credenziali";
            ((Telerik.WinControls.VisualElement)(this.lblMessaggioCredenziali.GetChildAt(0))).Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Bold);
            // 
            // cmbLingua
            // 
            this.cmbLingua.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbLingua.Location = new System.Drawing.Point(102, 155);
            this.cmbLingua.Name = "cmbLingua";
            this.cmbLingua.RootElement.BorderHighlightColor = System.Drawing.Color.Empty;
            // 
            // 
            // 
            this.cmbLingua.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 155, 125, 20);
            this.cmbLingua.RootElement.StretchVertically = true;
            this.cmbLingua.Size = new System.Drawing.Size(211, 23);
            this.cmbLingua.TabIndex = 13;
            this.cmbLingua.SelectedValueChanged += new System.EventHandler(this.cmbLingua_SelectedValueChanged);
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(102, 97);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.RootElement.StretchVertically = true;
            this.txtPassword.Size = new System.Drawing.Size(211, 23);
            this.txtPassword.TabIndex = 11;
            this.txtPassword.Enter += new System.EventHandler(this.txtPassword_Enter);
            this.txtPassword.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtPassword_KeyDown);
            this.txtPassword.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtUtente_KeyPress);
            // 
            // cmbCodiceDitta
            // 
            this.cmbCodiceDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCodiceDitta.Location = new System.Drawing.Point(102, 126);
            this.cmbCodiceDitta.Name = "cmbCodiceDitta";
            this.cmbCodiceDitta.RootElement.BorderHighlightColor = System.Drawing.Color.Empty;
            // 
            // 
            // 
            this.cmbCodiceDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(102, 126, 125, 20);
            this.cmbCodiceDitta.RootElement.StretchVertically = true;
            this.cmbCodiceDitta.Size = new System.Drawing.Size(211, 23);
            this.cmbCodiceDitta.TabIndex = 12;
            // 
            // txtUtente
            // 
            this.txtUtente.Location = new System.Drawing.Point(102, 68);
            this.txtUtente.Name = "txtUtente";
            this.txtUtente.Size = new System.Drawing.Size(211, 23);
            this.txtUtente.TabIndex = 10;
            this.txtUtente.Enter += new System.EventHandler(this.txtUtente_Enter);
            this.txtUtente.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtUtente_KeyPress);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAnnulla.Location = new System.Drawing.Point(127, 256);
            this.btnAnnulla.Name = "btnAnnulla";
            // 
            // 
            // 
            this.btnAnnulla.RootElement.ControlBounds = new System.Drawing.Rectangle(127, 256, 110, 24);
            this.btnAnnulla.Size = new System.Drawing.Size(100, 24);
            this.btnAnnulla.TabIndex = 15;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.BtnAnnulla_Click);
            // 
            // btnAccedi
            // 
            this.btnAccedi.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAccedi.Location = new System.Drawing.Point(21, 256);
            this.btnAccedi.Name = "btnAccedi";
            // 
            // 
            // 
            this.btnAccedi.RootElement.ControlBounds = new System.Drawing.Rectangle(21, 256, 110, 24);
            this.btnAccedi.Size = new System.Drawing.Size(100, 24);
            this.btnAccedi.TabIndex = 14;
            this.btnAccedi.Text = "Accedi";
            this.btnAccedi.Click += new System.EventHandler(this.BtnAccedi_Click);
            // 
            // btnAccediAltro
            // 
            this.btnAccediAltro.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnAccediAltro.Location = new System.Drawing.Point(233, 256);
            this.btnAccediAltro.Name = "btnAccediAltro";
            // 
            // 
            // 
            this.btnAccediAltro.RootElement.ControlBounds = new System.Drawing.Rectangle(233, 256, 110, 24);
            this.btnAccediAltro.Size = new System.Drawing.Size(100, 24);
            this.btnAccediAltro.TabIndex = 16;
            this.btnAccediAltro.Text = "Altro utente";
            this.btnAccediAltro.Click += new System.EventHandler(this.btnAccediAltro_Click);
            // 
            // FrmLogin
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.ClientSize = new System.Drawing.Size(572, 292);
            this.Controls.Add(this.radPanel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Margin = new System.Windows.Forms.Padding(4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmLogin";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "";
            this.Load += new System.EventHandler(this.FrmLogin_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.FrmLogin_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLingua)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUsername)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMessaggioCredenziali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbLingua)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccediAltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        // ritorna se la form è stata chiusa nel modo giusto, conferma
        public bool GetAttivaProgramma()
        {
            // Callers read this after the dialog closes to decide whether to continue into the
            // program.
            return isAttivaProgramma;
        }

        public bool GetNascondiDitta()
        {
            return isNascondiDitta;
        }

        /// <summary>
        /// Holds Login and CodiceDitta only after a successful Accedi; FrmLogin_Load leaves all
        /// four fields empty or false.
        /// </summary>
        public Utility.ClsStrutture.DatiIniziali GetDatiIniziali()
        {
            return datiIniziali;
        }

        #region accesso al programma

        private void BtnAccedi_Click(object sender, EventArgs e)
        {
            // effettua il blocco di accesso
            if (Accedi() == true)
            {
                // Runs only when Accedi returned true, which happens after the form has already
                // been closed.
                ClsAS_Allert.AlertCheckLottiConControlloIntegritaInScadenza();
            }
        }

        private void BtnAnnulla_Click(object sender, EventArgs e)
        {
            // Cleared before closing so the caller sees the dialog as cancelled.
            isAttivaProgramma = false;
            Close();
        }

        #endregion

        #region caricamento combo

        // carica il combo delle ditte
        private void LoadComboDitte()
        {
            try
            {
                // pulisce i combo
                cmbCodiceDitta.Items.Clear();

                // lettura del nome della ditta
                ClsDitte bDitte = new ClsDitte();
                // Display and value members are set before DataSource, so the list binds
                // Descrizione as text and Codice as value.
                cmbCodiceDitta.DisplayMember = "Descrizione";
                cmbCodiceDitta.ValueMember = "Codice";
                ClsDitte.Ditte_Collection collDitte = bDitte.GetAllCollection();
                cmbCodiceDitta.DataSource = collDitte;
                if (bDitte == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.NoDatiTrovati_DLL, Utility.enumErrorType.Error);
                    Application.Exit();
                }

                // An empty company table is reported as an error and the application is asked to
                // exit.
                if (collDitte.Count == 0)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.NoDatiTrovati_DLL, Utility.enumErrorType.Error);
                    Application.Exit();
                }

                // Preselects the first company; FrmLogin_Load may override it with the recently
                // used one.
                cmbCodiceDitta.SelectedValue = collDitte[0].Codice;
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Exception, "LoadComboDitte");
                Application.Exit();
                return;
            }
        }

        // carica il combo delle lingue
        private void LoadComboLingua()
        {
            try
            {
                // pulisce i combo
                using (ClsLingue bLingue = new ClsLingue())
                {
                    cmbLingua.Items.Clear();

                    // carica il combo delle lingue
                    cmbLingua.DisplayMember = "Descrizione";
                    // Accedi unboxes SelectedValue with (Int16), so CodLingua values must be boxed
                    // Int16 or that cast throws.
                    cmbLingua.ValueMember = "CodLingua";
                    cmbLingua.DataSource = bLingue.GetLingua();
                }

                if (cmbCodiceDitta.Items.Count == 0)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.NoDatiTrovati_DLL, Utility.enumErrorType.Error);
                    Application.Exit();
                }
            }
            catch (System.Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Exception, "LoadComboLingua");
            }
        }

        #endregion

        #region caricamento dati automatico e gestione enter

        private void txtUtente_Enter(object sender, EventArgs e)
        {
            // Selecting all the text on entry lets typing replace the previous value.
            this.txtUtente.SelectAll();
        }

        private void txtPassword_Enter(object sender, EventArgs e)
        {
            this.txtPassword.SelectAll();
        }

        private void txtUtente_KeyPress(object sender, KeyPressEventArgs e)
        {
            char c = e.KeyChar;

            // Return in the user box moves focus to the password; in the password box KeyDown has
            // already run Accedi for the same key.
            if (c == (char)13) // se premo Return, sposto il focus su txtPassword
            {
                this.txtPassword.Select();
            }
        }
        #endregion

        private void btnAccediAltro_Click(object sender, EventArgs e)
        {
            // Undoes the Active Directory lock from FrmLogin_Load; Accedi reads txtUtente.Enabled,
            // so re-enabling the box changes the mode used to log in.
            txtUtente.Enabled = true;
            txtPassword.Enabled = true;
            txtPassword.Text = "";
            // Removes the asterisk placeholder shown for Active Directory users.
            txtPassword.NullText = "";
            txtUtente.Select();
        }

        private void cmbLingua_SelectedValueChanged(object sender, EventArgs e)
        {
            Telerik.WinControls.UI.Data.ValueChangedEventArgs par = e as Telerik.WinControls.UI.Data.ValueChangedEventArgs;
            // Any other kind of event argument, or a null new value, is ignored.
            if (null == par)
            {
                return;
            }

            if (null == par.NewValue)
            {
                return;
            }

            // Acts only on a real change, e.g. current language 1 and selection 2; the new code is
            // saved with the current user and company, and the captions are reloaded.
            if (ClsFramework.CodiceLingua != System.Convert.ToInt16(par.NewValue))
            {
                ClsFramework.CodiceLingua = System.Convert.ToInt16(par.NewValue);

                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    sec.FileRecent(this.txtUtente.Text, this.cmbCodiceDitta.SelectedValue.ToString(), System.Convert.ToInt16(par.NewValue));
                }
                InitializeDesignComponent();
            }
        }

        private void FrmLogin_KeyDown(object sender, KeyEventArgs e)
        {
            // Escape ends the whole application, not only this form.
            if (e.KeyCode == Keys.Escape)
                Application.Exit();
        }

        /// <summary>
        /// The order matters: update check, database fix, version check, then the lists, and only
        /// then the recent values, which need filled lists to select from.
        /// </summary>
        private void FrmLogin_Load(object sender, EventArgs e)
        {
            string strErrore = string.Empty;


            
            // An outdated program closes the form, starts the updater and exits.
            if (!ClsFramework.IsProgrammaAggiornato())
            {
                this.Close();
                
                // lancia il pgrogramma di aggiornamento
                System.Diagnostics.Process.Start("AggiornaProgrammi.exe");

                // chiude applicazione precedente
                Application.Exit();

                return;
            }


            // aggiorna database se serve
            if (ClsSecurity.AggiornaDatabaseFix(out strErrore) == false)
            {
                // Switches the static error output to a message box before reporting; the form
                // stays open without loading the lists here.
                Utility.ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.MessageBox;
                Utility.ClsException.GestException(strErrore, Utility.enumErrorType.Exception, "FrmLogin_Load");
                return;
            }

            // verifica che la versione del database è ok
            if (ClsFramework.IsVersionedatabaseCorretta() == false)
            {
                // A wrong database version ends the application.
                this.Close();

                // chiude applicazione precedente
                Application.Exit();
                return;
            }

            this.LoadComboDitte();
            this.LoadComboLingua();
            this.Text = string.Format(FORM_TITLE, ClsFramework.VersioneConFix_StringConPunto());

            string user = string.Empty;
            string ditta = string.Empty;
            Int16 codLingua = 0;
            // Restores the last user, company and language; setting the language can raise
            // cmbLingua_SelectedValueChanged and reload the captions.
            using (ClsSecurity sec = new ClsSecurity(null))
            {
                if (sec.FileRecent(out user, out ditta, out codLingua) == true)
                {
                    this.txtUtente.Text = user;
                    this.cmbCodiceDitta.SelectedValue = ditta;
                    this.cmbLingua.SelectedValue = codLingua;
                }
            }

            // Defaults for manual login; the Active Directory branch below may override them.
            btnAccediAltro.Visible = false;
            this.txtUtente.Enabled = true;
            this.txtPassword.Enabled = true;
            this.txtPassword.NullText = "";

            // gestione Active Directory
            if (ClsParametri.getAbilitaActiveDirectory())
            {
                string utente = "";
                string dominio = "";
                if (ClsActiveDirectory.GetCurrentUser(ref dominio, ref utente))
                {
                    // With the Windows user found, both boxes are locked and the password shows
                    // only the placeholder; the real password text stays empty.
                    this.txtUtente.Text = utente;

                    btnAccediAltro.Visible = true;
                    this.txtUtente.Enabled = false;
                    this.txtPassword.Enabled = false;
                    this.txtPassword.NullText = "**********";
                }
            }

            // Cleared on each load, so a cancelled dialog leaves the shared data empty.
            datiIniziali.Login = String.Empty;
            datiIniziali.CodiceDitta = String.Empty;
            datiIniziali.NomeDitta = String.Empty;
            datiIniziali.bAmministratore = false;

            // The company list is hidden or shown on every load, not only when first created.
            if (isNascondiDitta)
            {
                this.cmbCodiceDitta.Visible = false;
                this.lblDitta.Visible = false;
            }
            else
            {
                this.cmbCodiceDitta.Visible = true;
                this.lblDitta.Visible = true;
            }

        }

        private void txtPassword_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter in the password box logs in directly, but the result is discarded, so the
            // alert check run by the button is skipped on this path.
            if (e.KeyValue == 13)
                Accedi();

        }

        /// <summary>
        /// Walks the current call stack and compares each lowercased method name with the argument,
        /// so the argument must be lowercase, e.g. "frmlogin_load" matches FrmLogin_Load.
        /// </summary>
        private bool IsLoadFromExe(string formLoadNomeEvento)
        {
            System.Diagnostics.StackTrace stackTrace = new System.Diagnostics.StackTrace();

            System.Diagnostics.StackFrame[] stackFrames = stackTrace.GetFrames();

            // Iterate over the frames extracting the information you need  
            foreach (System.Diagnostics.StackFrame stackFrame in stackFrames)
            {
                if (stackFrame.GetMethod().Name.ToLower() == formLoadNomeEvento)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Returns true only when the credentials are accepted and any required password change is
        /// done; the form is then closed.
        /// </summary>
        private bool Accedi()
        {
            Cursor.Current = Cursors.WaitCursor;

            bool AskChangePassword = false;

            try
            {
                // imposta finestra di Login
                ClsSecurity bSicurezza = new ClsSecurity(this);
                // Also stored in a static field, so other ClsSecurity code can reach this form.
                ClsSecurity.senderStatico = this;

                // carica tutti i valori da licenza DB
                if (!bSicurezza.LeggiLicenzaDaDB())
                {
                    // A license that cannot be read ends the application.
                    Application.Exit();
                    return false;
                }

                string login = txtUtente.Text.Trim();
                string password = txtPassword.Text;
                // Both values come from txtUtente.Enabled: an enabled box passes true here and
                // sets IsActiveDirectoryUser to false.
                bool bActiveDirectory = txtUtente.Enabled;
                ClsFramework.IsActiveDirectoryUser = (txtUtente.Enabled == false);
                bool uscitaConvalidato = true;
                ClsSecurity.AttivaNotificaEmailLogin = false;
                // Assigned before the company check; a null or non-Int16 language throws, is
                // logged by the catch and returns false.
                ClsFramework.CodiceLingua = (Int16)cmbLingua.SelectedValue;

                if (this.cmbCodiceDitta.SelectedValue == null)
                {
                    // The first argument is a message key, reported as a warning.
                    Utility.ClsException.GestException("385ECB59-3709-4EA5-8E7A-C29699439649", Utility.enumErrorType.Warning, true, "Accedi");
                    return false;
                }

                // verifica che sia un utente valido ed imposta i valori dei vari parametri
                if (ClsSecurity.ImpostaDatiLogin(login, password,
                                                    this.cmbCodiceDitta.SelectedValue.ToString(),
                                                    bActiveDirectory, uscitaConvalidato,
                                                    isByPassControlliTuttiModuli,
                                                    Utility.ClsStrutture.enumTipoProvenienzaLog.Accesso,
                                                    ref AskChangePassword))
                {
                    // inizializzazione del sistema
                    ClsSecurity.InizializzaFramework();

                    uscitaConvalidato = true;
                    // Only Login and CodiceDitta are filled; NomeDitta and bAmministratore keep
                    // the values set in FrmLogin_Load.
                    datiIniziali.Login = login;
                    datiIniziali.CodiceDitta = cmbCodiceDitta.SelectedValue.ToString();

                    isAttivaProgramma = true;

                    using (ClsSecurity sec = new ClsSecurity(null))
                    {
                        // Saves user, company and language so the next start can restore them.
                        sec.FileRecent(this.txtUtente.Text, this.cmbCodiceDitta.SelectedValue.ToString(), (Int16)cmbLingua.SelectedValue);
                    }

                    if (AskChangePassword == true)
                    {
                        using (frm_CambioPassword frm = new frm_CambioPassword())
                        {
                            // apre la form di cambio della password per far si che l'utente inserisca una nuova password se è rimasta quella di default
                            frm.StartPosition = FormStartPosition.CenterScreen;
                            frm.ShowDialog();

                            // If the user leaves without changing the password, the login is
                            // undone by exiting the application.
                            if (frm.bPwdCambiata == false)
                            {
                                this.Close();
                                Application.Exit();
                                return false;
                            }
                        }
                    }

                    // Closed before returning true, so BtnAccedi_Click runs its alert after the
                    // dialog is gone.
                    this.Close();
                    return true;
                }

            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.Exception, "Accedi");
                return false;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            // Reached when the credentials are refused; the form stays open for another try.
            return false;
        }


    }
}
