namespace TelerikWinFormGriglie
{
    using Telerik.WinControls;

    partial class FrmWF_ConfermaAttivita
    {
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadSplitContainer splitContenitorePadre;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadTextBox txtSegnalazione;
        private Telerik.WinControls.UI.RadCheckBox chkAggiornaGruppo;
        private Telerik.WinControls.UI.RadCheckBox chChiudiFratelliAperti;
        private Telerik.WinControls.UI.RadCheckBox chForzaChiusura;
        private Telerik.WinControls.UI.RadLabel lblGruppoDestinazione;
        private Telerik.WinControls.UI.RadDropDownList ddlGruppi;
        private System.Windows.Forms.BindingSource clsGruppiBindingSource;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.splitContenitorePadre = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.lblGruppoDestinazione = new Telerik.WinControls.UI.RadLabel();
            this.ddlGruppi = new Telerik.WinControls.UI.RadDropDownList();
            this.clsGruppiBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.chForzaChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.chChiudiFratelliAperti = new Telerik.WinControls.UI.RadCheckBox();
            this.txtSegnalazione = new Telerik.WinControls.UI.RadTextBox();
            this.chkAggiornaGruppo = new Telerik.WinControls.UI.RadCheckBox();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContenitorePadre)).BeginInit();
            this.splitContenitorePadre.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsGruppiBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chChiudiFratelliAperti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSegnalazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornaGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(590, 158);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 22;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(494, 158);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(90, 24);
            this.btnConferma.TabIndex = 21;
            this.btnConferma.Text = "Conferma";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(8, 87);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(58, 19);
            this.radLabel1.TabIndex = 7;
            this.radLabel1.Text = "Password";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(72, 83);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(150, 23);
            this.txtPassword.TabIndex = 20;
            // 
            // txtNote
            // 
            this.txtNote.HideSelection = false;
            this.txtNote.Location = new System.Drawing.Point(72, 8);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(613, 69);
            this.txtNote.TabIndex = 19;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(8, 8);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(34, 19);
            this.radLabel2.TabIndex = 8;
            this.radLabel2.Text = "Note";
            // 
            // splitContenitorePadre
            // 
            this.splitContenitorePadre.Controls.Add(this.splitPanel1);
            this.splitContenitorePadre.Controls.Add(this.splitPanel2);
            this.splitContenitorePadre.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContenitorePadre.Location = new System.Drawing.Point(0, 0);
            this.splitContenitorePadre.Name = "splitContenitorePadre";
            this.splitContenitorePadre.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.splitContenitorePadre.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContenitorePadre.Size = new System.Drawing.Size(692, 367);
            this.splitContenitorePadre.SplitterWidth = 8;
            this.splitContenitorePadre.TabIndex = 14;
            this.splitContenitorePadre.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.lblGruppoDestinazione);
            this.splitPanel1.Controls.Add(this.ddlGruppi);
            this.splitPanel1.Controls.Add(this.chForzaChiusura);
            this.splitPanel1.Controls.Add(this.chChiudiFratelliAperti);
            this.splitPanel1.Controls.Add(this.txtSegnalazione);
            this.splitPanel1.Controls.Add(this.chkAggiornaGruppo);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(692, 165);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.04038997F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 170);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 165);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -5);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(8, 124);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(120, 19);
            this.lblGruppoDestinazione.TabIndex = 17;
            this.lblGruppoDestinazione.Text = "Gruppo destinazione";
            this.lblGruppoDestinazione.Visible = false;
            // 
            // ddlGruppi
            // 
            this.ddlGruppi.AutoCompleteDisplayMember = "DescrizioneEstesa";
            this.ddlGruppi.AutoCompleteValueMember = "CodGruppo";
            this.ddlGruppi.DataSource = this.clsGruppiBindingSource;
            this.ddlGruppi.DisplayMember = "DescrizioneEstesa";
            this.ddlGruppi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlGruppi.Location = new System.Drawing.Point(134, 120);
            this.ddlGruppi.Name = "ddlGruppi";
            this.ddlGruppi.Size = new System.Drawing.Size(200, 23);
            this.ddlGruppi.TabIndex = 18;
            this.ddlGruppi.ValueMember = "CodGruppo";
            this.ddlGruppi.Visible = false;
            // 
            // chForzaChiusura
            // 
            this.chForzaChiusura.Location = new System.Drawing.Point(8, 91);
            this.chForzaChiusura.Name = "chForzaChiusura";
            this.chForzaChiusura.Size = new System.Drawing.Size(102, 18);
            this.chForzaChiusura.TabIndex = 15;
            this.chForzaChiusura.Text = "Forza chiusura";
            this.chForzaChiusura.Visible = false;
            // 
            // chChiudiFratelliAperti
            // 
            this.chChiudiFratelliAperti.Location = new System.Drawing.Point(120, 91);
            this.chChiudiFratelliAperti.Name = "chChiudiFratelliAperti";
            this.chChiudiFratelliAperti.Size = new System.Drawing.Size(148, 18);
            this.chChiudiFratelliAperti.TabIndex = 16;
            this.chChiudiFratelliAperti.Text = "Chiudi attività parallele";
            this.chChiudiFratelliAperti.Visible = false;
            // 
            // txtSegnalazione
            // 
            this.txtSegnalazione.HideSelection = false;
            this.txtSegnalazione.Location = new System.Drawing.Point(8, 9);
            this.txtSegnalazione.MaxLength = 1000;
            this.txtSegnalazione.Multiline = true;
            this.txtSegnalazione.Name = "txtSegnalazione";
            this.txtSegnalazione.ReadOnly = true;
            this.txtSegnalazione.RootElement.StretchVertically = true;
            this.txtSegnalazione.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtSegnalazione.Size = new System.Drawing.Size(677, 76);
            this.txtSegnalazione.TabIndex = 14;
            // 
            // chkAggiornaGruppo
            // 
            this.chkAggiornaGruppo.Location = new System.Drawing.Point(274, 91);
            this.chkAggiornaGruppo.Name = "chkAggiornaGruppo";
            this.chkAggiornaGruppo.Size = new System.Drawing.Size(229, 18);
            this.chkAggiornaGruppo.TabIndex = 17;
            this.chkAggiornaGruppo.Text = "Aggiorna gruppo con valori del flusso";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.btnConferma);
            this.splitPanel2.Controls.Add(this.btnAnnulla);
            this.splitPanel2.Controls.Add(this.txtPassword);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Controls.Add(this.txtNote);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 173);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(692, 194);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.04038997F);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 165);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 5);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // FrmWF_ConfermaAttivita
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.splitContenitorePadre);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Conferma attività";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_ConfermaAttivita_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_ConfermaAttivita_Load);
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContenitorePadre)).EndInit();
            this.splitContenitorePadre.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsGruppiBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chChiudiFratelliAperti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSegnalazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornaGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
