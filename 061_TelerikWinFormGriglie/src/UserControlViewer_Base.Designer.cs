namespace TelerikWinFormGriglie
{
    partial class UserControlViewer_Base 
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        Telerik.WinControls.UI.RadStatusStrip statusStrip1;
        Telerik.WinControls.UI.RadLabelElement imageInfoLabel;
        Telerik.WinControls.UI.RadTextBox radTxtTot;
        System.Windows.Forms.OpenFileDialog openFileDialog1;
        Telerik.WinControls.UI.RadSplitContainer radscInfo;
        Telerik.WinControls.UI.SplitPanel splitPanel1;
        System.Windows.Forms.LinkLabel linkDoc;
        Telerik.WinControls.UI.SplitPanel splitPanel2;
        Telerik.WinControls.UI.RadLabel lblMsg;

        private Vintasoft.Imaging.Print.ImagePrintDocument imagePrintDocument1;
        private System.Windows.Forms.PrintDialog printDialog1;
        private Telerik.WinControls.UI.RadProgressBarElement imageLoadingProgressBar;
        private Vintasoft.Imaging.UI.ImageViewer imageViewer1;
        private Vintasoft.Imaging.UI.ThumbnailViewer thumbnailViewer1;
        private Telerik.WinControls.UI.RadCommandBar toolbarCm;
        private Telerik.WinControls.UI.CommandBarRowElement toolbarRowDf;
        private Telerik.WinControls.UI.CommandBarStripElement toolbarPagine;
        private Telerik.WinControls.UI.CommandBarButton btnTlbPrimaPagina;
        private Telerik.WinControls.UI.CommandBarButton btnTlbPaginaPrecedente;
        private Telerik.WinControls.UI.CommandBarTextBox txtTlbPage;
        private Telerik.WinControls.UI.CommandBarLabel lblTlbTotalePagine;
        private Telerik.WinControls.UI.CommandBarTextBox txtTlbTotalePagine;
        private Telerik.WinControls.UI.CommandBarButton btnTlbProssimaPagina;
        private Telerik.WinControls.UI.CommandBarButton btnTlbUltimaPagina;
        private Telerik.WinControls.UI.CommandBarStripElement toolbarZoom;
        private Telerik.WinControls.UI.CommandBarButton btnTlbDimensioneReale;
        private Telerik.WinControls.UI.CommandBarButton btnTlbAdattaASchermo;
        private Telerik.WinControls.UI.CommandBarHostItem btnTlbHostedItem;
        private Telerik.WinControls.UI.CommandBarButton btnTlbAdattaAltezza;
        private Telerik.WinControls.UI.CommandBarStripElement toolbarOperazioni;
        private Telerik.WinControls.UI.CommandBarButton btnTlbAdattaSchermoLarghezza;
        private Telerik.WinControls.UI.CommandBarButton btnTlbZoomPiu;
        private Telerik.WinControls.UI.CommandBarButton btnTlbZoomMeno;
        private Telerik.WinControls.UI.CommandBarButton btnTlbEsportaFile;
        private Telerik.WinControls.UI.CommandBarButton btnTlbStampa;
        private Telerik.WinControls.UI.CommandBarButton btnTlbApriPredefinito;
        private Telerik.WinControls.UI.CommandBarStripElement toolbarPdf;
        private Telerik.WinControls.UI.CommandBarButton btnTlbRuotaDx;
        private Telerik.WinControls.UI.CommandBarButton btnTlbRuotaSx;
        private Telerik.WinControls.UI.CommandBarButton btnTlbAggiungiPagine;
        private Telerik.WinControls.UI.CommandBarButton btnTlbCancellaPagine;
        private Telerik.WinControls.UI.CommandBarButton btnTlbSpostaPagina;
        private Telerik.WinControls.UI.CommandBarButton btnTlbSaltaPagina;
        private Telerik.WinControls.UI.CommandBarButton btnTlbSpostaPaginaCorrente;
        private Telerik.WinControls.UI.CommandBarButton btnTlbEliminaFile;
        private Telerik.WinControls.UI.CommandBarTextBox txtTlbZoomValue;
        
        #region Component Designer generated code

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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Vintasoft.Imaging.Codecs.Decoders.RenderingSettings renderingSettings3 = new Vintasoft.Imaging.Codecs.Decoders.RenderingSettings();
            Vintasoft.Imaging.Utils.WinFormsSystemClipboard winFormsSystemClipboard1 = new Vintasoft.Imaging.Utils.WinFormsSystemClipboard();
            Vintasoft.Imaging.UI.ThumbnailAppearance thumbnailAppearance14 = new Vintasoft.Imaging.UI.ThumbnailAppearance();
            Vintasoft.Imaging.UI.ThumbnailAppearance thumbnailAppearance15 = new Vintasoft.Imaging.UI.ThumbnailAppearance();
            Vintasoft.Imaging.Utils.WinFormsSystemClipboard winFormsSystemClipboard2 = new Vintasoft.Imaging.Utils.WinFormsSystemClipboard();
            Vintasoft.Imaging.UI.ThumbnailAppearance thumbnailAppearance16 = new Vintasoft.Imaging.UI.ThumbnailAppearance();
            Vintasoft.Imaging.UI.ThumbnailAppearance thumbnailAppearance17 = new Vintasoft.Imaging.UI.ThumbnailAppearance();
            Vintasoft.Imaging.UI.ThumbnailAppearance thumbnailAppearance18 = new Vintasoft.Imaging.UI.ThumbnailAppearance();
            Vintasoft.Imaging.UI.ThumbnailCaption thumbnailCaption4 = new Vintasoft.Imaging.UI.ThumbnailCaption();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TelerikWinFormGriglie.UserControlViewer_Base));
            this.imageViewer1 = new Vintasoft.Imaging.UI.ImageViewer();
            this.radTxtTot = new Telerik.WinControls.UI.RadTextBox();
            this.statusStrip1 = new Telerik.WinControls.UI.RadStatusStrip();
            this.imageLoadingProgressBar = new Telerik.WinControls.UI.RadProgressBarElement();
            this.imageInfoLabel = new Telerik.WinControls.UI.RadLabelElement();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.imagePrintDocument1 = new Vintasoft.Imaging.Print.ImagePrintDocument();
            this.printDialog1 = new System.Windows.Forms.PrintDialog();
            this.radscInfo = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.linkDoc = new System.Windows.Forms.LinkLabel();
            this.thumbnailViewer1 = new Vintasoft.Imaging.UI.ThumbnailViewer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.lblMsg = new Telerik.WinControls.UI.RadLabel();
            this.toolbarCm = new Telerik.WinControls.UI.RadCommandBar();
            this.toolbarRowDf = new Telerik.WinControls.UI.CommandBarRowElement();
            this.toolbarPagine = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnTlbPrimaPagina = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbPaginaPrecedente = new Telerik.WinControls.UI.CommandBarButton();
            this.txtTlbPage = new Telerik.WinControls.UI.CommandBarTextBox();
            this.lblTlbTotalePagine = new Telerik.WinControls.UI.CommandBarLabel();
            this.txtTlbTotalePagine = new Telerik.WinControls.UI.CommandBarTextBox();
            this.btnTlbProssimaPagina = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbUltimaPagina = new Telerik.WinControls.UI.CommandBarButton();
            this.toolbarZoom = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnTlbDimensioneReale = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbAdattaASchermo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbAdattaAltezza = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbAdattaSchermoLarghezza = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbZoomMeno = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbHostedItem = new Telerik.WinControls.UI.CommandBarHostItem();
            this.btnTlbZoomPiu = new Telerik.WinControls.UI.CommandBarButton();
            this.txtTlbZoomValue = new Telerik.WinControls.UI.CommandBarTextBox();
            this.toolbarOperazioni = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnTlbEsportaFile = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbStampa = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbApriPredefinito = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbRuotaDx = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbRuotaSx = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbSpostaPaginaCorrente = new Telerik.WinControls.UI.CommandBarButton();
            this.toolbarPdf = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnTlbAggiungiPagine = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbCancellaPagine = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbSpostaPagina = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbSaltaPagina = new Telerik.WinControls.UI.CommandBarButton();
            this.btnTlbEliminaFile = new Telerik.WinControls.UI.CommandBarButton();
            ((System.ComponentModel.ISupportInitialize)(this.radTxtTot)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radscInfo)).BeginInit();
            this.radscInfo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblMsg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.statusStrip1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.toolbarCm)).BeginInit();
            this.SuspendLayout();
            // 
            // imageViewer1
            // 
            this.imageViewer1.Clipboard = winFormsSystemClipboard1;
            this.imageViewer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imageViewer1.ImageRenderingSettings = renderingSettings3;
            this.imageViewer1.ImageRotationAngle = 0;
            this.imageViewer1.Location = new System.Drawing.Point(0, 57);
            this.imageViewer1.Name = "imageViewer1";
            this.imageViewer1.Size = new System.Drawing.Size(1074, 318);
            this.imageViewer1.TabIndex = 0;
            this.imageViewer1.Text = "imageViewer1";
            this.imageViewer1.ImageLoading += new System.EventHandler<Vintasoft.Imaging.ImageLoadingEventArgs>(this.imageViewer1_ImageLoading);
            this.imageViewer1.ImageLoadingProgress += new System.EventHandler<Vintasoft.Imaging.ProgressEventArgs>(this.imageViewer1_ImageLoadingProgress);
            this.imageViewer1.ImageLoaded += new System.EventHandler<Vintasoft.Imaging.ImageLoadedEventArgs>(this.imageViewer1_ImageLoaded);
            this.imageViewer1.ImageLoadingException += new System.EventHandler<Vintasoft.Imaging.ExceptionEventArgs>(this.imageViewer1_ImageLoadingException);
            // 
            // radTxtTot
            // 
            this.radTxtTot.Location = new System.Drawing.Point(139, 3);
            this.radTxtTot.Name = "radTxtTot";
            this.radTxtTot.Size = new System.Drawing.Size(44, 23);
            this.radTxtTot.TabIndex = 2;
            this.radTxtTot.TabStop = false;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // statusStrip1
            // 
            this.statusStrip1.AutoSize = false;
            this.statusStrip1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.imageLoadingProgressBar,
            this.imageInfoLabel});
            this.statusStrip1.Location = new System.Drawing.Point(0, 375);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(1074, 25);
            this.statusStrip1.TabIndex = 27;
            // 
            // imageLoadingProgressBar
            // 
            this.imageLoadingProgressBar.Name = "imageLoadingProgressBar";
            this.imageLoadingProgressBar.SeparatorColor1 = System.Drawing.Color.White;
            this.imageLoadingProgressBar.SeparatorColor2 = System.Drawing.Color.White;
            this.imageLoadingProgressBar.SeparatorColor3 = System.Drawing.Color.White;
            this.imageLoadingProgressBar.SeparatorColor4 = System.Drawing.Color.White;
            this.imageLoadingProgressBar.SeparatorGradientAngle = 0;
            this.imageLoadingProgressBar.SeparatorGradientPercentage1 = 0.4F;
            this.imageLoadingProgressBar.SeparatorGradientPercentage2 = 0.6F;
            this.imageLoadingProgressBar.SeparatorNumberOfColors = 2;
            this.statusStrip1.SetSpring(this.imageLoadingProgressBar, false);
            this.imageLoadingProgressBar.StepWidth = 14;
            this.imageLoadingProgressBar.SweepAngle = 90;
            // 
            // imageInfoLabel
            // 
            this.imageInfoLabel.Name = "imageInfoLabel";
            this.statusStrip1.SetSpring(this.imageInfoLabel, false);
            this.imageInfoLabel.Text = "nessun documento caricato";
            this.imageInfoLabel.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.imageInfoLabel.TextWrap = true;
            // 
            // imagePrintDocument1
            // 
            this.imagePrintDocument1.Center = false;
            this.imagePrintDocument1.DistanceBetweenImages = 0;
            this.imagePrintDocument1.PrintScaleMode = Vintasoft.Imaging.Print.PrintScaleMode.FitToPrinterMarginsSize;
            this.imagePrintDocument1.PrintImage += new System.EventHandler<Vintasoft.Imaging.Print.PrintImageEventArgs>(this.imagePrintDocument1_PrintImage);
            this.imagePrintDocument1.BeginPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_BeginPrint);
            this.imagePrintDocument1.EndPrint += new System.Drawing.Printing.PrintEventHandler(this.imagePrintDocument1_EndPrint);
            this.imagePrintDocument1.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.imagePrintDocument1_PrintPage);
            // 
            // printDialog1
            // 
            this.printDialog1.AllowCurrentPage = true;
            this.printDialog1.AllowSelection = true;
            this.printDialog1.AllowSomePages = true;
            this.printDialog1.Document = this.imagePrintDocument1;
            this.printDialog1.ShowNetwork = false;
            // 
            // radscInfo
            // 
            this.radscInfo.Controls.Add(this.splitPanel1);
            this.radscInfo.Controls.Add(this.splitPanel2);
            this.radscInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radscInfo.Location = new System.Drawing.Point(0, 57);
            this.radscInfo.Name = "radscInfo";
            this.radscInfo.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radscInfo.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radscInfo.Size = new System.Drawing.Size(1074, 318);
            this.radscInfo.SplitterWidth = 8;
            this.radscInfo.TabIndex = 11;
            this.radscInfo.TabStop = false;
            this.radscInfo.Visible = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.linkDoc);
            this.splitPanel1.Controls.Add(this.thumbnailViewer1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(1074, 164);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.02835821F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -15);
            this.splitPanel1.TabIndex = 28;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.Initialized += new System.EventHandler(this.splitPanel1_Initialized);
            // 
            // linkDoc
            // 
            this.linkDoc.BackColor = System.Drawing.Color.Transparent;
            this.linkDoc.Cursor = System.Windows.Forms.Cursors.Hand;
            this.linkDoc.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.linkDoc.LinkColor = System.Drawing.Color.DimGray;
            this.linkDoc.Location = new System.Drawing.Point(0, 140);
            this.linkDoc.Name = "linkDoc";
            this.linkDoc.Size = new System.Drawing.Size(1074, 24);
            this.linkDoc.TabIndex = 29;
            this.linkDoc.TabStop = true;
            this.linkDoc.Text = "Collegamento al file";
            this.linkDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.linkDoc.Visible = false;
            this.linkDoc.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkDoc_LinkClicked);
            // 
            // thumbnailViewer1
            // 
            this.thumbnailViewer1.AllowDrop = true;
            this.thumbnailViewer1.AutoScrollMinSize = new System.Drawing.Size(1, 1);
            this.thumbnailViewer1.Clipboard = winFormsSystemClipboard2;
            thumbnailAppearance14.BackColor = System.Drawing.Color.Transparent;
            thumbnailAppearance14.BorderColor = System.Drawing.Color.Gray;
            thumbnailAppearance14.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Dotted;
            thumbnailAppearance14.BorderWidth = 1;
            this.thumbnailViewer1.FocusedThumbnailAppearance = thumbnailAppearance14;
            this.thumbnailViewer1.GenerateOnlyVisibleThumbnails = true;
            thumbnailAppearance15.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(210)))), ((int)(((byte)(186)))), ((int)(((byte)(210)))), ((int)(((byte)(235)))));
            thumbnailAppearance15.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(210)))), ((int)(((byte)(186)))), ((int)(((byte)(210)))), ((int)(((byte)(235)))));
            thumbnailAppearance15.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid;
            thumbnailAppearance15.BorderWidth = 2;
            this.thumbnailViewer1.HoveredThumbnailAppearance = thumbnailAppearance15;
            this.thumbnailViewer1.ImageRotationAngle = 0;
            this.thumbnailViewer1.Location = new System.Drawing.Point(7, 6);
            this.thumbnailViewer1.MasterViewer = this.imageViewer1;
            this.thumbnailViewer1.Name = "thumbnailViewer1";
            thumbnailAppearance16.BackColor = System.Drawing.Color.Black;
            thumbnailAppearance16.BorderColor = System.Drawing.Color.Black;
            thumbnailAppearance16.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid;
            thumbnailAppearance16.BorderWidth = 0;
            this.thumbnailViewer1.NotReadyThumbnailAppearance = thumbnailAppearance16;
            thumbnailAppearance17.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(238)))), ((int)(((byte)(253)))));
            thumbnailAppearance17.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(222)))), ((int)(((byte)(253)))));
            thumbnailAppearance17.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid;
            thumbnailAppearance17.BorderWidth = 1;
            this.thumbnailViewer1.SelectedThumbnailAppearance = thumbnailAppearance17;
            this.thumbnailViewer1.Size = new System.Drawing.Size(38, 36);
            this.thumbnailViewer1.TabIndex = 11;
            this.thumbnailViewer1.TabStop = false;
            thumbnailAppearance18.BackColor = System.Drawing.Color.Transparent;
            thumbnailAppearance18.BorderColor = System.Drawing.Color.Transparent;
            thumbnailAppearance18.BorderStyle = System.Windows.Forms.ButtonBorderStyle.Solid;
            thumbnailAppearance18.BorderWidth = 1;
            this.thumbnailViewer1.ThumbnailAppearance = thumbnailAppearance18;
            thumbnailCaption4.Padding = new Vintasoft.Imaging.PaddingF(0F, 0F, 0F, 0F);
            thumbnailCaption4.TextColor = System.Drawing.Color.Black;
            this.thumbnailViewer1.ThumbnailCaption = thumbnailCaption4;
            this.thumbnailViewer1.ThumbnailFlowStyle = Vintasoft.Imaging.UI.ThumbnailFlowStyle.HorizontalTopToBottom;
            this.thumbnailViewer1.ThumbnailImagePadding = new Vintasoft.Imaging.PaddingF(0F, 0F, 0F, 0F);
            this.thumbnailViewer1.ThumbnailMargin = new System.Windows.Forms.Padding(3);
            this.thumbnailViewer1.ThumbnailSize = new System.Drawing.Size(100, 100);
            this.thumbnailViewer1.Visible = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.lblMsg);
            this.splitPanel2.Location = new System.Drawing.Point(0, 172);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(1074, 146);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.02835821F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 15);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // lblMsg
            // 
            this.lblMsg.AutoSize = false;
            this.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMsg.Location = new System.Drawing.Point(0, 0);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Size = new System.Drawing.Size(1074, 146);
            this.lblMsg.TabIndex = 30;
            this.lblMsg.Text = "radLabel1";
            this.lblMsg.TextAlignment = System.Drawing.ContentAlignment.TopCenter;
            // 
            // toolbarCm
            // 
            this.toolbarCm.Dock = System.Windows.Forms.DockStyle.Top;
            this.toolbarCm.Location = new System.Drawing.Point(0, 0);
            this.toolbarCm.Name = "toolbarCm";
            this.toolbarCm.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.toolbarRowDf});
            this.toolbarCm.Size = new System.Drawing.Size(1074, 57);
            this.toolbarCm.TabIndex = 29;
            // 
            // toolbarRowDf
            // 
            this.toolbarRowDf.AutoSize = true;
            this.toolbarRowDf.MinSize = new System.Drawing.Size(25, 25);
            this.toolbarRowDf.Name = "toolbarRowDf";
            this.toolbarRowDf.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.toolbarPagine,
            this.toolbarZoom,
            this.toolbarOperazioni,
            this.toolbarPdf});
            // 
            // toolbarPagine
            // 
            this.toolbarPagine.AutoSize = true;
            this.toolbarPagine.DisplayName = "Pagine";
            this.toolbarPagine.EnableDragging = false;
            this.toolbarPagine.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnTlbPrimaPagina,
            this.btnTlbPaginaPrecedente,
            this.txtTlbPage,
            this.lblTlbTotalePagine,
            this.txtTlbTotalePagine,
            this.btnTlbProssimaPagina,
            this.btnTlbUltimaPagina});
            this.toolbarPagine.Name = "toolbarPagine";
            this.toolbarPagine.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.toolbarPagine.StretchHorizontally = false;
            this.toolbarPagine.GetChildAt(2).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnTlbPrimaPagina
            // 
            this.btnTlbPrimaPagina.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbPrimaPagina.Image")));
            this.btnTlbPrimaPagina.Name = "btnTlbPrimaPagina";
            this.btnTlbPrimaPagina.Text = "Vai prima pagina";
            this.btnTlbPrimaPagina.Click += new System.EventHandler(this.btnPrimaPagina_Click);
            // 
            // btnTlbPaginaPrecedente
            // 
            this.btnTlbPaginaPrecedente.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbPaginaPrecedente.Image")));
            this.btnTlbPaginaPrecedente.Name = "btnTlbPaginaPrecedente";
            this.btnTlbPaginaPrecedente.Text = "Pagina precedente";
            this.btnTlbPaginaPrecedente.Click += new System.EventHandler(this.btnPaginaPrecedente_Click);
            // 
            // txtTlbPage
            // 
            this.txtTlbPage.Name = "txtTlbPage";
            this.txtTlbPage.NullTextColor = System.Drawing.Color.FromArgb(((int)(((byte)(194)))), ((int)(((byte)(194)))), ((int)(((byte)(194)))));
            this.txtTlbPage.Text = "0";
            this.txtTlbPage.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTlbPage.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtPage_KeyPress);
            // 
            // lblTlbTotalePagine
            // 
            this.lblTlbTotalePagine.Name = "lblTlbTotalePagine";
            this.lblTlbTotalePagine.Text = "/";
            // 
            // txtTlbTotalePagine
            // 
            this.txtTlbTotalePagine.Enabled = false;
            this.txtTlbTotalePagine.Name = "txtTlbTotalePagine";
            this.txtTlbTotalePagine.NullTextColor = System.Drawing.Color.FromArgb(((int)(((byte)(194)))), ((int)(((byte)(194)))), ((int)(((byte)(194)))));
            this.txtTlbTotalePagine.Text = "0";
            // 
            // btnTlbProssimaPagina
            // 
            this.btnTlbProssimaPagina.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbProssimaPagina.Image")));
            this.btnTlbProssimaPagina.Name = "btnTlbProssimaPagina";
            this.btnTlbProssimaPagina.Text = "commandBarButton1";
            this.btnTlbProssimaPagina.Click += new System.EventHandler(this.btnProssimaPagina_Click);
            // 
            // btnTlbUltimaPagina
            // 
            this.btnTlbUltimaPagina.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbUltimaPagina.Image")));
            this.btnTlbUltimaPagina.Name = "btnTlbUltimaPagina";
            this.btnTlbUltimaPagina.Text = "commandBarButton2";
            this.btnTlbUltimaPagina.Click += new System.EventHandler(this.btnUltimaPagina_Click);
            // 
            // toolbarZoom
            // 
            this.toolbarZoom.AutoSize = true;
            this.toolbarZoom.DisplayName = "Zoom";
            this.toolbarZoom.EnableDragging = false;
            this.toolbarZoom.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnTlbDimensioneReale,
            this.btnTlbAdattaASchermo,
            this.btnTlbAdattaAltezza,
            this.btnTlbAdattaSchermoLarghezza,
            this.btnTlbZoomMeno,
            this.btnTlbHostedItem,
            this.btnTlbZoomPiu,
            this.txtTlbZoomValue});
            this.toolbarZoom.Name = "toolbarZoom";
            this.toolbarZoom.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.toolbarZoom.StretchHorizontally = false;
            this.toolbarZoom.GetChildAt(2).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnTlbDimensioneReale
            // 
            this.btnTlbDimensioneReale.AutoSize = true;
            this.btnTlbDimensioneReale.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbDimensioneReale.Image")));
            this.btnTlbDimensioneReale.Name = "btnTlbDimensioneReale";
            this.btnTlbDimensioneReale.Text = "commandBarButton1";
            this.btnTlbDimensioneReale.Click += new System.EventHandler(this.btnDimesioneReale_Click);
            // 
            // btnTlbAdattaASchermo
            // 
            this.btnTlbAdattaASchermo.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbAdattaASchermo.Image")));
            this.btnTlbAdattaASchermo.Name = "btnTlbAdattaASchermo";
            this.btnTlbAdattaASchermo.Text = "commandBarButton1";
            this.btnTlbAdattaASchermo.Click += new System.EventHandler(this.btnAdattaASchermo_Click);
            // 
            // btnTlbAdattaAltezza
            // 
            this.btnTlbAdattaAltezza.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbAdattaAltezza.Image")));
            this.btnTlbAdattaAltezza.Name = "btnTlbAdattaAltezza";
            this.btnTlbAdattaAltezza.Text = "commandBarButton1";
            this.btnTlbAdattaAltezza.Click += new System.EventHandler(this.btnAdattaAltezza_Click);
            // 
            // btnTlbAdattaSchermoLarghezza
            // 
            this.btnTlbAdattaSchermoLarghezza.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbAdattaSchermoLarghezza.Image")));
            this.btnTlbAdattaSchermoLarghezza.Name = "btnTlbAdattaSchermoLarghezza";
            this.btnTlbAdattaSchermoLarghezza.Text = "commandBarButton1";
            this.btnTlbAdattaSchermoLarghezza.Click += new System.EventHandler(this.btnAdattaSchermoLarghezza_Click);
            // 
            // btnTlbZoomMeno
            // 
            this.btnTlbZoomMeno.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbZoomMeno.Image")));
            this.btnTlbZoomMeno.Name = "btnTlbZoomMeno";
            this.btnTlbZoomMeno.Text = "commandBarButton3";
            this.btnTlbZoomMeno.Click += new System.EventHandler(this.btnZoomMeno_Click);
            // 
            // btnTlbHostedItem
            // 
            this.btnTlbHostedItem.AutoSize = true;
            this.btnTlbHostedItem.MinSize = new System.Drawing.Size(120, 0);
            this.btnTlbHostedItem.Name = "btnTlbHostedItem";
            this.btnTlbHostedItem.Text = "commandBarHostItem1";
            // 
            // btnTlbZoomPiu
            // 
            this.btnTlbZoomPiu.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbZoomPiu.Image")));
            this.btnTlbZoomPiu.Name = "btnTlbZoomPiu";
            this.btnTlbZoomPiu.Text = "commandBarButton2";
            this.btnTlbZoomPiu.Click += new System.EventHandler(this.btnZoomPiu_Click);
            // 
            // txtTlbZoomValue
            // 
            this.txtTlbZoomValue.DisplayName = "commandBarTextBox1";
            this.txtTlbZoomValue.Name = "txtTlbZoomValue";
            this.txtTlbZoomValue.NullTextColor = System.Drawing.Color.FromArgb(((int)(((byte)(194)))), ((int)(((byte)(194)))), ((int)(((byte)(194)))));
            this.txtTlbZoomValue.Text = "100";
            this.txtTlbZoomValue.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtTlbZoomValue_KeyPress);
            this.txtTlbZoomValue.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtTlbZoomValue_TextChanging);
            // 
            // toolbarOperazioni
            // 
            this.toolbarOperazioni.AutoSize = true;
            this.toolbarOperazioni.DisplayName = "Operazioni";
            this.toolbarOperazioni.EnableDragging = false;
            this.toolbarOperazioni.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnTlbEsportaFile,
            this.btnTlbStampa,
            this.btnTlbApriPredefinito,
            this.btnTlbRuotaDx,
            this.btnTlbRuotaSx,
            this.btnTlbSpostaPaginaCorrente});
            this.toolbarOperazioni.Name = "toolbarOperazioni";
            this.toolbarOperazioni.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.toolbarOperazioni.StretchHorizontally = false;
            this.toolbarOperazioni.GetChildAt(2).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnTlbEsportaFile
            // 
            this.btnTlbEsportaFile.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbEsportaFile.Image")));
            this.btnTlbEsportaFile.Name = "btnTlbEsportaFile";
            this.btnTlbEsportaFile.Text = "commandBarButton1";
            this.btnTlbEsportaFile.Click += new System.EventHandler(this.btnEsportaFile_Click);
            // 
            // btnTlbStampa
            // 
            this.btnTlbStampa.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbStampa.Image")));
            this.btnTlbStampa.Name = "btnTlbStampa";
            this.btnTlbStampa.Text = "commandBarButton2";
            this.btnTlbStampa.Click += new System.EventHandler(this.btnStampa_Click);
            // 
            // btnTlbApriPredefinito
            // 
            this.btnTlbApriPredefinito.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbApriPredefinito.Image")));
            this.btnTlbApriPredefinito.Name = "btnTlbApriPredefinito";
            this.btnTlbApriPredefinito.Text = "commandBarButton4";
            this.btnTlbApriPredefinito.Click += new System.EventHandler(this.btnApriPredefinito_Click);
            // 
            // btnTlbRuotaDx
            // 
            this.btnTlbRuotaDx.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbRuotaDx.Image")));
            this.btnTlbRuotaDx.Name = "btnTlbRuotaDx";
            this.btnTlbRuotaDx.Text = "commandBarButton5";
            this.btnTlbRuotaDx.Click += new System.EventHandler(this.btnRuotaDx_Click);
            // 
            // btnTlbRuotaSx
            // 
            this.btnTlbRuotaSx.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbRuotaSx.Image")));
            this.btnTlbRuotaSx.Name = "btnTlbRuotaSx";
            this.btnTlbRuotaSx.Text = "commandBarButton6";
            this.btnTlbRuotaSx.Click += new System.EventHandler(this.btnRuotaSx_Click);
            // 
            // btnTlbSpostaPaginaCorrente
            // 
            this.btnTlbSpostaPaginaCorrente.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbSpostaPaginaCorrente.Image")));
            this.btnTlbSpostaPaginaCorrente.Name = "btnTlbSpostaPaginaCorrente";
            this.btnTlbSpostaPaginaCorrente.Text = "commandBarButton11";
            this.btnTlbSpostaPaginaCorrente.Click += new System.EventHandler(this.btnSpostaPaginaCorrente_Click);
            // 
            // toolbarPdf
            // 
            this.toolbarPdf.AutoSize = true;
            this.toolbarPdf.DisplayName = "PDF";
            this.toolbarPdf.EnableDragging = false;
            this.toolbarPdf.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnTlbAggiungiPagine,
            this.btnTlbCancellaPagine,
            this.btnTlbSpostaPagina,
            this.btnTlbSaltaPagina,
            this.btnTlbEliminaFile});
            this.toolbarPdf.Name = "toolbarPdf";
            this.toolbarPdf.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.toolbarPdf.StretchHorizontally = false;
            this.toolbarPdf.TextOrientation = System.Windows.Forms.Orientation.Horizontal;
            this.toolbarPdf.GetChildAt(2).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnTlbAggiungiPagine
            // 
            this.btnTlbAggiungiPagine.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbAggiungiPagine.Image")));
            this.btnTlbAggiungiPagine.Name = "btnTlbAggiungiPagine";
            this.btnTlbAggiungiPagine.Text = "commandBarButton7";
            this.btnTlbAggiungiPagine.Click += new System.EventHandler(this.btnAggiungiPagine_Click);
            // 
            // btnTlbCancellaPagine
            // 
            this.btnTlbCancellaPagine.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbCancellaPagine.Image")));
            this.btnTlbCancellaPagine.Name = "btnTlbCancellaPagine";
            this.btnTlbCancellaPagine.Text = "";
            this.btnTlbCancellaPagine.Click += new System.EventHandler(this.btnCancellaPagine_Click);
            // 
            // btnTlbSpostaPagina
            // 
            this.btnTlbSpostaPagina.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbSpostaPagina.Image")));
            this.btnTlbSpostaPagina.Name = "btnTlbSpostaPagina";
            this.btnTlbSpostaPagina.Text = "commandBarButton9";
            this.btnTlbSpostaPagina.Click += new System.EventHandler(this.btnSpostaPagina_Click);
            // 
            // btnTlbSaltaPagina
            // 
            this.btnTlbSaltaPagina.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbSaltaPagina.Image")));
            this.btnTlbSaltaPagina.Name = "btnTlbSaltaPagina";
            this.btnTlbSaltaPagina.Text = "commandBarButton10";
            this.btnTlbSaltaPagina.Click += new System.EventHandler(this.btnSaltaPagina_Click);
            // 
            // btnTlbEliminaFile
            // 
            this.btnTlbEliminaFile.Image = ((System.Drawing.Image)(resources.GetObject("btnTlbEliminaFile.Image")));
            this.btnTlbEliminaFile.Name = "btnTlbEliminaFile";
            this.btnTlbEliminaFile.Text = "commandBarButton12";
            this.btnTlbEliminaFile.Click += new System.EventHandler(this.btnEliminaFile_Click);
            // 
            // UserControlViewer_Base
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.radscInfo);
            this.Controls.Add(this.imageViewer1);
            this.Controls.Add(this.toolbarCm);
            this.Controls.Add(this.statusStrip1);
            this.Name = "UserControlViewer_Base";
            this.Size = new System.Drawing.Size(1074, 400);
            ((System.ComponentModel.ISupportInitialize)(this.radTxtTot)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radscInfo)).EndInit();
            this.radscInfo.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.lblMsg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.statusStrip1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.toolbarCm)).EndInit();
            this.imageInfoLabel.Click += this.btnInfoFile_Click;
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
