using System;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.Resources;

namespace Lanveren.UI
{
    public class FormParametri : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private System.ComponentModel.IContainer components;
        private Telerik.WinControls.UI.RadPageView RadPageView;
        private Telerik.WinControls.UI.RadPageViewPage PageViewLogin;
        private Telerik.WinControls.UI.RadPageViewPage PageViewParametri;
        private Telerik.WinControls.UI.RadTextBox TxtPassword;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox TxtUsername;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadButton BtnVerificaCredenziali;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadSpinEditor TxtIntervalloMinFattureEme;
        private Telerik.WinControls.UI.RadBrowseEditor TxtPathCartellaLavoro;
        private Telerik.WinControls.UI.RadPageViewPage PageViewServizio;
        private Telerik.WinControls.UI.RadButton BtnAvviaServizio;
        private Telerik.WinControls.UI.RadLabel LabelStatoServizio;
        private Telerik.WinControls.UI.RadTextBox TxtDittaBusinessFile;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton BtnVerificaEnviroment;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadSpinEditor TxtNumCampoAnnoProtocollo;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadSpinEditor TxtIDCatFeRicevute;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadSpinEditor TxtNumCampoNumeroProtocollo;
        private Telerik.WinControls.UI.RadLabel radLabel11;
        private Telerik.WinControls.UI.RadSpinEditor TxtNumeroGiorniIndieFattureSdiPecRicevute;
        private Telerik.WinControls.UI.RadLabel radLabel12;
        private Telerik.WinControls.UI.RadSpinEditor TxtNumeroGiorniIndieFattureSdiPecEmesse;
        private Telerik.WinControls.UI.RadLabel radLabel13;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadDropDownList CboProviderInvioFeEmesse;
        private Telerik.WinControls.UI.RadCheckBox ChkFirmaFattElettrEmesse;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        private Telerik.WinControls.UI.RadButton BtnElaboraNotificheFattureEmesse;
        private Telerik.WinControls.UI.RadButton BtnElaboraFattureEmesse;
        private Telerik.WinControls.UI.RadButton BtnElaboraFattureRicevuteScartate;
        private Telerik.WinControls.UI.RadButton BtnElaboraFattureRicevute;

        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem radMenuItem1;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem BtnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadSpinEditor TxtIntervalloMinFattureRic;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadCheckBox ChkArchiviaInBusinessFile;
        private Telerik.WinControls.UI.RadButton BtnScaricaFepaMancanti;
        private Telerik.WinControls.UI.RadSpinEditor TxtIntervalloRitSecInvioFattureEme;
        private Telerik.WinControls.UI.RadLabel radLabel7;

        #region NOTIFICA
        private ContextMenuStrip contextMenu = new ContextMenuStrip();
        private System.Windows.Forms.NotifyIcon notifyIcon = new System.Windows.Forms.NotifyIcon();
        #endregion

        private BusinessObject.FEGateway oFEGateway = new BusinessObject.FEGateway();

        private bool isSvcAttivo;
        private const string NOME_SERVIZIO = "FEGateway Servizio";
        private const string NOTIFY_ICONTEXT = "Business File FE Gateway";
        private const string NOTIFY_BALLOONTIP_TITLE = "Business File FE Gateway";
        private const string FORM_TITLE = "FE GATEWAY {0}";

        private bool _isConnessioneAttiva = true;
        private string MENUITEM_1_TEXT = "Informazioni di base";
        private string MENUITEM_2_TEXT = "Esci";
        private string CBOPROVIDERINVIOFEEMESSE_TEXT = "Seleziona...";

        public FormParametri()
        {           
			_isConnessioneAttiva = base.IsConnessioneAttiva;
            using (BusinessObject.GestoreFramework.ClsSecurity oClsSecurity = new BusinessObject.GestoreFramework.ClsSecurity(null))
            {
                oClsSecurity.ImpostaFrameworkCodLinguaFromRecentFile();
            }

            InitializeComponent();
            InitializeDesignComponent();
        }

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormParametri));
            this.RadPageView = new Telerik.WinControls.UI.RadPageView();
            this.PageViewLogin = new Telerik.WinControls.UI.RadPageViewPage();
            this.TxtUsername = new Telerik.WinControls.UI.RadTextBox();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.BtnScaricaFepaMancanti = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraNotificheFattureEmesse = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureEmesse = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureRicevuteScartate = new Telerik.WinControls.UI.RadButton();
            this.BtnElaboraFattureRicevute = new Telerik.WinControls.UI.RadButton();
            this.BtnVerificaEnviroment = new Telerik.WinControls.UI.RadButton();
            this.TxtDittaBusinessFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.BtnVerificaCredenziali = new Telerik.WinControls.UI.RadButton();
            this.TxtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.PageViewParametri = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.TxtIntervalloRitSecInvioFattureEme = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.ChkFirmaFattElettrEmesse = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel13 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.TxtIntervalloMinFattureEme = new Telerik.WinControls.UI.RadSpinEditor();
            this.CboProviderInvioFeEmesse = new Telerik.WinControls.UI.RadDropDownList();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.ChkArchiviaInBusinessFile = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtIntervalloMinFattureRic = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel12 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumCampoNumeroProtocollo = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.TxtNumCampoAnnoProtocollo = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.TxtIDCatFeRicevute = new Telerik.WinControls.UI.RadSpinEditor();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.TxtPathCartellaLavoro = new Telerik.WinControls.UI.RadBrowseEditor();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.PageViewServizio = new Telerik.WinControls.UI.RadPageViewPage();
            this.LabelStatoServizio = new Telerik.WinControls.UI.RadLabel();
            this.BtnAvviaServizio = new Telerik.WinControls.UI.RadButton();
            this.radMenuItem1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.BtnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).BeginInit();
            this.RadPageView.SuspendLayout();
            this.PageViewLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtUsername)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.BtnScaricaFepaMancanti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraNotificheFattureEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevuteScartate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtDittaBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaCredenziali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            this.PageViewParametri.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloRitSecInvioFattureEme)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ChkFirmaFattElettrEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureEme)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboProviderInvioFeEmesse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkArchiviaInBusinessFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureRic)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoNumeroProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoAnnoProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIDCatFeRicevute)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPathCartellaLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            this.PageViewServizio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LabelStatoServizio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAvviaServizio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // RadPageView
            // 
            this.RadPageView.Controls.Add(this.PageViewLogin);
            this.RadPageView.Controls.Add(this.PageViewParametri);
            this.RadPageView.Controls.Add(this.PageViewServizio);
            this.RadPageView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RadPageView.Location = new System.Drawing.Point(0, 50);
            this.RadPageView.Name = "RadPageView";
            this.RadPageView.SelectedPage = this.PageViewLogin;
            this.RadPageView.Size = new System.Drawing.Size(592, 596);
            this.RadPageView.TabIndex = 0;
            this.RadPageView.ViewMode = Telerik.WinControls.UI.PageViewMode.Backstage;
            // 
            // PageViewLogin
            // 
            this.PageViewLogin.Controls.Add(this.TxtUsername);
            this.PageViewLogin.Controls.Add(this.radGroupBox3);
            this.PageViewLogin.Controls.Add(this.BtnVerificaEnviroment);
            this.PageViewLogin.Controls.Add(this.TxtDittaBusinessFile);
            this.PageViewLogin.Controls.Add(this.radLabel6);
            this.PageViewLogin.Controls.Add(this.BtnVerificaCredenziali);
            this.PageViewLogin.Controls.Add(this.TxtPassword);
            this.PageViewLogin.Controls.Add(this.radLabel2);
            this.PageViewLogin.Controls.Add(this.radLabel1);
            this.PageViewLogin.ItemSize = new System.Drawing.SizeF(136F, 25F);
            this.PageViewLogin.Location = new System.Drawing.Point(206, 5);
            this.PageViewLogin.Name = "PageViewLogin";
            this.PageViewLogin.Size = new System.Drawing.Size(381, 586);
            this.PageViewLogin.Text = "Parametri Business File";
            // 
            // TxtUsername
            // 
            this.TxtUsername.Location = new System.Drawing.Point(115, 3);
            this.TxtUsername.Name = "TxtUsername";
            this.TxtUsername.Size = new System.Drawing.Size(260, 23);
            this.TxtUsername.TabIndex = 2;
            this.TxtUsername.TabStop = false;
            this.TxtUsername.Text = "TxtUsername";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.BtnScaricaFepaMancanti);
            this.radGroupBox3.Controls.Add(this.BtnElaboraNotificheFattureEmesse);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureEmesse);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureRicevuteScartate);
            this.radGroupBox3.Controls.Add(this.BtnElaboraFattureRicevute);
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Procedure manuali";
            this.radGroupBox3.Location = new System.Drawing.Point(6, 162);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Size = new System.Drawing.Size(372, 200);
            this.radGroupBox3.TabIndex = 15;
            this.radGroupBox3.Text = "Procedure manuali";
            // 
            // BtnScaricaFepaMancanti
            // 
            this.BtnScaricaFepaMancanti.Location = new System.Drawing.Point(16, 122);
            this.BtnScaricaFepaMancanti.Name = "BtnScaricaFepaMancanti";
            this.BtnScaricaFepaMancanti.Size = new System.Drawing.Size(344, 24);
            this.BtnScaricaFepaMancanti.TabIndex = 19;
            this.BtnScaricaFepaMancanti.Text = "Elabora Fatture Ricevute Mancanti";
            // 
            // BtnElaboraNotificheFattureEmesse
            // 
            this.BtnElaboraNotificheFattureEmesse.Location = new System.Drawing.Point(16, 62);
            this.BtnElaboraNotificheFattureEmesse.Name = "BtnElaboraNotificheFattureEmesse";
            this.BtnElaboraNotificheFattureEmesse.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraNotificheFattureEmesse.TabIndex = 17;
            this.BtnElaboraNotificheFattureEmesse.Text = "Elabora Stato Fatture Emesse";
            // 
            // BtnElaboraFattureEmesse
            // 
            this.BtnElaboraFattureEmesse.Location = new System.Drawing.Point(16, 32);
            this.BtnElaboraFattureEmesse.Name = "BtnElaboraFattureEmesse";
            this.BtnElaboraFattureEmesse.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureEmesse.TabIndex = 15;
            this.BtnElaboraFattureEmesse.Text = "Elabora Fatture Emesse";
            // 
            // BtnElaboraFattureRicevuteScartate
            // 
            this.BtnElaboraFattureRicevuteScartate.Location = new System.Drawing.Point(16, 152);
            this.BtnElaboraFattureRicevuteScartate.Name = "BtnElaboraFattureRicevuteScartate";
            this.BtnElaboraFattureRicevuteScartate.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureRicevuteScartate.TabIndex = 20;
            this.BtnElaboraFattureRicevuteScartate.Text = "Elabora Fatture Ricevute Scartate da Business File";
            // 
            // BtnElaboraFattureRicevute
            // 
            this.BtnElaboraFattureRicevute.Location = new System.Drawing.Point(16, 92);
            this.BtnElaboraFattureRicevute.Name = "BtnElaboraFattureRicevute";
            this.BtnElaboraFattureRicevute.Size = new System.Drawing.Size(344, 24);
            this.BtnElaboraFattureRicevute.TabIndex = 18;
            this.BtnElaboraFattureRicevute.Text = "Elabora Fatture Ricevute";
            // 
            // BtnVerificaEnviroment
            // 
            this.BtnVerificaEnviroment.Location = new System.Drawing.Point(6, 123);
            this.BtnVerificaEnviroment.Name = "BtnVerificaEnviroment";
            this.BtnVerificaEnviroment.Size = new System.Drawing.Size(369, 24);
            this.BtnVerificaEnviroment.TabIndex = 9;
            this.BtnVerificaEnviroment.Text = "Verifica configurazione Ambiente";
            // 
            // TxtDittaBusinessFile
            // 
            this.TxtDittaBusinessFile.Location = new System.Drawing.Point(115, 61);
            this.TxtDittaBusinessFile.Name = "TxtDittaBusinessFile";
            this.TxtDittaBusinessFile.Size = new System.Drawing.Size(260, 23);
            this.TxtDittaBusinessFile.TabIndex = 6;
            this.TxtDittaBusinessFile.TabStop = false;
            this.TxtDittaBusinessFile.Text = "TxtDittaBusinessFile";
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(3, 65);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(104, 19);
            this.radLabel6.TabIndex = 5;
            this.radLabel6.Text = "Ditta Business File";
            // 
            // BtnVerificaCredenziali
            // 
            this.BtnVerificaCredenziali.Location = new System.Drawing.Point(6, 93);
            this.BtnVerificaCredenziali.Name = "BtnVerificaCredenziali";
            this.BtnVerificaCredenziali.Size = new System.Drawing.Size(369, 24);
            this.BtnVerificaCredenziali.TabIndex = 7;
            this.BtnVerificaCredenziali.Text = "Verifica credenziali di Accesso";
            // 
            // TxtPassword
            // 
            this.TxtPassword.Location = new System.Drawing.Point(115, 32);
            this.TxtPassword.Name = "TxtPassword";
            this.TxtPassword.PasswordChar = '*';
            this.TxtPassword.Size = new System.Drawing.Size(260, 23);
            this.TxtPassword.TabIndex = 4;
            this.TxtPassword.TabStop = false;
            this.TxtPassword.Text = "TxtPassword";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(3, 36);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(58, 19);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Password";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(3, 7);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(61, 19);
            this.radLabel1.TabIndex = 1;
            this.radLabel1.Text = "Username";
            // 
            // PageViewParametri
            // 
            this.PageViewParametri.Controls.Add(this.radGroupBox2);
            this.PageViewParametri.Controls.Add(this.CboProviderInvioFeEmesse);
            this.PageViewParametri.Controls.Add(this.radGroupBox1);
            this.PageViewParametri.Controls.Add(this.radLabel9);
            this.PageViewParametri.Controls.Add(this.TxtPathCartellaLavoro);
            this.PageViewParametri.Controls.Add(this.radLabel3);
            this.PageViewParametri.ItemSize = new System.Drawing.SizeF(136F, 25F);
            this.PageViewParametri.Location = new System.Drawing.Point(206, 5);
            this.PageViewParametri.Name = "PageViewParametri";
            this.PageViewParametri.Size = new System.Drawing.Size(381, 586);
            this.PageViewParametri.Text = "Parametri FE Gateway";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.TxtIntervalloRitSecInvioFattureEme);
            this.radGroupBox2.Controls.Add(this.radLabel7);
            this.radGroupBox2.Controls.Add(this.ChkFirmaFattElettrEmesse);
            this.radGroupBox2.Controls.Add(this.TxtNumeroGiorniIndieFattureSdiPecEmesse);
            this.radGroupBox2.Controls.Add(this.radLabel13);
            this.radGroupBox2.Controls.Add(this.radLabel4);
            this.radGroupBox2.Controls.Add(this.TxtIntervalloMinFattureEme);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Conf. Fatture Elettroniche Emesse";
            this.radGroupBox2.Location = new System.Drawing.Point(3, 109);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(371, 209);
            this.radGroupBox2.TabIndex = 9;
            this.radGroupBox2.Text = "Conf. Fatture Elettroniche Emesse";
            // 
            // TxtIntervalloRitSecInvioFattureEme
            // 
            this.TxtIntervalloRitSecInvioFattureEme.Location = new System.Drawing.Point(21, 144);
            this.TxtIntervalloRitSecInvioFattureEme.Maximum = new decimal(new int[] { 99, 0, 0, 0 });
            this.TxtIntervalloRitSecInvioFattureEme.Name = "TxtIntervalloRitSecInvioFattureEme";
            this.TxtIntervalloRitSecInvioFattureEme.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloRitSecInvioFattureEme.Size = new System.Drawing.Size(100, 23);
            this.TxtIntervalloRitSecInvioFattureEme.TabIndex = 13;
            this.TxtIntervalloRitSecInvioFattureEme.TabStop = false;
            this.TxtIntervalloRitSecInvioFattureEme.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(21, 122);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(300, 19);
            this.radLabel7.TabIndex = 12;
            this.radLabel7.Text = "Intervallo secondi ritardo invio Fatture (0=disabilitato)";
            // 
            // ChkFirmaFattElettrEmesse
            // 
            this.ChkFirmaFattElettrEmesse.Location = new System.Drawing.Point(21, 177);
            this.ChkFirmaFattElettrEmesse.Name = "ChkFirmaFattElettrEmesse";
            this.ChkFirmaFattElettrEmesse.Size = new System.Drawing.Size(250, 18);
            this.ChkFirmaFattElettrEmesse.TabIndex = 14;
            this.ChkFirmaFattElettrEmesse.Text = "Firma tutte le Fatture Elettroniche Emesse";
            // 
            // TxtNumeroGiorniIndieFattureSdiPecEmesse
            // 
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Location = new System.Drawing.Point(21, 98);
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Name = "TxtNumeroGiorniIndieFattureSdiPecEmesse";
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.NullableValue = new decimal?(new decimal(new int[] { 60, 0, 0, 0 }));
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Size = new System.Drawing.Size(100, 23);
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TabIndex = 11;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TabStop = false;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Value = new decimal(new int[] { 60, 0, 0, 0 });
            // 
            // radLabel13
            // 
            this.radLabel13.Location = new System.Drawing.Point(21, 76);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.Size = new System.Drawing.Size(296, 19);
            this.radLabel13.TabIndex = 10;
            this.radLabel13.Text = "Numero (gg.) indietro per controllo Notifiche Sdi/Pec";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(21, 30);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(275, 19);
            this.radLabel4.TabIndex = 5;
            this.radLabel4.Text = "Intervallo minuti controllo Fatture (0=disabilitato)";
            // 
            // TxtIntervalloMinFattureEme
            // 
            this.TxtIntervalloMinFattureEme.Location = new System.Drawing.Point(21, 52);
            this.TxtIntervalloMinFattureEme.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtIntervalloMinFattureEme.Name = "TxtIntervalloMinFattureEme";
            this.TxtIntervalloMinFattureEme.NullableValue = new decimal?(new decimal(new int[] { 30, 0, 0, 0 }));
            this.TxtIntervalloMinFattureEme.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloMinFattureEme.Size = new System.Drawing.Size(100, 23);
            this.TxtIntervalloMinFattureEme.TabIndex = 6;
            this.TxtIntervalloMinFattureEme.TabStop = false;
            this.TxtIntervalloMinFattureEme.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIntervalloMinFattureEme.Value = new decimal(new int[] { 30, 0, 0, 0 });
            // 
            // CboProviderInvioFeEmesse
            // 
            this.CboProviderInvioFeEmesse.Location = new System.Drawing.Point(6, 77);
            this.CboProviderInvioFeEmesse.Name = "CboProviderInvioFeEmesse";
            this.CboProviderInvioFeEmesse.Size = new System.Drawing.Size(106, 23);
            this.CboProviderInvioFeEmesse.TabIndex = 8;
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.ChkArchiviaInBusinessFile);
            this.radGroupBox1.Controls.Add(this.TxtIntervalloMinFattureRic);
            this.radGroupBox1.Controls.Add(this.radLabel5);
            this.radGroupBox1.Controls.Add(this.TxtNumeroGiorniIndieFattureSdiPecRicevute);
            this.radGroupBox1.Controls.Add(this.radLabel12);
            this.radGroupBox1.Controls.Add(this.TxtNumCampoNumeroProtocollo);
            this.radGroupBox1.Controls.Add(this.radLabel11);
            this.radGroupBox1.Controls.Add(this.TxtNumCampoAnnoProtocollo);
            this.radGroupBox1.Controls.Add(this.radLabel10);
            this.radGroupBox1.Controls.Add(this.TxtIDCatFeRicevute);
            this.radGroupBox1.Controls.Add(this.radLabel8);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Conf. Fatture Elettroniche Ricevute";
            this.radGroupBox1.Location = new System.Drawing.Point(3, 324);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(372, 259);
            this.radGroupBox1.TabIndex = 13;
            this.radGroupBox1.Text = "Conf. Fatture Elettroniche Ricevute";
            // 
            // ChkArchiviaInBusinessFile
            // 
            this.ChkArchiviaInBusinessFile.Location = new System.Drawing.Point(21, 223);
            this.ChkArchiviaInBusinessFile.Name = "ChkArchiviaInBusinessFile";
            this.ChkArchiviaInBusinessFile.Size = new System.Drawing.Size(311, 18);
            this.ChkArchiviaInBusinessFile.TabIndex = 24;
            this.ChkArchiviaInBusinessFile.Text = "Archivia Fatture Elettroniche Ricevute in Business File";
            // 
            // TxtIntervalloMinFattureRic
            // 
            this.TxtIntervalloMinFattureRic.Location = new System.Drawing.Point(21, 52);
            this.TxtIntervalloMinFattureRic.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtIntervalloMinFattureRic.Name = "TxtIntervalloMinFattureRic";
            this.TxtIntervalloMinFattureRic.NullableValue = new decimal?(new decimal(new int[] { 30, 0, 0, 0 }));
            this.TxtIntervalloMinFattureRic.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIntervalloMinFattureRic.Size = new System.Drawing.Size(100, 23);
            this.TxtIntervalloMinFattureRic.TabIndex = 15;
            this.TxtIntervalloMinFattureRic.TabStop = false;
            this.TxtIntervalloMinFattureRic.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIntervalloMinFattureRic.Value = new decimal(new int[] { 30, 0, 0, 0 });
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(21, 30);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(275, 19);
            this.radLabel5.TabIndex = 14;
            this.radLabel5.Text = "Intervallo minuti controllo Fatture (0=disabilitato)";
            // 
            // TxtNumeroGiorniIndieFattureSdiPecRicevute
            // 
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Location = new System.Drawing.Point(21, 98);
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Name = "TxtNumeroGiorniIndieFattureSdiPecRicevute";
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.NullableValue = new decimal?(new decimal(new int[] { 60, 0, 0, 0 }));
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Size = new System.Drawing.Size(100, 23);
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TabIndex = 17;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TabStop = false;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Value = new decimal(new int[] { 60, 0, 0, 0 });
            // 
            // radLabel12
            // 
            this.radLabel12.Location = new System.Drawing.Point(21, 76);
            this.radLabel12.Name = "radLabel12";
            this.radLabel12.Size = new System.Drawing.Size(285, 19);
            this.radLabel12.TabIndex = 16;
            this.radLabel12.Text = "Numero (gg.) indietro per controllo Fatture Sdi/Pec";
            // 
            // TxtNumCampoNumeroProtocollo
            // 
            this.TxtNumCampoNumeroProtocollo.Location = new System.Drawing.Point(187, 190);
            this.TxtNumCampoNumeroProtocollo.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtNumCampoNumeroProtocollo.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.TxtNumCampoNumeroProtocollo.Name = "TxtNumCampoNumeroProtocollo";
            this.TxtNumCampoNumeroProtocollo.NullableValue = new decimal?(new decimal(new int[] { 54, 0, 0, 0 }));
            this.TxtNumCampoNumeroProtocollo.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumCampoNumeroProtocollo.Size = new System.Drawing.Size(100, 23);
            this.TxtNumCampoNumeroProtocollo.TabIndex = 23;
            this.TxtNumCampoNumeroProtocollo.TabStop = false;
            this.TxtNumCampoNumeroProtocollo.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumCampoNumeroProtocollo.Value = new decimal(new int[] { 54, 0, 0, 0 });
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(187, 168);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(186, 19);
            this.radLabel11.TabIndex = 22;
            this.radLabel11.Text = "'NumCampo' Numero Protocollo";
            // 
            // TxtNumCampoAnnoProtocollo
            // 
            this.TxtNumCampoAnnoProtocollo.Location = new System.Drawing.Point(21, 190);
            this.TxtNumCampoAnnoProtocollo.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtNumCampoAnnoProtocollo.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.TxtNumCampoAnnoProtocollo.Name = "TxtNumCampoAnnoProtocollo";
            this.TxtNumCampoAnnoProtocollo.NullableValue = new decimal?(new decimal(new int[] { 53, 0, 0, 0 }));
            this.TxtNumCampoAnnoProtocollo.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtNumCampoAnnoProtocollo.Size = new System.Drawing.Size(100, 23);
            this.TxtNumCampoAnnoProtocollo.TabIndex = 21;
            this.TxtNumCampoAnnoProtocollo.TabStop = false;
            this.TxtNumCampoAnnoProtocollo.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtNumCampoAnnoProtocollo.Value = new decimal(new int[] { 53, 0, 0, 0 });
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(21, 168);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(170, 19);
            this.radLabel10.TabIndex = 20;
            this.radLabel10.Text = "'NumCampo' Anno Protocollo";
            // 
            // TxtIDCatFeRicevute
            // 
            this.TxtIDCatFeRicevute.Location = new System.Drawing.Point(21, 144);
            this.TxtIDCatFeRicevute.Maximum = new decimal(new int[] { 999, 0, 0, 0 });
            this.TxtIDCatFeRicevute.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.TxtIDCatFeRicevute.Name = "TxtIDCatFeRicevute";
            this.TxtIDCatFeRicevute.NullableValue = new decimal?(new decimal(new int[] { 61, 0, 0, 0 }));
            this.TxtIDCatFeRicevute.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.TxtIDCatFeRicevute.Size = new System.Drawing.Size(100, 23);
            this.TxtIDCatFeRicevute.TabIndex = 19;
            this.TxtIDCatFeRicevute.TabStop = false;
            this.TxtIDCatFeRicevute.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center;
            this.TxtIDCatFeRicevute.Value = new decimal(new int[] { 61, 0, 0, 0 });
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(21, 122);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(100, 19);
            this.radLabel8.TabIndex = 18;
            this.radLabel8.Text = "Codice Categoria";
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(3, 55);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(162, 19);
            this.radLabel9.TabIndex = 7;
            this.radLabel9.Text = "Provider Fatture Elettroniche";
            // 
            // TxtPathCartellaLavoro
            // 
            this.TxtPathCartellaLavoro.AutoSize = false;
            this.TxtPathCartellaLavoro.Location = new System.Drawing.Point(3, 29);
            this.TxtPathCartellaLavoro.Name = "TxtPathCartellaLavoro";
            this.TxtPathCartellaLavoro.Size = new System.Drawing.Size(372, 23);
            this.TxtPathCartellaLavoro.TabIndex = 4;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(3, 7);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(111, 19);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Path cartella lavoro";
            // 
            // PageViewServizio
            // 
            this.PageViewServizio.Controls.Add(this.LabelStatoServizio);
            this.PageViewServizio.Controls.Add(this.BtnAvviaServizio);
            this.PageViewServizio.ItemSize = new System.Drawing.SizeF(136F, 25F);
            this.PageViewServizio.Location = new System.Drawing.Point(206, 5);
            this.PageViewServizio.Name = "PageViewServizio";
            this.PageViewServizio.Size = new System.Drawing.Size(381, 586);
            this.PageViewServizio.Text = "Servizio";
            // 
            // LabelStatoServizio
            // 
            this.LabelStatoServizio.Location = new System.Drawing.Point(3, 7);
            this.LabelStatoServizio.Name = "LabelStatoServizio";
            this.LabelStatoServizio.Size = new System.Drawing.Size(174, 19);
            this.LabelStatoServizio.TabIndex = 4;
            this.LabelStatoServizio.Text = "Stato del servizio : Non avviato";
            // 
            // BtnAvviaServizio
            // 
            this.BtnAvviaServizio.Location = new System.Drawing.Point(3, 32);
            this.BtnAvviaServizio.Name = "BtnAvviaServizio";
            this.BtnAvviaServizio.Size = new System.Drawing.Size(200, 24);
            this.BtnAvviaServizio.TabIndex = 0;
            this.BtnAvviaServizio.Text = "Avvia il servizio";
            // 
            // radMenuItem1
            // 
            this.radMenuItem1.BorderHighlightColor = System.Drawing.Color.White;
            this.radMenuItem1.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuItem1.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem1.Image")));
            this.radMenuItem1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Tag = "Salva";
            this.radMenuItem1.Text = "Salva";
            this.radMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.radMenuItem1.ToolTipText = "Salva i parametri";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(592, 50);
            this.radMenu.TabIndex = 55;
            // 
            // BtnSalva
            // 
            this.BtnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnSalva.Image = ((System.Drawing.Image)(resources.GetObject("BtnSalva.Image")));
            this.BtnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnSalva.Name = "BtnSalva";
            this.BtnSalva.Tag = "Salva";
            this.BtnSalva.Text = "Salva";
            this.BtnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.BtnSalva.ToolTipText = "Salva";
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
            // 
            // FormParametri
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 646);
            this.Controls.Add(this.RadPageView);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MinimumSize = new System.Drawing.Size(600, 670);
            this.Name = "FormParametri";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "FE Gateway";
            ((System.ComponentModel.ISupportInitialize)(this.RadPageView)).EndInit();
            this.RadPageView.ResumeLayout(false);
            this.PageViewLogin.ResumeLayout(false);
            this.PageViewLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtUsername)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.BtnScaricaFepaMancanti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraNotificheFattureEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevuteScartate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnElaboraFattureRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaEnviroment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtDittaBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnVerificaCredenziali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            this.PageViewParametri.ResumeLayout(false);
            this.PageViewParametri.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloRitSecInvioFattureEme)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ChkFirmaFattElettrEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureEme)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.CboProviderInvioFeEmesse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ChkArchiviaInBusinessFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIntervalloMinFattureRic)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumeroGiorniIndieFattureSdiPecRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoNumeroProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtNumCampoAnnoProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtIDCatFeRicevute)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtPathCartellaLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            this.PageViewServizio.ResumeLayout(false);
            this.PageViewServizio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LabelStatoServizio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAvviaServizio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private void FormParametri_Load(Object sender, EventArgs e)
        {
            if (!_isConnessioneAttiva)
            {
                GestException("Attenzione! Non è stato possibile verificare la connessione al server SQL",
                               Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }

            if (GetDaemonInstance()) return;
            GetVersione();
            GetInfoServizio();
            DisabilitaPulsantiSchedulabili();
        }

        private void FormParametri_FormClosing(Object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason.ToString().ToUpper() == "USERCLOSING")
            {
                this.WindowState = FormWindowState.Minimized;
                oFEGateway.GetWindowStateNormal = false;
                this.Hide();
                this.ShowInTaskbar = false;
                notifyIcon.Visible = true;

                e.Cancel = true;
            }
        }

        private void FormParametri_Resize(Object sender, EventArgs e)
        {
            if (this.WindowState == FormWindowState.Minimized)
            {
                this.Hide();
            }
        }

        private void FormParametri_Shown(Object sender, EventArgs e)
        {
            this.WindowState = FormWindowState.Minimized;
            oFEGateway.GetWindowStateNormal = false;
            this.Hide();
        }

        private void InitializeDesignComponent()
        {
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ShowInTaskbar = false;
            this.HelpButton = false;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(600, 670);

            this.Resize += new System.EventHandler(this.FormParametri_Resize);
            this.Load += new System.EventHandler(this.FormParametri_Load);
            this.FormClosing += new FormClosingEventHandler(this.FormParametri_FormClosing);
            this.btnChiudi.Click += new System.EventHandler(this.BtnEsci_Click);
            this.BtnSalva.Click += new System.EventHandler(this.BtnSalva_Click);
            this.notifyIcon.DoubleClick += new EventHandler(this.NotifyIcon_DoubleClick);
            this.BtnAvviaServizio.Click += new EventHandler(this.BtnAvviaServizio_Click);
            this.BtnVerificaCredenziali.Click += new EventHandler(this.BtnVerificaCredenziali_Click);
            this.BtnVerificaEnviroment.Click += new System.EventHandler(this.BtnVerificaEnviroment_Click);
            this.BtnElaboraFattureEmesse.Click += new System.EventHandler(this.BtnElaboraFattureEmesse_Click);
            this.BtnElaboraFattureRicevute.Click += new System.EventHandler(this.BtnElaboraFattureRicevute_Click);
            this.BtnElaboraFattureRicevuteScartate.Click += new System.EventHandler(this.BtnElaboraFattureRicevuteScartate_Click);
            this.BtnElaboraNotificheFattureEmesse.Click += new System.EventHandler(this.BtnElaboraNotificheFattureEmesse_Click);
            this.BtnScaricaFepaMancanti.Click += new System.EventHandler(this.BtnScaricaFepaMancanti_Click);

            notifyIcon.Icon = Lanveren.Resources.GlobalResources.favicon;
            notifyIcon.Text = NOTIFY_ICONTEXT;
            notifyIcon.Visible = true;

            NotificaMessaggio(NOTIFY_BALLOONTIP_TITLE, Lanveren.BusinessObject.Utilities.Utility.clsErrori.
                GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.Frm_17_24_Title), ToolTipIcon.Info);

            if (this._isConnessioneAttiva)
            {
                MENUITEM_1_TEXT = this.GetMsg("7DC3A80A-9EE6-41FE-9069-DD17BCFF9303");
                MENUITEM_2_TEXT = this.GetMsg("E0E8F8F9-7641-4932-BDD2-89A48659AA76");
                CBOPROVIDERINVIOFEEMESSE_TEXT = this.GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
            }

            System.Windows.Forms.ToolStripMenuItem variazioneParametriItem = new ToolStripMenuItem(MENUITEM_1_TEXT, null, new EventHandler(this.Parametri_Click));
            ToolStripSeparator separatorItem = new ToolStripSeparator();
            System.Windows.Forms.ToolStripMenuItem exitMenuItem = new ToolStripMenuItem(MENUITEM_2_TEXT, null, new EventHandler(this.Exit_Click));

            contextMenu.Items.Add(variazioneParametriItem);
            contextMenu.Items.Add(separatorItem);
            contextMenu.Items.Add(exitMenuItem);

            notifyIcon.ContextMenuStrip = contextMenu;

            TxtUsername.Text = oFEGateway.Setting_Username;
            TxtPassword.Clear();
            TxtDittaBusinessFile.Text = oFEGateway.Setting_Ditta;

            TxtPathCartellaLavoro.DialogType = BrowseEditorDialogType.FolderBrowserDialog;
            TxtPathCartellaLavoro.Value = oFEGateway.Setting_PathCartellaLavoro.Length == 0 ?
                                          System.Windows.Forms.Application.StartupPath : oFEGateway.Setting_PathCartellaLavoro;

            TxtIntervalloMinFattureEme.Value = oFEGateway.Setting_IntervalloMinFatture > 0 ? oFEGateway.Setting_IntervalloMinFatture : 0;
            TxtIntervalloMinFattureRic.Value = oFEGateway.Setting_IntervalloMinFattureRic > 0 ? oFEGateway.Setting_IntervalloMinFattureRic : 0;
            TxtNumeroGiorniIndieFattureSdiPecEmesse.Value = oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse > 0 ?
                                                            oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse : 10;
            TxtIntervalloRitSecInvioFattureEme.Value =  oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa > 0 ?
                                                        oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa : 0;

            TxtIDCatFeRicevute.Value = oFEGateway.Setting_IdCategFeRicevute > 0 ? oFEGateway.Setting_IdCategFeRicevute : 60;
            TxtNumCampoAnnoProtocollo.Value = oFEGateway.Setting_NumCampoAnnoProtocollo > 0 ? oFEGateway.Setting_NumCampoAnnoProtocollo : 1;
            TxtNumCampoNumeroProtocollo.Value = oFEGateway.Setting_NumCampoNumeroProtocollo > 0 ? oFEGateway.Setting_NumCampoNumeroProtocollo : 1;
            TxtNumeroGiorniIndieFattureSdiPecRicevute.Value = oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute > 0 ?
                                                              oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute : 10;

            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem() { Text = CBOPROVIDERINVIOFEEMESSE_TEXT, Value = 0 });
            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem()
            {
                Text = "Pec/Sdi",
                Value = Convert.ToInt32(BusinessObject.FEGateway.EnumTipoDriverFornitore.PEC)
            });
            CboProviderInvioFeEmesse.Items.Add(new RadListDataItem()
            {
                Text = "DocEasy",
                Value = Convert.ToInt32(BusinessObject.FEGateway.EnumTipoDriverFornitore.DOC)
            });
            CboProviderInvioFeEmesse.SelectedValue = oFEGateway.Setting_IdProviderInvioFattureEmesse > 0 ?
                                                    oFEGateway.Setting_IdProviderInvioFattureEmesse :
                                                    Convert.ToInt32(BusinessObject.FEGateway.EnumTipoDriverFornitore.PEC);
            ChkFirmaFattElettrEmesse.Checked = oFEGateway.Setting_FirmaFattElettrEmessa;

            ChkArchiviaInBusinessFile.Checked = oFEGateway.Setting_ArchiviaFepaBf;
            this.ChkArchiviaInBusinessFile.ToggleStateChanging += new Telerik.WinControls.UI.StateChangingEventHandler(this.SelezionaCheckBox_ToggleStateChanging);

            this.RadPageView.SelectedPage = PageViewLogin;

            if (this._isConnessioneAttiva)
            {
                this.PageViewLogin.Text = this.GetMsg("508EB74C-3DE8-4494-966C-0FD839F268B8");
                this.PageViewParametri.Text = this.GetMsg("24BCBD24-90A2-4F25-97C9-90144AB2C2DD");
                this.PageViewServizio.Text = this.GetMsg("78CA6079-7E21-4553-92CA-F99444832D5A");
                this.radLabel1.Text = this.GetMsg("0361DBEE-3C89-4559-A95F-660EB4E5DEE3");
                this.radLabel2.Text = this.GetMsg("3E68B798-A15A-4B00-B166-5DF4CFD398EF");
                this.radLabel6.Text = this.GetMsg("DB056CE9-B376-480B-8671-37AC94B8D3CF");
                this.BtnVerificaCredenziali.Text = this.GetMsg("D658561C-DE72-4CB8-947F-60D66DEB7523");
                this.BtnVerificaEnviroment.Text = this.GetMsg("D69E18CC-AA87-4004-A329-72EE2126ED9E");
                this.radGroupBox3.Text = this.GetMsg("F5837018-9EAA-4B7D-AC09-2E63A0329152");
                this.BtnElaboraFattureEmesse.Text = this.GetMsg("EEB388E0-2A71-4D01-B1ED-1539AD6FE771");
                this.BtnElaboraNotificheFattureEmesse.Text = this.GetMsg("6E6DE46C-63E1-4EA4-BF06-FAC3F953F8AB");
                this.BtnElaboraFattureRicevute.Text = this.GetMsg("C9CC9399-0814-4120-B358-302936951BE4");
                this.BtnScaricaFepaMancanti.Text = this.GetMsg("4591B9FA-98EC-4CBD-9826-005234D253E8");
                this.BtnElaboraFattureRicevuteScartate.Text = this.GetMsg("DA035BD9-0D45-4AD6-B02B-9365C733CCF5");
                this.radLabel3.Text = this.GetMsg("A1AA1778-5A0E-451A-9212-4B693D657DE9");
                this.radLabel9.Text = this.GetMsg("38EBA582-BBE3-430C-91EC-A5FC95412A17");
                this.radGroupBox2.Text = this.GetMsg("00243AD8-336D-4D61-B3D0-576F603C1025");
                this.radLabel4.Text = this.GetMsg("6255F4EE-CBDE-4098-A01F-0AFD6940DE52");
                this.radLabel13.Text = this.GetMsg("4BDC308D-2615-40F8-B8F4-2A8604694DD3");
                this.radLabel7.Text = this.GetMsg("41D80418-DBDF-44C5-AEF9-AFACD528F94F");
                this.ChkFirmaFattElettrEmesse.Text = this.GetMsg("21C752E0-07FB-4161-9C55-E848DBC439D8");
                this.radGroupBox1.Text = this.GetMsg("40B92695-D88C-4CC8-AA01-ACB8833C36CF");
                this.radLabel5.Text = this.GetMsg("63D75841-F56B-4379-B6C8-A242ADB4B834");
                this.radLabel12.Text = this.GetMsg("B48DA5E3-037E-4368-B404-79C674A6DCCA");
                this.radLabel8.Text = this.GetMsg("F9DEE86D-AFA4-48CC-9140-9DBFF04C60F7");
                this.radLabel10.Text = this.GetMsg("179EA983-CA8C-4368-8348-776B15901E88");
                this.radLabel11.Text = this.GetMsg("5912B509-F3FD-47AB-AAEE-4BE4D53E7031");
                this.ChkArchiviaInBusinessFile.Text = this.GetMsg("E34F27C1-03D7-4192-A2CC-89946C5B1E99");
                this.LabelStatoServizio.Text = this.GetMsg("7918C9D1-34B0-4E1B-9FC7-B0FA33676DD3");
                this.BtnAvviaServizio.Text = this.GetMsg("31E5DCBD-49EE-4F7E-8442-5EA4A57F1949");
            }
        }

        #region EVENTI

        private void SelezionaCheckBox_ToggleStateChanging(object sender, Telerik.WinControls.UI.StateChangingEventArgs args)
        {
            if ((sender as Telerik.WinControls.UI.RadCheckBox).Name == "ChkArchiviaInBusinessFile")
            {
                if (ChkArchiviaInBusinessFile.Checked)
	            {
		            if (Show(BusinessObject.Utilities.Utility.clsErrori.
                        GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.Frm_17_40_Title_45), 
                        Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == 
                        Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
		            {
                        args.Cancel = true;
		            }
	            }
            }
        }

        private void BtnVerificaEnviroment_Click(object sender, System.EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (oFEGateway.SDK_Handshake(out sErrore))
                {
                    GestException("Verifica configurazione Ambiente riuscita",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                    return;
                }

                GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnAvviaServizio_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (System.ServiceProcess.ServiceController sc = new System.ServiceProcess.ServiceController(NOME_SERVIZIO))
                {
                    if (sc.Status == System.ServiceProcess.ServiceControllerStatus.Stopped &&
                        (sender as Telerik.WinControls.UI.RadButton).Tag.ToString() == "START")
                    {
                        sc.Start();
                        while (sc.Status == System.ServiceProcess.ServiceControllerStatus.Stopped ||
                               sc.Status == System.ServiceProcess.ServiceControllerStatus.StartPending)
                        {
                            System.Threading.Thread.Sleep(1000);
                            sc.Refresh();
                        }

                        sc.ExecuteCommand(128);
                        sc.ExecuteCommand(129);
                    }
                    if (sc.Status == System.ServiceProcess.ServiceControllerStatus.Running &&
                        (sender as Telerik.WinControls.UI.RadButton).Tag.ToString() == "STOP")
                    {
                        sc.Stop();
                        while (sc.Status == System.ServiceProcess.ServiceControllerStatus.Running)
                        {
                            System.Threading.Thread.Sleep(1000);
                            sc.Refresh();
                        }
                    }

                    GetInfoServizio();
                    DisabilitaPulsantiSchedulabili();
                }
                return;
            }
            catch (InvalidOperationException)
            {
                GestException("Il servizio non è installato o non è possibile identificarlo con il nome FEGateway Servizio",
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnVerificaCredenziali_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (TxtUsername.Text.Length > 0 &&
                    TxtPassword.Text.Length > 0 &&
                    TxtDittaBusinessFile.Text.Length > 0)
                {
                    string sErrore;

                    if (oFEGateway.SDK_Login(TxtUsername.Text, ComputeHashSHA2(TxtPassword.Text),
                                             TxtDittaBusinessFile.Text, out sErrore))
                    {
                        GestException("Test credenziali riuscito",
                            Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                    }
                    else
                    {
                        GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                    }
                }
                else
                {
                    GestException("Tutti i campi sono obbligatori", 
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Warning);
                }
                return;
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void BtnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (Salva())
                {
                    GestException(isSvcAttivo ? 
                        "I dati sono stati salvati. Affinchè la procedura configuri i nuovi parametri, occorre Arrestare e Riavviare il servizio" : 
                        "I dati sono stati salvati",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                return;
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Parametri_Click(object sender, EventArgs e)
        {
            GetInfoServizio();
            DisabilitaPulsantiSchedulabili();

            this.Show();
            this.WindowState = FormWindowState.Normal;
            oFEGateway.GetWindowStateNormal = true;
            this.Activate();
        }

        private void Exit_Click(object sender, EventArgs e)
        {
            if (Show("Proseguo con l'operazione di uscita?", 
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == 
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes)
            {
                contextMenu.Dispose();
                notifyIcon.Dispose();
                oFEGateway.Dispose();
                Application.Exit();
            }
        }

        private void NotifyIcon_DoubleClick(object sender, EventArgs e)
        {
            Parametri_Click(sender, e);
        }

        #endregion

        #region FUNZIONI

        private static Lanveren.BusinessObject.Utilities.Utility.DialogResultBF Show(string messaggio, 
                        Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF tipo)
        {
            Lanveren.BusinessObject.Utilities.Utility.frm_Messaggio_Custom oFrmMsg = new Lanveren.BusinessObject.Utilities.Utility.frm_Messaggio_Custom(
                messaggio, tipo);

            oFrmMsg.ShowDialog();

            return oFrmMsg.ret;
        }

        private void GetVersione()
        {
            this.Text = string.Format(FORM_TITLE, oFEGateway.LeggiParametriVersione());
        }

        private bool GetDaemonInstance()
        {
            String sFileName = System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetEntryAssembly().Location);
            System.Diagnostics.Process[] pPop = System.Diagnostics.Process.GetProcessesByName(sFileName);

            if (pPop.Count() > 1)
            {
                Application.Exit();
                return true;
            }
            return false;
        }

        private void GetInfoServizio()
        {
            try
            {
                using (System.ServiceProcess.ServiceController sc = new System.ServiceProcess.ServiceController(NOME_SERVIZIO))
                {
                    if (sc.Status == System.ServiceProcess.ServiceControllerStatus.Stopped)
                    {
                        isSvcAttivo = false;
                        LabelStatoServizio.Text = "Stato del servizio : Non avviato";
                        BtnAvviaServizio.Text = "A&vvia il servizio";
                        BtnAvviaServizio.Tag = "START";
                    }
                    else if (sc.Status == System.ServiceProcess.ServiceControllerStatus.Running)
                    {
                        isSvcAttivo = true;
                        LabelStatoServizio.Text = "Stato del servizio : In esecuzione";
                        BtnAvviaServizio.Text = "A&rresta il servizio";
                        BtnAvviaServizio.Tag = "STOP";
                    }
                }
            }
            catch (Exception ex) when (ex is InvalidOperationException || ex is NotImplementedException) // Mono's controller on Unix: no services to ask
            {
                isSvcAttivo = false;
                GestException("Il servizio non è installato o non è possibile identificarlo con il nome FEGateway Servizio",
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
            }
        }

        private void DisabilitaPulsantiSchedulabili()
        {
            BtnElaboraFattureEmesse.BeginInvoke(new Action(() => {
                this.BtnElaboraFattureEmesse.Enabled = !isSvcAttivo;
            }));
            BtnElaboraNotificheFattureEmesse.BeginInvoke(new Action(() =>
            {
                this.BtnElaboraNotificheFattureEmesse.Enabled = !isSvcAttivo;
            }));
            BtnElaboraFattureRicevute.BeginInvoke(new Action(() =>
            {
                this.BtnElaboraFattureRicevute.Enabled = !isSvcAttivo;
            }));
            BtnElaboraFattureRicevuteScartate.BeginInvoke(new Action(() =>
            {
                this.BtnElaboraFattureRicevuteScartate.Enabled = !isSvcAttivo;
            }));
            BtnScaricaFepaMancanti.BeginInvoke(new Action(() =>
            {
                this.BtnScaricaFepaMancanti.Enabled = !isSvcAttivo;
            }));
        }

        private void GestException(string messaggio,
                                   Lanveren.BusinessObject.Utilities.Utility.enumErrorType enumTipoErrore)
        {
            Lanveren.BusinessObject.Utilities.Utility.ClsException.TipoMessaggio =
                Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.Standard;
            Lanveren.BusinessObject.Utilities.Utility.ClsException.VisualizzaMessaggio = true;
            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(messaggio, enumTipoErrore, "GestException");
        }

        private string ComputeHashSHA2(string input)
        {
            byte[] data = new System.Text.UnicodeEncoding().GetBytes(input);

            using (System.Security.Cryptography.SHA512Managed unHashedAlgorithm = new System.Security.Cryptography.SHA512Managed())
            {
                System.Text.StringBuilder sb = new System.Text.StringBuilder();

                foreach (byte b in unHashedAlgorithm.ComputeHash(data))
                    sb.Append(string.Format("{0:x2}", b));

                return sb.ToString();
            }
        }

        private bool Salva()
        {
            try
            {
                RadPageView.Focus();

                if (TxtUsername.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("username", TxtUsername.Text);
                }

                if (TxtPassword.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("password", ComputeHashSHA2(TxtPassword.Text));
                }

                if (TxtDittaBusinessFile.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("ditta", TxtDittaBusinessFile.Text);
                }

                if (TxtPathCartellaLavoro.Value.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("path_cartella_lavoro", TxtPathCartellaLavoro.Value);
                }

                if (TxtIntervalloMinFattureEme.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("intervallo_min_fatture", TxtIntervalloMinFattureEme.Value.ToString());
                }

                if (TxtIntervalloMinFattureRic.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("intervallo_min_fatture_ricevute", TxtIntervalloMinFattureRic.Value.ToString());
                }

                if (TxtNumeroGiorniIndieFattureSdiPecEmesse.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("numero_gg_indietro_fatture_sdi_pec_emesse", TxtNumeroGiorniIndieFattureSdiPecEmesse.Value.ToString());
                }

                if (TxtIntervalloRitSecInvioFattureEme.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("intervallo_ritardo_sec_invio_fatture", TxtIntervalloRitSecInvioFattureEme.Value.ToString());
                }

                if (CboProviderInvioFeEmesse.SelectedIndex == 0)
                {
                    Show("Attenzione! Selezionare un Provider per l'invio e la ricezione delle Fatture Elettroniche", 
                        Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                    return false;
                }

                oFEGateway.SDK_SetSetting("id_provider_invio_fatture_emesse", CboProviderInvioFeEmesse.SelectedValue.ToString());
                oFEGateway.SDK_SetSetting("firma_fatt_elettr_emesse", ChkFirmaFattElettrEmesse.Checked.ToString());
                oFEGateway.SDK_SetSetting("archivia_fepa_bf", ChkArchiviaInBusinessFile.Checked.ToString());

                if (TxtIDCatFeRicevute.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("id_categ_fe_ricevute", TxtIDCatFeRicevute.Value.ToString());
                }

                if (TxtNumCampoAnnoProtocollo.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("numcampo_anno_protocollo", TxtNumCampoAnnoProtocollo.Value.ToString());
                }

                if (TxtNumCampoNumeroProtocollo.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("numcampo_numero_protocollo", TxtNumCampoNumeroProtocollo.Value.ToString());
                }

                if (TxtNumeroGiorniIndieFattureSdiPecRicevute.Text.Length > 0)
                {
                    oFEGateway.SDK_SetSetting("numero_gg_indietro_fatture_sdi_pec_ricevute", TxtNumeroGiorniIndieFattureSdiPecRicevute.Value.ToString());
                }

                return true;
            }
            catch (Exception ex)
            {
                GestException((ex.InnerException ?? ex).ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
            }
            return false;
        }

        private bool TestPreSalva()
        {
            if (this.TxtUsername.Text != oFEGateway.Setting_Username)
            {
                return true;
            }
            if (this.TxtDittaBusinessFile.Text != oFEGateway.Setting_Ditta)
            {
                return true;
            }
            if (this.TxtPathCartellaLavoro.Value != oFEGateway.Setting_PathCartellaLavoro)
            {
                return true;
            }
            if (this.TxtIntervalloMinFattureEme.Value != oFEGateway.Setting_IntervalloMinFatture)
            {
                return true;
            }
            if (this.TxtIntervalloMinFattureRic.Value != oFEGateway.Setting_IntervalloMinFattureRic)
            {
                return true;
            }
            if (this.TxtNumeroGiorniIndieFattureSdiPecEmesse.Value != oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecEmesse)
            {
                return true;
            }
            if (this.TxtIntervalloRitSecInvioFattureEme.Value != oFEGateway.Setting_IntervalloRitSecInvioFattureEmessa)
            {
                return true;
            }
            if (this.TxtIDCatFeRicevute.Value != oFEGateway.Setting_IdCategFeRicevute)
            {
                return true;
            }
            if (this.TxtNumCampoAnnoProtocollo.Value != oFEGateway.Setting_NumCampoAnnoProtocollo)
            {
                return true;
            }
            if (this.TxtNumCampoNumeroProtocollo.Value != oFEGateway.Setting_NumCampoNumeroProtocollo)
            {
                return true;
            }
            if (this.TxtNumeroGiorniIndieFattureSdiPecRicevute.Value != oFEGateway.Setting_NumeroGiorniIndieFattureSdiPecRicevute)
            {
                return true;
            }
            if (Convert.ToInt32(this.CboProviderInvioFeEmesse.SelectedValue) != oFEGateway.Setting_IdProviderInvioFattureEmesse)
            {
                return true;
            }
            if (this.ChkFirmaFattElettrEmesse.Checked != oFEGateway.Setting_FirmaFattElettrEmessa)
            {
                return true;
            }
            if (this.ChkArchiviaInBusinessFile.Checked != oFEGateway.Setting_ArchiviaFepaBf)
            {
                return true;
            }
            return false;
        }

        #endregion

        #region "NOTIFICA"

        private void NotificaMessaggio(string titolo, string testo, ToolTipIcon icona)
        {
            notifyIcon.BalloonTipIcon = icona;
            notifyIcon.BalloonTipTitle = titolo;
            notifyIcon.BalloonTipText = testo;

            notifyIcon.ShowBalloonTip(10000);
        }

        #endregion

        private void BtnElaboraFattureEmesse_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare", 
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                return;
            }

            if (Show("Proseguo con l'operazione selezionata?", 
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) ==
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (!oFEGateway.SDK_CreaRootCartelle(out sErrore))
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }
                if (oFEGateway.SDK_ElaboraFattureEmesse(out sErrore) && string.IsNullOrEmpty(sErrore))
                {
                    GestException("Elaborazione Fatture Emesse completata",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                else
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void BtnElaboraFattureRicevute_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare",
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                return;
            }

            if (Show("Proseguo con l'operazione selezionata?",
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) ==
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (!oFEGateway.SDK_CreaRootCartelle(out sErrore))
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }
                if (oFEGateway.SDK_ElaboraFattureRicevute(out sErrore) && string.IsNullOrEmpty(sErrore))
                {
                    GestException("Elaborazione Fatture Ricevute completata",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                else
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnElaboraFattureRicevuteScartate_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare",
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                return;
            }

            if (Show("Proseguo con l'operazione selezionata?",
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) ==
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (!oFEGateway.SDK_CreaRootCartelle(out sErrore))
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }
                if (oFEGateway.SDK_ElaboraFattureRicevuteScartate(out sErrore) && string.IsNullOrEmpty(sErrore))
                {
                    GestException("Elaborazione Fatture Ricevute Scartate completata",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                else
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnScaricaFepaMancanti_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare",
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                return;
            }

            if (Show("Proseguo con l'operazione selezionata?",
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) ==
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (!oFEGateway.SDK_CreaRootCartelle(out sErrore))
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                oFEGateway.ElaboraFepaMancantiDoceasy = true;

                if (oFEGateway.SDK_ElaboraFattureRicevute(out sErrore) && string.IsNullOrEmpty(sErrore))
                {
                    GestException("Elaborazione Scarico Fatture Ricevute Mancanti completata",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                else
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                oFEGateway.ElaboraFepaMancantiDoceasy = false;
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnElaboraNotificheFattureEmesse_Click(object sender, EventArgs e)
        {
            if (TestPreSalva())
            {
                Show("Attenzione! Alcuni parametri sono stati modificati, prima di proseguire occorre salvare",
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.OK);
                return;
            }

            if (Show("Proseguo con l'operazione selezionata?",
                Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) ==
                Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string sErrore;

                if (!oFEGateway.SDK_CreaRootCartelle(out sErrore))
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }
                if (oFEGateway.SDK_ElaboraNotificheFattureEmesse(out sErrore) && string.IsNullOrEmpty(sErrore))
                {
                    GestException("Elaborazione Notifiche Fatture Emesse completato",
                        Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Information);
                }
                else
                {
                    GestException(sErrore, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                }

                return;
            }
            catch (Exception ex)
            {
                GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.Alert);
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
