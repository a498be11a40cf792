namespace TelerikWinFormGriglie
{
  partial class frmImpostazioniPecGestione
  {
    private System.ComponentModel.IContainer components = null;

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
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniPecGestione));
      this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
      this.btnRetriveServerMailboxList = new Telerik.WinControls.UI.RadButton();
      this.cmb_ProtocolloSmtp = new Telerik.WinControls.UI.RadDropDownList();
      this.radLabel31 = new Telerik.WinControls.UI.RadLabel();
      this.txtEmail = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
      this.txtImapPort = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
      this.txtmailbox = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
      this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
      this.txtIndirizzoImap = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
      this.txtNome = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
      this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
      this.cmbCategoriaNotifiche = new Telerik.WinControls.UI.RadDropDownList();
      this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
      this.cmbDitta = new Telerik.WinControls.UI.RadDropDownList();
      this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
      this.txtGiorni = new Telerik.WinControls.UI.RadTextBox();
      this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
      this.cmbCategoria = new Telerik.WinControls.UI.RadDropDownList();
      this.lblCat = new Telerik.WinControls.UI.RadLabel();
      this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
      this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.btnVerificaAccount = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
      this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
      ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
      this.radGroupBox1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.btnRetriveServerMailboxList)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmb_ProtocolloSmtp)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtEmail)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtImapPort)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtmailbox)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtIndirizzoImap)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtNome)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
      this.radGroupBox2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbCategoriaNotifiche)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorni)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblCat)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
      this.radPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // radGroupBox1
      // 
      this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
      this.radGroupBox1.Controls.Add(this.btnRetriveServerMailboxList);
      this.radGroupBox1.Controls.Add(this.cmb_ProtocolloSmtp);
      this.radGroupBox1.Controls.Add(this.radLabel31);
      this.radGroupBox1.Controls.Add(this.txtEmail);
      this.radGroupBox1.Controls.Add(this.radLabel9);
      this.radGroupBox1.Controls.Add(this.txtImapPort);
      this.radGroupBox1.Controls.Add(this.radLabel6);
      this.radGroupBox1.Controls.Add(this.txtmailbox);
      this.radGroupBox1.Controls.Add(this.radLabel5);
      this.radGroupBox1.Controls.Add(this.txtPassword);
      this.radGroupBox1.Controls.Add(this.radLabel3);
      this.radGroupBox1.Controls.Add(this.txtIndirizzoImap);
      this.radGroupBox1.Controls.Add(this.radLabel2);
      this.radGroupBox1.Controls.Add(this.txtNome);
      this.radGroupBox1.Controls.Add(this.radLabel1);
      this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
      this.radGroupBox1.HeaderText = "Account di Posta";
      this.radGroupBox1.Location = new System.Drawing.Point(8, 6);
      this.radGroupBox1.Name = "radGroupBox1";
      this.radGroupBox1.Size = new System.Drawing.Size(572, 241);
      this.radGroupBox1.TabIndex = 0;
      this.radGroupBox1.Text = "Account di Posta";
      // 
      // btnRetriveServerMailboxList
      // 
      this.btnRetriveServerMailboxList.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
      this.btnRetriveServerMailboxList.Location = new System.Drawing.Point(530, 167);
      this.btnRetriveServerMailboxList.Name = "btnRetriveServerMailboxList";
      this.btnRetriveServerMailboxList.Size = new System.Drawing.Size(24, 24);
      this.btnRetriveServerMailboxList.TabIndex = 7;
      this.btnRetriveServerMailboxList.Text = "...";
      this.btnRetriveServerMailboxList.Click += new System.EventHandler(this.btnRetriveServerMailboxList_Click);
      // 
      // cmb_ProtocolloSmtp
      // 
      this.cmb_ProtocolloSmtp.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
      this.cmb_ProtocolloSmtp.Location = new System.Drawing.Point(186, 197);
      this.cmb_ProtocolloSmtp.Name = "cmb_ProtocolloSmtp";
      this.cmb_ProtocolloSmtp.Size = new System.Drawing.Size(80, 23);
      this.cmb_ProtocolloSmtp.TabIndex = 8;
      // 
      // radLabel31
      // 
      this.radLabel31.Location = new System.Drawing.Point(13, 201);
      this.radLabel31.Name = "radLabel31";
      this.radLabel31.Size = new System.Drawing.Size(164, 19);
      this.radLabel31.TabIndex = 104;
      this.radLabel31.Text = "Protocollo connessione Imap";
      // 
      // txtEmail
      // 
      this.txtEmail.Location = new System.Drawing.Point(186, 23);
      this.txtEmail.Name = "txtEmail";
      this.txtEmail.Size = new System.Drawing.Size(338, 23);
      this.txtEmail.TabIndex = 1;
      // 
      // radLabel9
      // 
      this.radLabel9.Location = new System.Drawing.Point(13, 114);
      this.radLabel9.Name = "radLabel9";
      this.radLabel9.Size = new System.Drawing.Size(71, 19);
      this.radLabel9.TabIndex = 12;
      this.radLabel9.Text = "Server Imap";
      // 
      // txtImapPort
      // 
      this.txtImapPort.Location = new System.Drawing.Point(186, 139);
      this.txtImapPort.Name = "txtImapPort";
      this.txtImapPort.Size = new System.Drawing.Size(60, 23);
      this.txtImapPort.TabIndex = 5;
      // 
      // radLabel6
      // 
      this.radLabel6.Location = new System.Drawing.Point(13, 143);
      this.radLabel6.Name = "radLabel6";
      this.radLabel6.Size = new System.Drawing.Size(66, 19);
      this.radLabel6.TabIndex = 10;
      this.radLabel6.Text = "Porta Imap";
      // 
      // txtmailbox
      // 
      this.txtmailbox.Location = new System.Drawing.Point(186, 168);
      this.txtmailbox.Name = "txtmailbox";
      this.txtmailbox.Size = new System.Drawing.Size(338, 23);
      this.txtmailbox.TabIndex = 6;
      // 
      // radLabel5
      // 
      this.radLabel5.Location = new System.Drawing.Point(13, 172);
      this.radLabel5.Name = "radLabel5";
      this.radLabel5.Size = new System.Drawing.Size(87, 19);
      this.radLabel5.TabIndex = 8;
      this.radLabel5.Text = "Server Mailbox";
      // 
      // txtPassword
      // 
      this.txtPassword.Location = new System.Drawing.Point(186, 81);
      this.txtPassword.Name = "txtPassword";
      this.txtPassword.PasswordChar = '*';
      this.txtPassword.Size = new System.Drawing.Size(338, 23);
      this.txtPassword.TabIndex = 3;
      // 
      // radLabel3
      // 
      this.radLabel3.Location = new System.Drawing.Point(13, 85);
      this.radLabel3.Name = "radLabel3";
      this.radLabel3.Size = new System.Drawing.Size(58, 19);
      this.radLabel3.TabIndex = 4;
      this.radLabel3.Text = "Password";
      // 
      // txtIndirizzoImap
      // 
      this.txtIndirizzoImap.Location = new System.Drawing.Point(186, 110);
      this.txtIndirizzoImap.Name = "txtIndirizzoImap";
      this.txtIndirizzoImap.Size = new System.Drawing.Size(338, 23);
      this.txtIndirizzoImap.TabIndex = 4;
      // 
      // radLabel2
      // 
      this.radLabel2.Location = new System.Drawing.Point(13, 27);
      this.radLabel2.Name = "radLabel2";
      this.radLabel2.Size = new System.Drawing.Size(147, 19);
      this.radLabel2.TabIndex = 2;
      this.radLabel2.Text = "Indirizzo Posta Elettronica";
      // 
      // txtNome
      // 
      this.txtNome.Location = new System.Drawing.Point(186, 52);
      this.txtNome.Name = "txtNome";
      this.txtNome.Size = new System.Drawing.Size(338, 23);
      this.txtNome.TabIndex = 2;
      // 
      // radLabel1
      // 
      this.radLabel1.Location = new System.Drawing.Point(13, 56);
      this.radLabel1.Name = "radLabel1";
      this.radLabel1.Size = new System.Drawing.Size(61, 19);
      this.radLabel1.TabIndex = 0;
      this.radLabel1.Text = "Username";
      // 
      // radGroupBox2
      // 
      this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
      this.radGroupBox2.Controls.Add(this.cmbCategoriaNotifiche);
      this.radGroupBox2.Controls.Add(this.radLabel4);
      this.radGroupBox2.Controls.Add(this.cmbDitta);
      this.radGroupBox2.Controls.Add(this.radLabel8);
      this.radGroupBox2.Controls.Add(this.txtGiorni);
      this.radGroupBox2.Controls.Add(this.radLabel7);
      this.radGroupBox2.Controls.Add(this.cmbCategoria);
      this.radGroupBox2.Controls.Add(this.lblCat);
      this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
      this.radGroupBox2.HeaderText = "Parametri";
      this.radGroupBox2.Location = new System.Drawing.Point(8, 253);
      this.radGroupBox2.Name = "radGroupBox2";
      this.radGroupBox2.Size = new System.Drawing.Size(572, 152);
      this.radGroupBox2.TabIndex = 1;
      this.radGroupBox2.Text = "Parametri";
      // 
      // cmbCategoriaNotifiche
      // 
      this.cmbCategoriaNotifiche.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
      this.cmbCategoriaNotifiche.Location = new System.Drawing.Point(186, 113);
      this.cmbCategoriaNotifiche.Name = "cmbCategoriaNotifiche";
      this.cmbCategoriaNotifiche.Size = new System.Drawing.Size(300, 23);
      this.cmbCategoriaNotifiche.TabIndex = 11;
      // 
      // radLabel4
      // 
      this.radLabel4.Location = new System.Drawing.Point(12, 117);
      this.radLabel4.Name = "radLabel4";
      this.radLabel4.Size = new System.Drawing.Size(136, 19);
      this.radLabel4.TabIndex = 16;
      this.radLabel4.Text = "Categoria Notifiche PEC";
      // 
      // cmbDitta
      // 
      this.cmbDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
      this.cmbDitta.Location = new System.Drawing.Point(186, 26);
      this.cmbDitta.Name = "cmbDitta";
      this.cmbDitta.Size = new System.Drawing.Size(300, 23);
      this.cmbDitta.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
      this.cmbDitta.TabIndex = 8;
      // 
      // radLabel8
      // 
      this.radLabel8.Location = new System.Drawing.Point(12, 30);
      this.radLabel8.Name = "radLabel8";
      this.radLabel8.Size = new System.Drawing.Size(33, 19);
      this.radLabel8.TabIndex = 14;
      this.radLabel8.Text = "Ditta";
      // 
      // txtGiorni
      // 
      this.txtGiorni.Location = new System.Drawing.Point(186, 84);
      this.txtGiorni.Name = "txtGiorni";
      this.txtGiorni.Size = new System.Drawing.Size(57, 23);
      this.txtGiorni.TabIndex = 10;
      this.txtGiorni.Text = "0";
      // 
      // radLabel7
      // 
      this.radLabel7.Location = new System.Drawing.Point(12, 89);
      this.radLabel7.Name = "radLabel7";
      this.radLabel7.Size = new System.Drawing.Size(129, 19);
      this.radLabel7.TabIndex = 12;
      this.radLabel7.Text = "Giorni recupero e-mail";
      // 
      // cmbCategoria
      // 
      this.cmbCategoria.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
      this.cmbCategoria.Location = new System.Drawing.Point(186, 55);
      this.cmbCategoria.Name = "cmbCategoria";
      this.cmbCategoria.Size = new System.Drawing.Size(300, 23);
      this.cmbCategoria.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
      this.cmbCategoria.TabIndex = 9;
      // 
      // lblCat
      // 
      this.lblCat.Location = new System.Drawing.Point(13, 59);
      this.lblCat.Name = "lblCat";
      this.lblCat.Size = new System.Drawing.Size(59, 19);
      this.lblCat.TabIndex = 0;
      this.lblCat.Text = "Categoria";
      // 
      // radMenu1
      // 
      this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi,
            this.btnStrumenti});
      this.radMenu1.Location = new System.Drawing.Point(0, 0);
      this.radMenu1.Name = "radMenu1";
      this.radMenu1.Size = new System.Drawing.Size(592, 50);
      this.radMenu1.TabIndex = 2;
      // 
      // btnSalva
      // 
      this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
      this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
      this.btnSalva.DropDownHeaderImage = ((System.Drawing.Image)(resources.GetObject("btnSalva.DropDownHeaderImage")));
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
      this.btnChiudi.Text = "Chiudi";
      this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.btnChiudi.ToolTipText = "Chiudi";
      this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
      // 
      // btnStrumenti
      // 
      this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
      this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
      this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
      this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnVerificaAccount});
      this.btnStrumenti.Name = "btnStrumenti";
      this.btnStrumenti.Text = "Strumenti";
      this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.btnStrumenti.ToolTipText = "Strumenti";
      // 
      // btnVerificaAccount
      // 
      this.btnVerificaAccount.BorderHighlightColor = System.Drawing.Color.White;
      this.btnVerificaAccount.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
      this.btnVerificaAccount.Name = "btnVerificaAccount";
      this.btnVerificaAccount.Text = "Verifica account di posta";
      this.btnVerificaAccount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.btnVerificaAccount.ToolTipText = "Verifica account di posta";
      this.btnVerificaAccount.Click += new System.EventHandler(this.btnVerificaAccount_Click);
      // 
      // radPanel1
      // 
      this.radPanel1.Controls.Add(this.radGroupBox1);
      this.radPanel1.Controls.Add(this.radGroupBox2);
      this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.radPanel1.Location = new System.Drawing.Point(0, 50);
      this.radPanel1.Name = "radPanel1";
      this.radPanel1.Size = new System.Drawing.Size(592, 417);
      this.radPanel1.TabIndex = 17;
      // 
      // frmImpostazioniPecGestione
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.BackColor = System.Drawing.Color.Transparent;
      this.ClientSize = new System.Drawing.Size(592, 467);
      this.Controls.Add(this.radPanel1);
      this.Controls.Add(this.radMenu1);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "frmImpostazioniPecGestione";
      this.RootElement.ApplyShapeToControl = true;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Configurazione e-mail PEC";
      this.Load += new System.EventHandler(this.frmImpostazioniPecGestione_Load);
      ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
      this.radGroupBox1.ResumeLayout(false);
      this.radGroupBox1.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.btnRetriveServerMailboxList)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmb_ProtocolloSmtp)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtEmail)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtImapPort)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtmailbox)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtIndirizzoImap)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtNome)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
      this.radGroupBox2.ResumeLayout(false);
      this.radGroupBox2.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.cmbCategoriaNotifiche)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbDitta)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.txtGiorni)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.cmbCategoria)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lblCat)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
      this.radPanel1.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.FormClosed += this.frmImpostazioniPecGestione_FormClosed;
      this.ResumeLayout(false);
      this.PerformLayout();
    }

    private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
    private Telerik.WinControls.UI.RadTextBox txtIndirizzoImap;
    private Telerik.WinControls.UI.RadLabel radLabel2;
    private Telerik.WinControls.UI.RadTextBox txtNome;
    private Telerik.WinControls.UI.RadLabel radLabel1;
    private Telerik.WinControls.UI.RadTextBox txtPassword;
    private Telerik.WinControls.UI.RadLabel radLabel3;
    private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
    private Telerik.WinControls.UI.RadLabel lblCat;
    private Telerik.WinControls.UI.RadTextBox txtmailbox;
    private Telerik.WinControls.UI.RadLabel radLabel5;
    private Telerik.WinControls.UI.RadDropDownList cmbCategoria;
    private Telerik.WinControls.UI.RadTextBox txtImapPort;
    private Telerik.WinControls.UI.RadLabel radLabel6;
    private Telerik.WinControls.UI.RadTextBox txtGiorni;
    private Telerik.WinControls.UI.RadLabel radLabel7;
    private Telerik.WinControls.UI.RadMenu radMenu1;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
    private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVerificaAccount;
    private Telerik.WinControls.UI.RadLabel radLabel9;
    private Telerik.WinControls.UI.RadTextBox txtEmail;
    private Telerik.WinControls.UI.RadDropDownList cmbDitta;
    private Telerik.WinControls.UI.RadLabel radLabel8;
    private Telerik.WinControls.UI.RadDropDownList cmb_ProtocolloSmtp;
    private Telerik.WinControls.UI.RadLabel radLabel31;
    private Telerik.WinControls.UI.RadDropDownList cmbCategoriaNotifiche;
    private Telerik.WinControls.UI.RadLabel radLabel4;
    private Telerik.WinControls.UI.RadPanel radPanel1;
    private Telerik.WinControls.UI.RadButton btnRetriveServerMailboxList;
  }
}
