namespace TelerikWinFormGriglie
{
    partial class Frm_CartelleLavoroUtenti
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_CartelleLavoroUtenti));
            this.txtCartellaSorgente = new Telerik.WinControls.UI.RadTextBox();
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement5 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton8 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton9 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton10 = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNuovoCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnCancellaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiGruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiDitta = new Telerik.WinControls.UI.CommandBarButton();
            this.radThemeManager1 = new Telerik.WinControls.RadThemeManager();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.grpImpostazioniCartelle = new Telerik.WinControls.UI.RadGroupBox();
            this.btnEstratti = new Telerik.WinControls.UI.RadButton();
            this.txtFileEstratti = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.btnModificati = new Telerik.WinControls.UI.RadButton();
            this.btnReindicizzati = new Telerik.WinControls.UI.RadButton();
            this.txtModificati = new Telerik.WinControls.UI.RadTextBox();
            this.txtReindicizzati = new Telerik.WinControls.UI.RadTextBox();
            this.btnCartellaSorgente = new Telerik.WinControls.UI.RadButton();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.btnScollegati = new Telerik.WinControls.UI.RadButton();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtScollegati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.pnlCreaModelloExcel = new Telerik.WinControls.UI.RadPanel();
            this.lblUtente = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.btnPartenzaSpezzamentoFile = new Telerik.WinControls.UI.RadButton();
            this.btnBaseLavoro = new Telerik.WinControls.UI.RadButton();
            this.txtBaseLavoro = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.txtSpezzamentoFile = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnCopiaImpostazioniDaAltroUtente = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).BeginInit();
            this.grpImpostazioniCartelle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnEstratti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileEstratti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).BeginInit();
            this.pnlCreaModelloExcel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPartenzaSpezzamentoFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBaseLavoro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpezzamentoFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtCartellaSorgente
            // 
            this.txtCartellaSorgente.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCartellaSorgente.Location = new System.Drawing.Point(11, 53);
            this.txtCartellaSorgente.Name = "txtCartellaSorgente";
            this.txtCartellaSorgente.Size = new System.Drawing.Size(600, 23);
            this.txtCartellaSorgente.TabIndex = 5;
            this.txtCartellaSorgente.TabStop = false;
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement4";
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaCreaNuova,
            this.btnSalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement4";
            this.cmdBarNuova.Text = "";
            this.cmdBarNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCreaNuova
            // 
            this.btnSalvaCreaNuova.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Image = null;
            this.btnSalvaCreaNuova.Name = "btnSalvaCreaNuova";
            this.btnSalvaCreaNuova.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // btnSalvaNuovaEsci
            // 
            this.btnSalvaNuovaEsci.DisplayName = "commandBarButton3";
            this.btnSalvaNuovaEsci.Image = null;
            this.btnSalvaNuovaEsci.Name = "btnSalvaNuovaEsci";
            this.btnSalvaNuovaEsci.Text = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2});
            this.commandBarStripElement1.Name = "commandBarStripElement4";
            this.commandBarStripElement1.Text = "";
            this.commandBarStripElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Image = null;
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.DisplayName = "commandBarButton3";
            this.commandBarButton2.Image = null;
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton3,
            this.commandBarButton4});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            this.commandBarStripElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Image = null;
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.DisplayName = "commandBarButton3";
            this.commandBarButton4.Image = null;
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement5
            // 
            this.commandBarStripElement5.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement5.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement5.Name = "commandBarStripElement4";
            this.commandBarStripElement5.Text = "";
            this.commandBarStripElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Image = null;
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.DisplayName = "commandBarButton3";
            this.commandBarButton6.Image = null;
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton8,
            this.commandBarButton9,
            this.commandBarButton10,
            this.btnNuovoCampo,
            this.btnSalvaCampo,
            this.btnRipristinaCampo,
            this.btnCancellaCampo,
            this.btnDirittiGruppo,
            this.btnDirittiDitta});
            this.commandBarStripElement3.Name = "commandBarStripElement1";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarButton8
            // 
            this.commandBarButton8.DisplayName = "commandBarButton1";
            this.commandBarButton8.Image = null;
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = null;
            this.commandBarButton9.Name = "commandBarButton9";
            this.commandBarButton9.Text = "";
            this.commandBarButton9.ToolTipText = "MODIFICA TABELLA BASE";
            // 
            // commandBarButton10
            // 
            this.commandBarButton10.DisplayName = "commandBarButton1";
            this.commandBarButton10.Image = null;
            this.commandBarButton10.Name = "commandBarButton10";
            this.commandBarButton10.Text = "Chiudi senza salvare";
            this.commandBarButton10.ToolTipText = "Chiudi senza salvare";
            // 
            // btnNuovoCampo
            // 
            this.btnNuovoCampo.DisplayName = "NUOVO CAMPO";
            this.btnNuovoCampo.Image = null;
            this.btnNuovoCampo.Name = "btnNuovoCampo";
            this.btnNuovoCampo.Text = "NUOVO CAMPO";
            this.btnNuovoCampo.ToolTipText = "NUOVO CAMPO";
            // 
            // btnSalvaCampo
            // 
            this.btnSalvaCampo.DisplayName = "SALVA CAMPO";
            this.btnSalvaCampo.Image = null;
            this.btnSalvaCampo.Name = "btnSalvaCampo";
            this.btnSalvaCampo.Text = "SALVA CAMPO";
            this.btnSalvaCampo.ToolTipText = "SALVA CAMPO";
            // 
            // btnRipristinaCampo
            // 
            this.btnRipristinaCampo.DisplayName = "commandBarButton1";
            this.btnRipristinaCampo.Image = null;
            this.btnRipristinaCampo.Name = "btnRipristinaCampo";
            this.btnRipristinaCampo.Text = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.ToolTipText = "RIPRISTINA CAMPO";
            // 
            // btnCancellaCampo
            // 
            this.btnCancellaCampo.DisplayName = "commandBarButton1";
            this.btnCancellaCampo.Image = null;
            this.btnCancellaCampo.Name = "btnCancellaCampo";
            this.btnCancellaCampo.Text = "CANCELLA CAMPO";
            this.btnCancellaCampo.ToolTipText = "CANCELLA CAMPO";
            // 
            // btnDirittiGruppo
            // 
            this.btnDirittiGruppo.DisplayName = "commandBarButton1";
            this.btnDirittiGruppo.Image = null;
            this.btnDirittiGruppo.Name = "btnDirittiGruppo";
            this.btnDirittiGruppo.Text = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.ToolTipText = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.DisplayName = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.Image = null;
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Text = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.ToolTipText = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // grpImpostazioniCartelle
            // 
            this.grpImpostazioniCartelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpImpostazioniCartelle.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.grpImpostazioniCartelle.Controls.Add(this.btnEstratti);
            this.grpImpostazioniCartelle.Controls.Add(this.txtFileEstratti);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel7);
            this.grpImpostazioniCartelle.Controls.Add(this.btnModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtModificati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtReindicizzati);
            this.grpImpostazioniCartelle.Controls.Add(this.btnCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel6);
            this.grpImpostazioniCartelle.Controls.Add(this.btnScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel5);
            this.grpImpostazioniCartelle.Controls.Add(this.txtScollegati);
            this.grpImpostazioniCartelle.Controls.Add(this.txtCartellaSorgente);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel3);
            this.grpImpostazioniCartelle.Controls.Add(this.radLabel2);
            this.grpImpostazioniCartelle.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpImpostazioniCartelle.HeaderText = "Impostazioni cartelle";
            this.grpImpostazioniCartelle.Location = new System.Drawing.Point(9, 46);
            this.grpImpostazioniCartelle.Name = "grpImpostazioniCartelle";
            this.grpImpostazioniCartelle.Size = new System.Drawing.Size(671, 319);
            this.grpImpostazioniCartelle.TabIndex = 2;
            this.grpImpostazioniCartelle.Text = "Impostazioni cartelle";
            // 
            // btnEstratti
            // 
            this.btnEstratti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEstratti.Location = new System.Drawing.Point(617, 269);
            this.btnEstratti.Name = "btnEstratti";
            this.btnEstratti.Size = new System.Drawing.Size(23, 23);
            this.btnEstratti.TabIndex = 16;
            this.btnEstratti.Text = "...";
            this.btnEstratti.Click += new System.EventHandler(this.btnEstratti_Click);
            // 
            // txtFileEstratti
            // 
            this.txtFileEstratti.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtFileEstratti.Location = new System.Drawing.Point(11, 269);
            this.txtFileEstratti.Name = "txtFileEstratti";
            this.txtFileEstratti.Size = new System.Drawing.Size(600, 23);
            this.txtFileEstratti.TabIndex = 17;
            this.txtFileEstratti.TabStop = false;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(11, 244);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(116, 19);
            this.radLabel7.TabIndex = 15;
            this.radLabel7.Text = "Cartella Files Estratti";
            // 
            // btnModificati
            // 
            this.btnModificati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModificati.Location = new System.Drawing.Point(617, 215);
            this.btnModificati.Name = "btnModificati";
            this.btnModificati.Size = new System.Drawing.Size(23, 23);
            this.btnModificati.TabIndex = 13;
            this.btnModificati.Text = "...";
            this.btnModificati.Click += new System.EventHandler(this.btnModificati_Click);
            // 
            // btnReindicizzati
            // 
            this.btnReindicizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnReindicizzati.Location = new System.Drawing.Point(617, 161);
            this.btnReindicizzati.Name = "btnReindicizzati";
            this.btnReindicizzati.Size = new System.Drawing.Size(23, 23);
            this.btnReindicizzati.TabIndex = 10;
            this.btnReindicizzati.Text = "...";
            this.btnReindicizzati.Click += new System.EventHandler(this.btnReindicizzati_Click);
            // 
            // txtModificati
            // 
            this.txtModificati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtModificati.Location = new System.Drawing.Point(11, 215);
            this.txtModificati.Name = "txtModificati";
            this.txtModificati.Size = new System.Drawing.Size(600, 23);
            this.txtModificati.TabIndex = 14;
            this.txtModificati.TabStop = false;
            // 
            // txtReindicizzati
            // 
            this.txtReindicizzati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtReindicizzati.Location = new System.Drawing.Point(11, 161);
            this.txtReindicizzati.Name = "txtReindicizzati";
            this.txtReindicizzati.Size = new System.Drawing.Size(600, 23);
            this.txtReindicizzati.TabIndex = 11;
            this.txtReindicizzati.TabStop = false;
            // 
            // btnCartellaSorgente
            // 
            this.btnCartellaSorgente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCartellaSorgente.Location = new System.Drawing.Point(617, 53);
            this.btnCartellaSorgente.Name = "btnCartellaSorgente";
            this.btnCartellaSorgente.Size = new System.Drawing.Size(23, 23);
            this.btnCartellaSorgente.TabIndex = 4;
            this.btnCartellaSorgente.Text = "...";
            this.btnCartellaSorgente.Click += new System.EventHandler(this.btnCartellaSorgente_Click);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(11, 190);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(133, 19);
            this.radLabel6.TabIndex = 12;
            this.radLabel6.Text = "Cartella Files Modificati";
            // 
            // btnScollegati
            // 
            this.btnScollegati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScollegati.Location = new System.Drawing.Point(617, 107);
            this.btnScollegati.Name = "btnScollegati";
            this.btnScollegati.Size = new System.Drawing.Size(23, 23);
            this.btnScollegati.TabIndex = 7;
            this.btnScollegati.Text = "...";
            this.btnScollegati.Click += new System.EventHandler(this.btnScollegati_Click);
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(11, 136);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(146, 19);
            this.radLabel5.TabIndex = 9;
            this.radLabel5.Text = "Cartella Files Reindicizzati";
            // 
            // txtScollegati
            // 
            this.txtScollegati.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScollegati.Location = new System.Drawing.Point(11, 107);
            this.txtScollegati.Name = "txtScollegati";
            this.txtScollegati.Size = new System.Drawing.Size(600, 23);
            this.txtScollegati.TabIndex = 8;
            this.txtScollegati.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(11, 28);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(101, 19);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Cartella Sorgente";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(11, 82);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(131, 19);
            this.radLabel2.TabIndex = 6;
            this.radLabel2.Text = "Cartella Files Scollegati";
            // 
            // pnlCreaModelloExcel
            // 
            this.pnlCreaModelloExcel.Controls.Add(this.lblUtente);
            this.pnlCreaModelloExcel.Controls.Add(this.radGroupBox2);
            this.pnlCreaModelloExcel.Controls.Add(this.radLabel1);
            this.pnlCreaModelloExcel.Controls.Add(this.grpImpostazioniCartelle);
            this.pnlCreaModelloExcel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlCreaModelloExcel.Location = new System.Drawing.Point(0, 50);
            this.pnlCreaModelloExcel.Name = "pnlCreaModelloExcel";
            this.pnlCreaModelloExcel.Size = new System.Drawing.Size(692, 547);
            this.pnlCreaModelloExcel.TabIndex = 22;
            // 
            // lblUtente
            // 
            this.lblUtente.AutoSize = false;
            this.lblUtente.Location = new System.Drawing.Point(58, 15);
            this.lblUtente.Name = "lblUtente";
            this.lblUtente.Size = new System.Drawing.Size(622, 18);
            this.lblUtente.TabIndex = 19;
            this.lblUtente.Text = "radLabel4";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.radGroupBox2.Controls.Add(this.btnPartenzaSpezzamentoFile);
            this.radGroupBox2.Controls.Add(this.btnBaseLavoro);
            this.radGroupBox2.Controls.Add(this.txtBaseLavoro);
            this.radGroupBox2.Controls.Add(this.radLabel9);
            this.radGroupBox2.Controls.Add(this.txtSpezzamentoFile);
            this.radGroupBox2.Controls.Add(this.radLabel10);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Cartelle Barcode";
            this.radGroupBox2.Location = new System.Drawing.Point(9, 371);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(671, 158);
            this.radGroupBox2.TabIndex = 18;
            this.radGroupBox2.Text = "Cartelle Barcode";
            // 
            // btnPartenzaSpezzamentoFile
            // 
            this.btnPartenzaSpezzamentoFile.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPartenzaSpezzamentoFile.Location = new System.Drawing.Point(617, 55);
            this.btnPartenzaSpezzamentoFile.Name = "btnPartenzaSpezzamentoFile";
            this.btnPartenzaSpezzamentoFile.Size = new System.Drawing.Size(23, 23);
            this.btnPartenzaSpezzamentoFile.TabIndex = 20;
            this.btnPartenzaSpezzamentoFile.Text = "...";
            this.btnPartenzaSpezzamentoFile.Click += new System.EventHandler(this.btnPartenzaSpezzamentoFile_Click);
            // 
            // btnBaseLavoro
            // 
            this.btnBaseLavoro.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnBaseLavoro.Location = new System.Drawing.Point(617, 109);
            this.btnBaseLavoro.Name = "btnBaseLavoro";
            this.btnBaseLavoro.Size = new System.Drawing.Size(23, 23);
            this.btnBaseLavoro.TabIndex = 23;
            this.btnBaseLavoro.Text = "...";
            this.btnBaseLavoro.Click += new System.EventHandler(this.btnBaseLavoro_Click);
            // 
            // txtBaseLavoro
            // 
            this.txtBaseLavoro.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtBaseLavoro.Location = new System.Drawing.Point(11, 109);
            this.txtBaseLavoro.Name = "txtBaseLavoro";
            this.txtBaseLavoro.Size = new System.Drawing.Size(600, 23);
            this.txtBaseLavoro.TabIndex = 24;
            this.txtBaseLavoro.TabStop = false;
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(11, 84);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(504, 19);
            this.radLabel9.TabIndex = 22;
            this.radLabel9.Text = "Cartella di lavoro (cartella di appoggio che il sistema utilizzerà per effettuare l'elaborazione)";
            // 
            // txtSpezzamentoFile
            // 
            this.txtSpezzamentoFile.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSpezzamentoFile.Location = new System.Drawing.Point(11, 55);
            this.txtSpezzamentoFile.Name = "txtSpezzamentoFile";
            this.txtSpezzamentoFile.Size = new System.Drawing.Size(600, 23);
            this.txtSpezzamentoFile.TabIndex = 21;
            this.txtSpezzamentoFile.TabStop = false;
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(11, 30);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(357, 19);
            this.radLabel10.TabIndex = 19;
            this.radLabel10.Text = "Cartella input (cartella in cui devono risiedere i file da analizzare)";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(9, 14);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(43, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Utente";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCopiaImpostazioniDaAltroUtente});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnCopiaImpostazioniDaAltroUtente
            // 
            this.btnCopiaImpostazioniDaAltroUtente.BorderHighlightColor = System.Drawing.Color.White;
            this.btnCopiaImpostazioniDaAltroUtente.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCopiaImpostazioniDaAltroUtente.Image = null;
            this.btnCopiaImpostazioniDaAltroUtente.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCopiaImpostazioniDaAltroUtente.Name = "btnCopiaImpostazioniDaAltroUtente";
            this.btnCopiaImpostazioniDaAltroUtente.Tag = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.Text = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCopiaImpostazioniDaAltroUtente.ToolTipText = "Copia impostazioni da altro utente";
            this.btnCopiaImpostazioniDaAltroUtente.Click += new System.EventHandler(this.btnCopiaImpostazioniDaAltroUtente_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // commandBarButton7
            // 
            this.commandBarButton7.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Image = null;
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // Frm_CartelleLavoroUtenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 597);
            this.Controls.Add(this.pnlCreaModelloExcel);
            this.Controls.Add(this.radMenuMetadato);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Imposta cartelle lavoro utenti";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_CartelleLavoroUtenti_FormClosed);
            this.Load += new System.EventHandler(this.Frm_CartelleLavoroUtenti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpImpostazioniCartelle)).EndInit();
            this.grpImpostazioniCartelle.ResumeLayout(false);
            this.grpImpostazioniCartelle.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnEstratti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFileEstratti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtModificati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtReindicizzati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCartellaSorgente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtScollegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlCreaModelloExcel)).EndInit();
            this.pnlCreaModelloExcel.ResumeLayout(false);
            this.pnlCreaModelloExcel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPartenzaSpezzamentoFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBaseLavoro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSpezzamentoFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.CommandBarStripElement cmdBarNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCreaNuova;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaNuovaEsci;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton1;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement4;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton4;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton5;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton6;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton7;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton8;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton9;
        private Telerik.WinControls.UI.CommandBarButton commandBarButton10;
        private Telerik.WinControls.UI.CommandBarButton btnNuovoCampo;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnCancellaCampo;
        private Telerik.WinControls.UI.CommandBarButton btnDirittiGruppo;
        private Telerik.WinControls.UI.CommandBarButton btnDirittiDitta;
        private Telerik.WinControls.UI.RadTextBox txtCartellaSorgente;
        private Telerik.WinControls.RadThemeManager radThemeManager1;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Telerik.WinControls.UI.RadButton btnCartellaSorgente;
        private Telerik.WinControls.UI.RadGroupBox grpImpostazioniCartelle;
        private Telerik.WinControls.UI.RadPanel pnlCreaModelloExcel;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalvaEsci;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnCopiaImpostazioniDaAltroUtente;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Telerik.WinControls.UI.RadButton btnModificati;
        private Telerik.WinControls.UI.RadButton btnReindicizzati;
        private Telerik.WinControls.UI.RadTextBox txtModificati;
        private Telerik.WinControls.UI.RadTextBox txtReindicizzati;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadButton btnScollegati;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadTextBox txtScollegati;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadButton btnBaseLavoro;
        private Telerik.WinControls.UI.RadTextBox txtBaseLavoro;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadButton btnPartenzaSpezzamentoFile;
        private Telerik.WinControls.UI.RadTextBox txtSpezzamentoFile;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadButton btnEstratti;
        private Telerik.WinControls.UI.RadTextBox txtFileEstratti;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadLabel lblUtente;
    }
}
