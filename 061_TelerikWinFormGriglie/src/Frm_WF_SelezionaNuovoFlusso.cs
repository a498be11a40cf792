/*
 * Lets the user pick a new workflow flow and one of its activities, confirmed with their password,
 * and hands the choice back through public fields. On load, the active flows are fetched and the
 * current activity's own flow is removed. The rest are bound to the flow drop-down. Each change of
 * flow reloads the activity drop-down from that flow's code. Saving copies the selections, the
 * force-close flag and the notes into the public fields only after the password is accepted. The
 * caller reads those fields once the form has closed, and the window size is remembered per login
 * between openings.
 */
using System;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class Frm_WF_SelezionaNuovoFlusso : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_WF_SelezionaNuovoFlusso";
        #region Dichiarazioni

        /// <summary>
        /// Stays -1 if the user leaves with Chiudi, if the password is rejected before closing some
        /// other way, or if no flow is current at save time.
        /// </summary>
        public int CodiceFlusso = -1;
        public int CodiceAttivita = -1;
        /// <summary>
        /// Defaults to true and is also forced back to true on every flow change, so callers see
        /// true unless the user unchecks it after choosing the flow.
        /// </summary>
        public bool bForzaChiusura = true;
        public string sNote = "";
        public Lanveren.BusinessObject.GestoreFramework.ClsRecent rec = new Lanveren.BusinessObject.GestoreFramework.ClsRecent();

        /// <summary>
        /// Replaced by the constructor argument; only its wmt_Codice is read, in Load, to drop the
        /// current flow from the choices.
        /// </summary>
        Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita clsAttivitaCorrente = new Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita();

        #endregion

        #region Costruttore

        public Frm_WF_SelezionaNuovoFlusso(Lanveren.BusinessObject.GestoreFramework.ClsWF_Attivita _clsAttivitaCorrente)
        {
            try
            {
                // Required for Windows Form Designer support
                InitializeComponent();
                // Must run after InitializeComponent, because it overwrites the designer captions
                // of controls that only exist from that point on.
                InitializeDesignComponent();
                clsAttivitaCorrente = _clsAttivitaCorrente;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.
                    GestException(ex.ToString(), 
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion

        #region Procedure

        public void InitializeDesignComponent()
        {
            // The cursor is restored in finally, so a failing caption lookup cannot leave the wait
            // cursor showing.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Assegnazione caption delle label
                this.Text = GetMsg("4E54706C-645C-425A-AE41-FED021B7F911"); 
                this.chForzaChiusura.Text = GetMsg("FD9D1743-B451-4829-BB8E-C9A0732A8D22");
                this.lblGruppoDestinazione.Text = GetMsg("88D535A3-CED9-46B6-B7E1-3596FB0FA170");
                this.radLabel1.Text = GetMsg("5376A3B0-F31D-4A57-896D-ED07AFFC803D");
                this.radLabel2.Text = GetMsg("83498B56-8E10-45F7-A1F8-69F5929890D2");
                this.radLabel3.Text = GetMsg("7AECC04D-33EE-4D9A-811B-2837951B2692");
                this.radLabel4.Text = GetMsg("8F04C878-317A-4929-810A-36E913938E2C");
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), 
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, 
                    "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        void LoadComboAttivita()
        {
            try
            {
                
                // Current is null when the flow list is empty, and then the activity source keeps
                // whatever it held before.
                if (this.BSTestaWF.Current != null)
                {
                    var model = (Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta)this.BSTestaWF.Current;

                    this.clsWFMCorpoCollectionBindingSource.DataSource = Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo.GetAll(model.Codice);
                }
                // Resetting the box here means a choice made before switching flow is lost.
                this.chForzaChiusura.Checked = true;
            }
            catch
            {
                // Any failure is swallowed without logging, and the activity drop-down is emptied
                // so no stale activity can be saved.
                this.ddlAttivita.Items.Clear();
            }
        }


        #endregion

        #region Form

        private void Frm_WF_SelezionaNuovoFlusso_Load(object sender, EventArgs e)
        {
            try
            {
                // Carico tutti i flussi attivi
                var resultList = Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta.GetAllCollectionAttive();

                // Rimuovo il flusso correte se presente
                resultList.RemoveAll(x => x.Codice == this.clsAttivitaCorrente.wmt_Codice);
                // Binding the filtered list fills ddlFlussoSelezione, whose selection change
                // drives LoadComboAttivita.
                this.BSTestaWF.DataSource = resultList;
                int nWidth = 0, nHeight = 0;
                // GetRecent reports true only when a size was stored for this login and form key;
                // otherwise the designer size of 602x287 is kept.
                if (rec.GetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_WF_SELEZIONANUOVOFLUSSO", out nWidth, out nHeight))
                {
                    // Recupera l'ultima dimensione della finestra
                    this.Width = nWidth;
                    this.Height = nHeight;
                    // Re-centres because the CenterScreen start position was computed for the size
                    // before the stored one was applied.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.
                    GestException(ex.ToString(), 
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                    "Frm_WF_SelezionaNuovoFlusso_Load");
            }
        }

        private void Frm_WF_SelezionaNuovoFlusso_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, whether after Salva, Chiudi or the window's close box, so
                // the last size is always what is stored.
                rec.SetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_WF_SELEZIONANUOVOFLUSSO", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Frm_WF_SelezionaNuovoFlusso_FormClosed");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion

        private void ddlFlusso_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.LoadComboAttivita();
        }

        /// <summary>
        /// The signature flags are filled by ValidaLogin but are not read afterwards in this
        /// method.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Elaboro comando salva
            bool bContenutoFirmatoDigitalmente = false;
            bool bFirmaPerValiditaCarta = false;
            bool bFirmaBusiness = false;
            bool bFirmaOTP = false;

            // Effettuo il controllo della password che l'utente passa in input:
            if (Lanveren.BusinessObject.GestoreFramework.ClsSecurity.ValidaLogin(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, this.txtPassword.Text, out bContenutoFirmatoDigitalmente, true, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoProvenienzaLog.CMD_OpenDocument, ref bFirmaPerValiditaCarta, ref bFirmaBusiness, ref bFirmaOTP) == true)
            {
                // Reached only when ValidaLogin returns true; a wrong password leaves the form
                // open and the output fields untouched.
                if (this.BSTestaWF.Current != null)
                {
                    CodiceFlusso = ((Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta)this.BSTestaWF.Current).Codice;
                }

                if (this.clsWFMCorpoCollectionBindingSource.Current != null)
                {
                    // The activity is taken independently of the flow, so an empty activity list
                    // leaves CodiceAttivita at its previous value.
                    CodiceAttivita = ((Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo)this.clsWFMCorpoCollectionBindingSource.Current).codice;
                }

                bForzaChiusura = this.chForzaChiusura.Checked;
                sNote = this.txtNote.Text;

                // Closing without setting DialogResult means the caller must check CodiceFlusso
                // and CodiceAttivita to tell a save from a cancel.
                this.Close();
            }
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_WF_SelezionaNuovoFlusso));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.lblGruppoDestinazione = new Telerik.WinControls.UI.RadLabel();

            this.ddlFlussoSelezione = new Telerik.WinControls.UI.RadDropDownList();
            this.BSTestaWF = new System.Windows.Forms.BindingSource(this.components);
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlAttivita = new Telerik.WinControls.UI.RadDropDownList();
            this.clsWFMCorpoCollectionBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.chForzaChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFlussoSelezione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BSTestaWF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAttivita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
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
            this.radMenu.Size = new System.Drawing.Size(602, 50);
            this.radMenu.TabIndex = 7;

            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(12, 44);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(78, 19);
            this.lblGruppoDestinazione.TabIndex = 19;
            this.lblGruppoDestinazione.Text = "Nuovo flusso";

            // 
            // ddlFlussoSelezione
            // 
            this.ddlFlussoSelezione.AutoCompleteDisplayMember = "Descrizione";
            this.ddlFlussoSelezione.AutoCompleteValueMember = "Codice";
            this.ddlFlussoSelezione.DataSource = this.BSTestaWF;
            this.ddlFlussoSelezione.DisplayMember = "Descrizione";
            this.ddlFlussoSelezione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFlussoSelezione.Location = new System.Drawing.Point(96, 40);
            this.ddlFlussoSelezione.Name = "ddlFlussoSelezione";
            this.ddlFlussoSelezione.Size = new System.Drawing.Size(311, 23);
            this.ddlFlussoSelezione.TabIndex = 18;
            this.ddlFlussoSelezione.ValueMember = "Codice";
            this.ddlFlussoSelezione.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlFlusso_SelectedIndexChanged);
            // 
            // BSTestaWF
            // 
            this.BSTestaWF.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MTesta_Collection);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 73);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(45, 19);
            this.radLabel1.TabIndex = 21;
            this.radLabel1.Text = "Attività";
            // 
            // ddlAttivita
            // 
            this.ddlAttivita.AutoCompleteDisplayMember = "descrAtt";
            this.ddlAttivita.AutoCompleteValueMember = "codice";
            this.ddlAttivita.DataSource = this.clsWFMCorpoCollectionBindingSource;
            this.ddlAttivita.DisplayMember = "descrAtt";
            this.ddlAttivita.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlAttivita.Location = new System.Drawing.Point(96, 69);
            this.ddlAttivita.Name = "ddlAttivita";
            this.ddlAttivita.Size = new System.Drawing.Size(311, 23);
            this.ddlAttivita.TabIndex = 19;
            this.ddlAttivita.ValueMember = "codice";
            // 
            // clsWFMCorpoCollectionBindingSource
            // 
            this.clsWFMCorpoCollectionBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo_Collection);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 12);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(501, 19);
            this.radLabel2.TabIndex = 22;
            this.radLabel2.Text = "Attenzione tutte le attività aperte per lo stesso flusso per lo stesso fascicolo s" +
    "aranno chiuse";
            // 
            // chForzaChiusura
            // 
            this.chForzaChiusura.Location = new System.Drawing.Point(96, 155);
            this.chForzaChiusura.Name = "chForzaChiusura";
            this.chForzaChiusura.Size = new System.Drawing.Size(102, 18);
            this.chForzaChiusura.TabIndex = 21;
            this.chForzaChiusura.Text = "Forza chiusura";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(96, 179);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(150, 23);
            this.txtPassword.TabIndex = 22;
            this.txtPassword.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 183);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(58, 19);
            this.radLabel3.TabIndex = 25;
            this.radLabel3.Text = "Password";
            // 
            // txtNote
            // 
            this.txtNote.HideSelection = false;
            this.txtNote.Location = new System.Drawing.Point(96, 98);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(484, 51);
            this.txtNote.TabIndex = 20;
            this.txtNote.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 98);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(34, 19);
            this.radLabel4.TabIndex = 26;
            this.radLabel4.Text = "Note";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.txtPassword);
            this.radPanel1.Controls.Add(this.ddlFlussoSelezione);
            this.radPanel1.Controls.Add(this.lblGruppoDestinazione);
            this.radPanel1.Controls.Add(this.txtNote);
            this.radPanel1.Controls.Add(this.ddlAttivita);
            this.radPanel1.Controls.Add(this.radLabel4);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.chForzaChiusura);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Location = new System.Drawing.Point(4, 57);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 221);
            this.radPanel1.TabIndex = 28;
            // 
            // Frm_WF_SelezionaNuovoFlusso
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(602, 287);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Workflow seleziona nuovo flusso";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_WF_SelezionaNuovoFlusso_FormClosed);
            this.Load += new System.EventHandler(this.Frm_WF_SelezionaNuovoFlusso_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFlussoSelezione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BSTestaWF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlAttivita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsWFMCorpoCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Disposing the components container also releases the two binding sources created with
        /// it.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private System.ComponentModel.IContainer components;
        private RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private RadLabel lblGruppoDestinazione;
        private RadDropDownList ddlFlussoSelezione;
        private RadLabel radLabel1;
        private RadDropDownList ddlAttivita;
        private RadLabel radLabel2;
        private RadCheckBox chForzaChiusura;
        /// <summary>
        /// Feeds ddlFlussoSelezione; its Current item is the selected flow read by
        /// LoadComboAttivita and btnSalvaEsci_Click.
        /// </summary>
        private System.Windows.Forms.BindingSource BSTestaWF;
        /// <summary>
        /// Feeds ddlAttivita and is reloaded on each flow change; its Current item gives
        /// CodiceAttivita.
        /// </summary>
        private System.Windows.Forms.BindingSource clsWFMCorpoCollectionBindingSource;
        private RadTextBox txtPassword;
        private RadLabel radLabel3;
        private RadTextBox txtNote;
        private RadLabel radLabel4;
        private RadPanel radPanel1;
    }
}
