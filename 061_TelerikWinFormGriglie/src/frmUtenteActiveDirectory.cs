/*
 * A Telerik WinForms dialog that imports Active Directory users into the application. On load it
 * binds a master-user dropdown to the users returned by ClsUtenti.GetUtentiTranneCorrente. It
 * fills domain and user from ClsActiveDirectory.GetCurrentUser, and loads the AD group list and
 * the application's destination groups. Changing domain, user or password reloads the groups with
 * the typed credentials. Save checks the master user, authenticates, reads domain users
 * (optionally filtered by group) and hands them to ClsUtenti.ImportUtentiDaActiveDirectory. Form
 * width and height are stored per login under "FORM_ACTIVE_DIRECTORY" on close and restored on the
 * next load.
 */
#region

using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
#endregion

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// GetMsg, used for every caption, is not declared in this class, so it comes from the
    /// VELTADEX_RadForm base.
    /// </summary>
    public class frmUtenteActiveDirectory : VELTADEX_RadForm
    {
        #region Dichiarazioni

        /// <summary>
        /// Gestore delle componenti Telerik
        /// </summary>
        #region Componenti Telerik

        /// <summary>
        /// Container dei Componenti
        /// </summary>
        private System.ComponentModel.IContainer components;

        private RadMenu                     radMenu;
        private VELTADEX_RadMenuItem           btnSalva;
        private VELTADEX_RadMenuItem           btnChiudi;
        private RadLabel                    radLabel3;
        /// <summary>
        /// Holds the AD group names plus a trailing "Tutti" entry; its selected value becomes the
        /// group filter on save.
        /// </summary>
        private RadDropDownList             cmbGruppi;
        private RadTextBox                  txtPassword;
        private RadLabel                    radLabel2;
        private RadTextBox                  txtUser;
        private RadLabel                    radLabel1;
        private RadTextBox                  txtDominio;
        private RadLabel                    Dominio;
        private RadGroupBox                 radGroupBox1;
        private RadLabel                    radLabel4;
        /// <summary>
        /// Bound to ClsGruppi with CodGruppo as value; the selected code is passed to the import as
        /// destination group.
        /// </summary>
        private RadDropDownList             cmbGruppoBusinessFile;
        private RadLabel                    lbl;
        /// <summary>
        /// Bound to the user list with Login as both display and value; its SelectedValue is the
        /// master login passed to the import.
        /// </summary>
        private RadDropDownList             cmb;

        #endregion Componenti Telerik

        /// <summary>
        /// Gestori Personalizzati 
        /// </summary>
        #region Gestori di Business

        /// <summary>
        /// Recenet
        /// </summary>
        public  ClsRecent                  rec = new ClsRecent();

        #endregion Gestori di Business

        /// <summary>
        /// Variaibili di istanza
        /// </summary>
        #region Variabili di istanza

        /// <summary>
        /// AD Dominio
        /// </summary>
        private String                     dominio = "";

        /// <summary>
        /// AD Password
        /// </summary>
        private String                     password = "";

        /// <summary>
        /// AD User
        /// </summary>
        private String                     user = "";
        private RadPanel radPanel1;

        #endregion Variabili di istanza

        #endregion Dichiarazioni

        #region Costruttori
        public frmUtenteActiveDirectory()
        {

            // Must run first: InitializeDesignComponent dereferences the controls that the
            // designer method creates.
            InitializeComponent();

            // Overrides the designer's texts and images with localized captions and resource
            // icons.
            InitializeDesignComponent();
        }

        #endregion Costruttori


        #region Eventi

        private void frmUtenteActiveDirectory_Load(object     sender,
                                                   EventArgs  e)
        {
            try
            {

                // Data is loaded before the size is restored, so a failure in LoadDati skips the
                // resize and goes to the catch.
                LoadDati();

                // GetRecent returns true only when a size was saved earlier for this login and
                // key; otherwise the designer size of 418x318 client area stays.
                if (rec.GetRecent(ClsFramework.Login,
                                  "FORM_ACTIVE_DIRECTORY",
                                  out int width,
                                  out int height))
                {
                    this.Width = width;
                    this.Height = height;
                    // Centering happens after the resize so the window is centered with its
                    // restored dimensions.
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                // Any load error is reported with ERRORE level and the form still opens, possibly
                // with empty dropdowns.
                ClsException.GestException(ex.ToString(),
                enumErrorType.ERRORE, "frmUtenteActiveDirectory_Load");
            }
        }

        #endregion Eventi

        public  void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
                // Restyles both menu buttons between BeginInit and EndInit so the menu applies the
                // property changes as one batch.
                btnSalva.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
                btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                // The '&' turns the following letter into an Alt accelerator, unlike the designer
                // text "Salva".
                btnSalva.Text = "&Salva";
                btnSalva.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");

                btnChiudi.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
                btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnChiudi.Text = "&Chiudi";
                btnChiudi.Image = ClsUtilityTelerik.GetResourceIcon("icon_chiudi_finestra");

                ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();

                // Captions are looked up by GUID key and replace the Italian texts set in
                // InitializeComponent.
                this.Text = GetMsg("AA3E84D7-B72C-4DF9-823B-3AB7EDCFA84F");

                Dominio.Text = GetMsg("E58589F7-B53B-4C3C-B661-0E51CC8D33EB");
                lbl.Text = GetMsg("1BA6EB95-74DB-439A-9744-299A0A65E2F6");

                radGroupBox1.Text = GetMsg("F41A39C2-510E-42B3-AE6E-4545837E62C8");
                radLabel1.Text = GetMsg("C0CD3A03-2E24-4837-9A5E-69942CB5E830");
                radLabel2.Text = GetMsg("75B08048-6D21-495E-B305-F3B32865CC44");
                radLabel3.Text = GetMsg("577749E3-3F31-458C-8EE5-8791B8B4E015");
                radLabel4.Text = GetMsg("3CC88528-1770-4B33-B23B-48C0E03803F2");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Runs whether or not an exception occurred, so the wait cursor never stays on.
                Cursor.Current = Cursors.Default;
            }

        }


        /// <summary>
        /// Carica le combo degli utenti e dei gruppi e i dati dell'utente di dominio corrente
        /// </summary>
        private   void LoadDati()
        {
            List<ClsUtenti> LstUtenti = new List<ClsUtenti>();
            ClsUtenti utenti = new ClsUtenti();
            // If the call returns false, cmb stays unbound, its SelectedValue stays null, and
            // every save stops at the ERR_1760 check.
            if (utenti.GetUtentiTranneCorrente("", out LstUtenti))
            {
                cmb.DisplayMember = "Login";
                cmb.ValueMember = "Login";
                cmb.DataSource = LstUtenti;
                cmb.DropDownListElement.Focus();
                // Clears the selection after binding, so the user must pick a master user
                // explicitly before saving.
                cmb.SelectedIndex = -1;
            }

            // Carica i dati del dominio AD
            ClsActiveDirectory.GetCurrentUser(ref dominio, ref user);

            // Carica il dominio
            txtDominio.Text = dominio;

            // Carica l'untente
            txtUser.Text = user;

            // Carica l'elenco dei gruppi
            LoadGruppi(true);

            // Carica i dati del cmb per il gruppo di business file
            ClsGruppi Gru = new ClsGruppi();
            List<ClsGruppi> Tab = new List<ClsGruppi>();

            // The boolean result is not checked; the list is used as returned through the out
            // parameter.
            Gru.GetGruppi(out Tab);

            // Appends a default-constructed ClsGruppi as an extra choice; whatever CodGruppo it
            // carries is what reaches the import when it is picked.
            Tab.Add(new ClsGruppi());

            cmbGruppoBusinessFile.SelectedValue = "";
            cmbGruppoBusinessFile.DisplayMember = "DescrizioneEstesa";
            cmbGruppoBusinessFile.ValueMember = "CodGruppo";
            // DataSource is assigned after DisplayMember and ValueMember, so the binding already
            // uses the right properties.
            cmbGruppoBusinessFile.DataSource = Tab;
        }


        /// <summary>
        /// Rcarica l'elenco dei gruppi presenti nel dominio attivo
        /// </summary>
        /// <param name="bUtenteCorrente">true per usare le credenziali dell'utente corrente</param>
        private           void          LoadGruppi(Boolean bUtenteCorrente)
        {
            // Items are cleared first so a reload after a credential change does not leave entries
            // from the previous domain.
            cmbGruppi.Items.Clear();

            List<String> gruppiDominio = new List<String>();

            if (bUtenteCorrente)
            {
                // With the flag true the credentials are passed empty and the current user's
                // identity is requested; otherwise the typed domain, user and password are used.
                gruppiDominio = ClsActiveDirectory.GetElencoGruppo("", "", "", true);
            }
            else
            {

                gruppiDominio = ClsActiveDirectory.GetElencoGruppo(txtDominio.Text, txtUser.Text, txtPassword.Text, false);
            }

            // "Tutti" is appended as the "no filter" entry. The same literal is selected below
            // and tested in btnSalva_Click, so all three must match.
            gruppiDominio.Add("Tutti");

            // "Tutti" is added after the AD groups, so it appears as the last entry.
            cmbGruppi.DataSource = gruppiDominio;

            cmbGruppi.SelectedValue = "Tutti";
        }




        private void frmUtenteActiveDirectory_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the size that GetRecent reads on the next load; errors are only reported
                // at ATTENZIONE level and do not stop the close.
                rec.SetRecent(ClsFramework.Login,
                              "FORM_ACTIVE_DIRECTORY",
                              this.Width,
                              this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                enumErrorType.ATTENZIONE, "frmUtenteActiveDirectory_FormClosed");
            }
        }

        #region Eventi TextBox Dominio

        private void txtDominio_TextChanged(Object  sender,
                                            EventArgs e)
        {

        }

        #endregion  Eventi TextBox Dominio

        #region Evento CLick su btnSalva

        private void btnSalva_Click(Object    sender,
                                    EventArgs e)
        {
            // Each check below reports its own message and returns, so the import runs only after
            // all of them pass.
            Cursor.Current = Cursors.WaitCursor;
            try
            {

                // 1 - Controllo dati immessi
                if (cmb.SelectedValue == null)
                {
                    // Stops before any AD call when no master user is selected.
                    ClsException.GestException(enumErrore.ERR_1760,
                                                            enumErrorType.INFORMAZIONE);
                    return;
                }

                // 2 - Controllo utente-password di AD
                if (!ClsActiveDirectory.Authenticate(txtDominio.Text, txtUser.Text, txtPassword.Text))
            {
                // Credentials are verified before enumeration, so a wrong password yields ERR_2847
                // instead of a failed user query.
                ClsException.GestException(enumErrore.ERR_2847,
                                                            enumErrorType.ATTENZIONE);
                return;
            }

                // 3 - Controllo filtro gruppi
                String FiltroGruppi = "";
                // A null selection and "Tutti" both leave the filter empty; only a real group name
                // narrows the query.
                if ((cmbGruppi.SelectedValue != null) && (cmbGruppi.SelectedValue.ToString() != "Tutti"))
            {
                FiltroGruppi = cmbGruppi.SelectedValue.ToString();
            }

                // 4 - Carica l'elenco degli utenti del dominio
                String Errore = "";
                List<String> DatiUtenti = ClsActiveDirectory.GetAllADUsers(txtDominio.Text,
                                                                   txtUser.Text,
                                                                   txtPassword.Text,
                                                                   FiltroGruppi,
                                                                   out Errore);

                // The error text is checked before the count, so a failed query reports ERR_1430
                // with the returned message even if a list came back.
                if (!String.IsNullOrEmpty(Errore))
            {
                ClsException.GestException(enumErrore.ERR_1430,
                                                            enumErrorType.ERRORE, Errore);
                return;
            }

                // An empty result with no error means no users matched, for example a group with
                // no members.
                if (DatiUtenti.Count == 0)
            {
                ClsException.GestException(enumErrore.ERR_2093,
                                                            enumErrorType.ATTENZIONE);
                return;
            }

                String CodGruppoDestinazione = "";
                // With no destination group selected, an empty code is passed.
                if(cmbGruppoBusinessFile.SelectedValue != null )
                {
                    CodGruppoDestinazione = cmbGruppoBusinessFile.SelectedValue.ToString();
                }

                // On success the user is informed and the form closes, which also triggers the
                // size save. On failure ERR_0473 is shown with the returned error and the form
                // stays open for another attempt.
                if (ClsUtenti.ImportUtentiDaActiveDirectory(DatiUtenti,
                                                        cmb.SelectedValue.ToString(),
                                                        CodGruppoDestinazione,
                                                        out Errore))
            {
                ClsException.GestException(enumErrore.ERR_2896,
                                                            enumErrorType.INFORMAZIONE);
                this.Close();
            }
            else
            {
                ClsException.GestException(enumErrore.ERR_0473,
                                                            enumErrorType.ERRORE, Errore);
            }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                // Restores the cursor also after the early returns and after any exception.
                Cursor.Current = Cursors.Default;
            }

        }

        #endregion Evento Click su btnSalva

        #region Eventi su txtDominio


        /// <summary>
        /// Compares with the domain read at startup, not with the last value used. Once changed,
        /// every later validation reloads the groups with the typed credentials.
        /// </summary>
        private void txtDominio_Validated(Object sender, EventArgs e)
        {
            if (txtDominio.Text != dominio)
            {
                LoadGruppi(false);
            }
        }

        #endregion Eventi su txtDominio

        /// <summary>
        /// Same rule for the user name, compared with the one from GetCurrentUser.
        /// </summary>
        private void txtUser_Validated(Object sender, EventArgs e)
        {
            if (txtUser.Text != user)
            {
                LoadGruppi(false);
            }
        }

        /// <summary>
        /// The password is compared with the field's initial value, and no shown code assigns that
        /// field. For example, typing "x" and leaving the box makes "x" differ from it, so the
        /// groups reload using domain, user and "x".
        /// </summary>
        private void txtPassword_Validated(Object sender, EventArgs e)
        {
            if (txtPassword.Text != password)
            {
                LoadGruppi(false);
            }
        }

        /// <summary>
        /// Closing raises FormClosed, which stores the current size.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Only the designer container is disposed here; the controls are released through the
            // base class.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmUtenteActiveDirectory));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppi = new Telerik.WinControls.UI.RadDropDownList();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtUser = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtDominio = new Telerik.WinControls.UI.RadTextBox();
            this.Dominio = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppoBusinessFile = new Telerik.WinControls.UI.RadDropDownList();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.cmb = new Telerik.WinControls.UI.RadDropDownList();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUser)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDominio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Dominio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(418, 50);
            this.radMenu.TabIndex = 22;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 100);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(48, 19);
            this.radLabel3.TabIndex = 6;
            this.radLabel3.Text = "Gruppo";
            // 
            // cmbGruppi
            // 
            this.cmbGruppi.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbGruppi.Location = new System.Drawing.Point(76, 96);
            this.cmbGruppi.Name = "cmbGruppi";
            this.cmbGruppi.Size = new System.Drawing.Size(329, 23);
            this.cmbGruppi.TabIndex = 4;
            this.cmbGruppi.Tag = "\\";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(76, 67);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(329, 23);
            this.txtPassword.TabIndex = 3;
            this.txtPassword.Tag = "\\";
            this.txtPassword.Validated += new System.EventHandler(this.txtPassword_Validated);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 71);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(58, 19);
            this.radLabel2.TabIndex = 4;
            this.radLabel2.Text = "Password";
            // 
            // txtUser
            // 
            this.txtUser.Location = new System.Drawing.Point(76, 38);
            this.txtUser.Name = "txtUser";
            this.txtUser.Size = new System.Drawing.Size(329, 23);
            this.txtUser.TabIndex = 2;
            this.txtUser.Tag = "\\";
            this.txtUser.Validated += new System.EventHandler(this.txtUser_Validated);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 42);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(43, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Utente";
            // 
            // txtDominio
            // 
            this.txtDominio.Location = new System.Drawing.Point(76, 9);
            this.txtDominio.Name = "txtDominio";
            this.txtDominio.Size = new System.Drawing.Size(329, 23);
            this.txtDominio.TabIndex = 1;
            this.txtDominio.Tag = "\\";
            this.txtDominio.Validated += new System.EventHandler(this.txtDominio_Validated);
            // 
            // Dominio
            // 
            this.Dominio.Location = new System.Drawing.Point(12, 13);
            this.Dominio.Name = "Dominio";
            this.Dominio.Size = new System.Drawing.Size(53, 19);
            this.Dominio.TabIndex = 0;
            this.Dominio.Text = "Dominio";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.cmbGruppoBusinessFile);
            this.radGroupBox1.Controls.Add(this.lbl);
            this.radGroupBox1.Controls.Add(this.cmb);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Parametri di Business File";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 134);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(393, 122);
            this.radGroupBox1.TabIndex = 8;
            this.radGroupBox1.Text = "Parametri di Business File";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(14, 65);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(134, 19);
            this.radLabel4.TabIndex = 11;
            this.radLabel4.Text = "Gruppo di destinazione";
            // 
            // cmbGruppoBusinessFile
            // 
            this.cmbGruppoBusinessFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppoBusinessFile.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbGruppoBusinessFile.Location = new System.Drawing.Point(158, 63);
            this.cmbGruppoBusinessFile.Name = "cmbGruppoBusinessFile";
            this.cmbGruppoBusinessFile.Size = new System.Drawing.Size(200, 23);
            this.cmbGruppoBusinessFile.TabIndex = 6;
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(14, 36);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(84, 19);
            this.lbl.TabIndex = 9;
            this.lbl.Text = "Utente master";
            // 
            // cmb
            // 
            this.cmb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmb.Location = new System.Drawing.Point(158, 34);
            this.cmb.Name = "cmb";
            this.cmb.Size = new System.Drawing.Size(200, 23);
            this.cmb.TabIndex = 5;
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.Dominio);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.txtDominio);
            this.radPanel1.Controls.Add(this.txtUser);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.txtPassword);
            this.radPanel1.Controls.Add(this.cmbGruppi);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.radGroupBox1);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(418, 268);
            this.radPanel1.TabIndex = 23;
            // 
            // frmUtenteActiveDirectory
            // 
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(418, 318);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmUtenteActiveDirectory";
            this.RootElement.ApplyShapeToControl = true;
            this.Tag = "\\";
            this.Text = "Importa utenti Active Directory";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmUtenteActiveDirectory_FormClosed);
            this.Load += new System.EventHandler(this.frmUtenteActiveDirectory_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUser)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDominio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Dominio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
