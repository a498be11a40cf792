using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using GestoreFramework = Lanveren.BusinessObject.GestoreFramework;
namespace TelerikWinFormGriglie
{
    public class frmConfiguraNsoPec : VELTADEX_RadForm
    {
        private GestoreFramework.ClsNso_Mail _Nso_Mail;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public ClsRecent rec = new ClsRecent();
        private string MSG_ELENCO_CASSETTE_POSTALI = "";

        public frmConfiguraNsoPec(GestoreFramework.ClsNso_Mail nsoMail )
        {
            InitializeComponent();
            InitializeDesignComponent();

                if (nsoMail.IdNsoMail == 0)
                {
                    _Nso_Mail = nsoMail;
                }
                else
                {
                    _Nso_Mail = GestoreFramework.ClsNso_Mail.GetByPk(nsoMail.IdNsoMail);
                }

           

        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = base.GetMsg("BB5A4F6B-097D-416D-B0C1-9E594E39429A");
                this.radGroupBox1.Text = base.GetMsg("194D4F4C-39DC-4760-A8A3-DEB42C6AA858");// "Account di Posta";
                this.radLabel1.Text = base.GetMsg("F7EB4FD0-6CD4-48E5-85F3-CBEC10E95325");// "Username";
                this.radLabel2.Text = base.GetMsg("09BAD64B-E03F-4641-9513-750F2E3FBF5C");// "Indirizzo Posta Elettronica";
                this.radLabel3.Text = base.GetMsg("F74340A9-ABD0-4D03-B3AF-0DF8622DB2BF");// "Password";
                this.radLabel4.Text = base.GetMsg("5AAF973C-775E-4596-8060-5A0E4A7C22CB");// "Indirizzo Posta Elettronica SDI";
                this.radLabel31.Text = base.GetMsg("35A53619-F94B-4367-8680-FBF77E9B939D");// "Protocollo connessione Imap";
                this.radLabel5.Text = base.GetMsg("707DD512-37F0-4574-94DD-830363DF497E");
                this.radLabel6.Text = base.GetMsg("B05693A9-67F6-46B3-9AF1-8B4690059C2C");// "Porta Imap";
                this.radLabel7.Text = base.GetMsg("7DB4AE17-C3A8-4247-AD64-7B98D1909EA7");// "Giorni recupero e-mail";
                this.radLabel8.Text = base.GetMsg("0E7110A5-F5CF-4E87-B1E0-62FF49F6E293");// "Nome file notifica xml";
                this.radLabel9.Text = base.GetMsg("271CAD35-F2AE-4D7C-A360-967DACE956DF");// "Server Imap";
                this.txtmailbox.Text = base.GetMsg("A3874A51-0DC8-4575-B239-0B67F5C8BF78");
                this.btnRetriveServerMailboxList.ButtonElement.ToolTipText = base.GetMsg("2FBA2BA9-C0E4-43A3-8264-E5467292CA7D");
                MSG_ELENCO_CASSETTE_POSTALI = base.GetMsg("C03B86BF-4167-4266-B3D1-7640EB51206A");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void frmConfiguraNsoPec_Load(object sender, EventArgs e)
        {
            try
            {
                LoadTextCombo();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmConfiguraNsoPec_Load");
            }
        }

        private void LoadTextCombo()
        {
            try
            {
                this.txtImapPort.DataBindings.Clear();
                this.txtImapPort.DataBindings.Add("Text", _Nso_Mail, "PortaImap");

                this.txtIndirizzoImap.DataBindings.Clear();
                this.txtIndirizzoImap.DataBindings.Add("Text", _Nso_Mail, "IndirizzoImap");

                this.txtEmailSdi.DataBindings.Clear();
                this.txtEmailSdi.DataBindings.Add("Text", _Nso_Mail, "IndirizzoPecSdi");
                this.txtEmail.DataBindings.Clear();
                this.txtEmail.DataBindings.Add("Text", _Nso_Mail, "IndirizzoPec");

                this.txtmailbox.DataBindings.Clear();
                this.txtmailbox.DataBindings.Add("Text", _Nso_Mail, "Mailbox");

                this.txtPassword.DataBindings.Clear();
                this.txtPassword.DataBindings.Add("Text", _Nso_Mail, "Password");

                this.txtNome.DataBindings.Clear();
                this.txtNome.DataBindings.Add("Text", _Nso_Mail, "Username");

                this.txtGiorni.DataBindings.Clear();
                this.txtGiorni.DataBindings.Add("Text", _Nso_Mail, "NumGiorniRecMail");

                this.txtNomeFileNotifiche.DataBindings.Clear();
                this.txtNomeFileNotifiche.DataBindings.Add("Text", _Nso_Mail, "NomeFileNotificaXml");

                this.cmb_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("SSL", 0));
                this.cmb_ProtocolloSmtp.Items.Add(new Telerik.WinControls.UI.RadListDataItem("START_TLS", 1));
                cmb_ProtocolloSmtp.DataBindings.Clear();
                cmb_ProtocolloSmtp.DataBindings.Add("SelectedValue", _Nso_Mail, "ProtocolloImap");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadTextCombo");
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Validate();
                string msgErr = "";
                if (!_Nso_Mail.Valida(out msgErr))
                {
                    ClsException.GestException(msgErr, enumErrorType.ERRORE, "btnSalva_Click");
                    return;
                }
                if (_Nso_Mail.IdNsoMail > 0)
                {
                    _Nso_Mail.Update(out msgErr);
                }
                else
                {
                    _Nso_Mail.Insert(out msgErr);
                }

                if (msgErr != string.Empty)
                {
                    ClsException.GestException(msgErr, enumErrorType.ERRORE, "btnSalva_Click");
                }
                else
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnRetriveServerMailboxList_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Validate();
                bool bViewMailBox = true;
                ServerMailBox(bViewMailBox);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnRetriveServerMailboxList_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        private void btnVerificaAccount_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Validate();
                bool bViewMailBox = false;
                if (ServerMailBox(bViewMailBox))
                {
                    ClsException.GestException(enumErrore.E_NSO_Mail_Configurazione_Test_MailBox, enumErrorType.INFORMAZIONE);
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnVerificaAccount_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        private bool ServerMailBox(bool bViewMailBox)
        {
            try
            {
                string Host = null;
                string Username = null;
                string Password = null;
                string tmp = "";
                System.Collections.ArrayList mailboxList = new System.Collections.ArrayList();
                int Porta = 0; int.TryParse(txtImapPort.Text, out Porta);
                int Protocollo = 0; int.TryParse(cmb_ProtocolloSmtp.SelectedValue.ToString(), out Protocollo);
                if (this.txtIndirizzoImap.Text != null && this.txtImapPort.Text != null && this.txtNome.Text != null && this.txtPassword.Text != null && Porta > 0)
                {
                    Host = this.txtIndirizzoImap.Text;
                    Username = this.txtNome.Text;
                    Password = this.txtPassword.Text;
                    string msgErr;
                    mailboxList = Lanveren.BusinessObject.GestoreFramework.clsArchiviaEmailPec.ListMailbox(Porta, Host, Username, Password, Protocollo, out msgErr);


                    if (bViewMailBox && mailboxList.Count > 0)
                    {
                        for (int i = 0; i < mailboxList.Count; ++i)
                        {
                            tmp = tmp + "\r\n - " + mailboxList[i].ToString();
                        }
                        ClsException.GestException(string.Format(MSG_ELENCO_CASSETTE_POSTALI, tmp), enumErrorType.INFORMAZIONE, true, true, "ServerMailBox");
                    }

                    if (msgErr?.Length > 0)
                    {
                        ClsException.GestException(msgErr, enumErrorType.ERRORE, "ServerMailBox");
                        return false;
                    }
                }
                else
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "ServerMailBox");

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfiguraNsoPec));
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.txtNomeFileNotifiche = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.txtEmailSdi = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.btnRetriveServerMailboxList = new Telerik.WinControls.UI.RadButton();
            this.cmb_ProtocolloSmtp = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel31 = new Telerik.WinControls.UI.RadLabel();
            this.txtEmail = new Telerik.WinControls.UI.RadTextBox();
            this.txtGiorni = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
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
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnVerificaConfigurazione = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFileNotifiche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmailSdi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnRetriveServerMailboxList)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb_ProtocolloSmtp)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.txtNomeFileNotifiche);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.Controls.Add(this.txtEmailSdi);
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.btnRetriveServerMailboxList);
            this.radGroupBox1.Controls.Add(this.cmb_ProtocolloSmtp);
            this.radGroupBox1.Controls.Add(this.radLabel31);
            this.radGroupBox1.Controls.Add(this.txtEmail);
            this.radGroupBox1.Controls.Add(this.txtGiorni);
            this.radGroupBox1.Controls.Add(this.radLabel7);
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
            this.radGroupBox1.Size = new System.Drawing.Size(572, 344);
            this.radGroupBox1.TabIndex = 0;
            this.radGroupBox1.Text = "Account di Posta";
            // 
            // txtNomeFileNotifiche
            // 
            this.txtNomeFileNotifiche.Location = new System.Drawing.Point(187, 284);
            this.txtNomeFileNotifiche.Name = "txtNomeFileNotifiche";
            this.txtNomeFileNotifiche.Size = new System.Drawing.Size(338, 23);
            this.txtNomeFileNotifiche.TabIndex = 12;
            this.txtNomeFileNotifiche.Text = "daticert.xml";
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(14, 288);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(126, 19);
            this.radLabel8.TabIndex = 107;
            this.radLabel8.Text = "Nome file notifica xml";
            // 
            // txtEmailSdi
            // 
            this.txtEmailSdi.Location = new System.Drawing.Point(187, 23);
            this.txtEmailSdi.Name = "txtEmailSdi";
            this.txtEmailSdi.Size = new System.Drawing.Size(338, 23);
            this.txtEmailSdi.TabIndex = 1;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(13, 27);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(169, 19);
            this.radLabel4.TabIndex = 105;
            this.radLabel4.Text = "Indirizzo Posta Elettronica SDI";
            // 
            // btnRetriveServerMailboxList
            // 
            this.btnRetriveServerMailboxList.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRetriveServerMailboxList.Location = new System.Drawing.Point(531, 196);
            this.btnRetriveServerMailboxList.Name = "btnRetriveServerMailboxList";
            this.btnRetriveServerMailboxList.Size = new System.Drawing.Size(24, 24);
            this.btnRetriveServerMailboxList.TabIndex = 8;
            this.btnRetriveServerMailboxList.Text = "...";
            this.btnRetriveServerMailboxList.Click += new System.EventHandler(this.btnRetriveServerMailboxList_Click);
            // 
            // cmb_ProtocolloSmtp
            // 
            this.cmb_ProtocolloSmtp.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmb_ProtocolloSmtp.Location = new System.Drawing.Point(187, 226);
            this.cmb_ProtocolloSmtp.Name = "cmb_ProtocolloSmtp";
            this.cmb_ProtocolloSmtp.Size = new System.Drawing.Size(80, 23);
            this.cmb_ProtocolloSmtp.TabIndex = 9;
            // 
            // radLabel31
            // 
            this.radLabel31.Location = new System.Drawing.Point(14, 230);
            this.radLabel31.Name = "radLabel31";
            this.radLabel31.Size = new System.Drawing.Size(164, 19);
            this.radLabel31.TabIndex = 104;
            this.radLabel31.Text = "Protocollo connessione Imap";
            // 
            // txtEmail
            // 
            this.txtEmail.Location = new System.Drawing.Point(187, 52);
            this.txtEmail.Name = "txtEmail";
            this.txtEmail.Size = new System.Drawing.Size(338, 23);
            this.txtEmail.TabIndex = 2;
            // 
            // txtGiorni
            // 
            this.txtGiorni.Location = new System.Drawing.Point(187, 255);
            this.txtGiorni.Name = "txtGiorni";
            this.txtGiorni.Size = new System.Drawing.Size(57, 23);
            this.txtGiorni.TabIndex = 11;
            this.txtGiorni.Text = "0";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(14, 260);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(129, 19);
            this.radLabel7.TabIndex = 12;
            this.radLabel7.Text = "Giorni recupero e-mail";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(14, 143);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(71, 19);
            this.radLabel9.TabIndex = 12;
            this.radLabel9.Text = "Server Imap";
            // 
            // txtImapPort
            // 
            this.txtImapPort.Location = new System.Drawing.Point(187, 168);
            this.txtImapPort.Name = "txtImapPort";
            this.txtImapPort.Size = new System.Drawing.Size(60, 23);
            this.txtImapPort.TabIndex = 6;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(14, 172);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(66, 19);
            this.radLabel6.TabIndex = 10;
            this.radLabel6.Text = "Porta Imap";
            // 
            // txtmailbox
            // 
            this.txtmailbox.Location = new System.Drawing.Point(187, 197);
            this.txtmailbox.Name = "txtmailbox";
            this.txtmailbox.Size = new System.Drawing.Size(338, 23);
            this.txtmailbox.TabIndex = 7;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(14, 201);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(87, 19);
            this.radLabel5.TabIndex = 8;
            this.radLabel5.Text = "Server Mailbox";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new System.Drawing.Point(187, 110);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(338, 23);
            this.txtPassword.TabIndex = 4;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(14, 114);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(58, 19);
            this.radLabel3.TabIndex = 4;
            this.radLabel3.Text = "Password";
            // 
            // txtIndirizzoImap
            // 
            this.txtIndirizzoImap.Location = new System.Drawing.Point(187, 139);
            this.txtIndirizzoImap.Name = "txtIndirizzoImap";
            this.txtIndirizzoImap.Size = new System.Drawing.Size(338, 23);
            this.txtIndirizzoImap.TabIndex = 5;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(14, 56);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(147, 19);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Indirizzo Posta Elettronica";
            // 
            // txtNome
            // 
            this.txtNome.Location = new System.Drawing.Point(187, 81);
            this.txtNome.Name = "txtNome";
            this.txtNome.Size = new System.Drawing.Size(338, 23);
            this.txtNome.TabIndex = 3;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(14, 85);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(61, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Username";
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
            this.btnSalva.UseCompatibleTextRendering = true;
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
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnVerificaConfigurazione});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            this.btnStrumenti.UseCompatibleTextRendering = true;
            // 
            // btnVerificaConfigurazione
            // 
            this.btnVerificaConfigurazione.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVerificaConfigurazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVerificaConfigurazione.Name = "btnVerificaConfigurazione";
            this.btnVerificaConfigurazione.Text = "Verifica account di posta";
            this.btnVerificaConfigurazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVerificaConfigurazione.ToolTipText = "Verifica account di posta";
            this.btnVerificaConfigurazione.UseCompatibleTextRendering = true;
            this.btnVerificaConfigurazione.Click += new System.EventHandler(this.btnVerificaAccount_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radGroupBox1);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 361);
            this.radPanel1.TabIndex = 17;
            // 
            // frmConfiguraNsoPec
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 411);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmConfiguraNsoPec";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "NSO configurazione e-mail";
            this.Load += new System.EventHandler(this.frmConfiguraNsoPec_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNomeFileNotifiche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmailSdi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnRetriveServerMailboxList)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb_ProtocolloSmtp)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGiorni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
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
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadTextBox txtIndirizzoImap;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtNome;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtmailbox;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtImapPort;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadTextBox txtGiorni;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadMenu radMenu1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVerificaConfigurazione;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadTextBox txtEmail;
        private Telerik.WinControls.UI.RadDropDownList cmb_ProtocolloSmtp;
        private Telerik.WinControls.UI.RadLabel radLabel31;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadButton btnRetriveServerMailboxList;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadTextBox txtEmailSdi;
        private Telerik.WinControls.UI.RadTextBox txtNomeFileNotifiche;
        private Telerik.WinControls.UI.RadLabel radLabel8;

    }
}
