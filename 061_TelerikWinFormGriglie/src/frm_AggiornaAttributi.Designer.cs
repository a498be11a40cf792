namespace TelerikWinFormGriglie
{
    partial class frm_AggiornaAttributi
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_AggiornaAttributi));
            this.txtRisultato = new Telerik.WinControls.UI.RadTextBox();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.cmbCambiaCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.lblCategoria = new Telerik.WinControls.UI.RadLabel();
            this.lblOggetto = new Telerik.WinControls.UI.RadLabel();
            this.cmbOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.lblAzienda = new Telerik.WinControls.UI.RadLabel();
            this.lblAziendaGestionale = new Telerik.WinControls.UI.RadLabel();
            this.lblDitta = new Telerik.WinControls.UI.RadLabel();
            this.lblDittagestionale = new Telerik.WinControls.UI.RadLabel();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.lblLog = new Telerik.WinControls.UI.RadLabel();
            this.radStatusStrip1 = new Telerik.WinControls.UI.RadStatusStrip();
            this.prBarElaborazione = new Telerik.WinControls.UI.RadProgressBarElement();
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCambiaCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAzienda)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaGestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDittagestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtRisultato
            // 
            this.txtRisultato.AutoScroll = true;
            this.txtRisultato.Location = new System.Drawing.Point(12, 152);
            this.txtRisultato.Multiline = true;
            this.txtRisultato.Name = "txtRisultato";
            this.txtRisultato.ReadOnly = true;
            this.txtRisultato.RootElement.StretchVertically = true;
            this.txtRisultato.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtRisultato.Size = new System.Drawing.Size(668, 168);
            this.txtRisultato.TabIndex = 5;
            this.txtRisultato.TabStop = false;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 7;
            // 
            // btnElabora
            // 
            this.btnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElabora.ToolTipText = "Elabora";
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // cmbCambiaCategoria
            // 
            this.cmbCambiaCategoria.Location = new System.Drawing.Point(125, 60);
            this.cmbCambiaCategoria.Name = "cmbCambiaCategoria";
            this.cmbCambiaCategoria.Size = new System.Drawing.Size(455, 23);
            this.cmbCambiaCategoria.TabIndex = 3;
            this.cmbCambiaCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCambiaCategoria_SelectedIndexChanged);
            // 
            // lblCategoria
            // 
            this.lblCategoria.Location = new System.Drawing.Point(12, 64);
            this.lblCategoria.Name = "lblCategoria";
            this.lblCategoria.Size = new System.Drawing.Size(59, 19);
            this.lblCategoria.TabIndex = 25;
            this.lblCategoria.Text = "Categoria";
            // 
            // lblOggetto
            // 
            this.lblOggetto.Location = new System.Drawing.Point(12, 93);
            this.lblOggetto.Name = "lblOggetto";
            this.lblOggetto.Size = new System.Drawing.Size(102, 19);
            this.lblOggetto.TabIndex = 27;
            this.lblOggetto.Text = "Oggetto Business";
            // 
            // cmbOggetto
            // 
            this.cmbOggetto.Location = new System.Drawing.Point(125, 89);
            this.cmbOggetto.Name = "cmbOggetto";
            this.cmbOggetto.Size = new System.Drawing.Size(455, 23);
            this.cmbOggetto.TabIndex = 4;
            // 
            // lblAzienda
            // 
            this.lblAzienda.Location = new System.Drawing.Point(12, 10);
            this.lblAzienda.Name = "lblAzienda";
            this.lblAzienda.Size = new System.Drawing.Size(100, 19);
            this.lblAzienda.TabIndex = 28;
            this.lblAzienda.Text = "Azienda Business";
            // 
            // lblAziendaGestionale
            // 
            this.lblAziendaGestionale.AutoSize = false;
            this.lblAziendaGestionale.Location = new System.Drawing.Point(125, 10);
            this.lblAziendaGestionale.Name = "lblAziendaGestionale";
            this.lblAziendaGestionale.Size = new System.Drawing.Size(455, 19);
            this.lblAziendaGestionale.TabIndex = 1;
            this.lblAziendaGestionale.Text = "Label1";
            // 
            // lblDitta
            // 
            this.lblDitta.Location = new System.Drawing.Point(12, 35);
            this.lblDitta.Name = "lblDitta";
            this.lblDitta.Size = new System.Drawing.Size(82, 19);
            this.lblDitta.TabIndex = 30;
            this.lblDitta.Text = "Ditta Business";
            // 
            // lblDittagestionale
            // 
            this.lblDittagestionale.AutoSize = false;
            this.lblDittagestionale.Location = new System.Drawing.Point(125, 35);
            this.lblDittagestionale.Name = "lblDittagestionale";
            this.lblDittagestionale.Size = new System.Drawing.Size(455, 19);
            this.lblDittagestionale.TabIndex = 2;
            this.lblDittagestionale.Text = "Label2";
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.lblLog);
            this.radPanel2.Controls.Add(this.radStatusStrip1);
            this.radPanel2.Controls.Add(this.txtRisultato);
            this.radPanel2.Controls.Add(this.lblDittagestionale);
            this.radPanel2.Controls.Add(this.lblDitta);
            this.radPanel2.Controls.Add(this.lblAzienda);
            this.radPanel2.Controls.Add(this.cmbCambiaCategoria);
            this.radPanel2.Controls.Add(this.lblOggetto);
            this.radPanel2.Controls.Add(this.lblAziendaGestionale);
            this.radPanel2.Controls.Add(this.cmbOggetto);
            this.radPanel2.Controls.Add(this.lblCategoria);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel2.Location = new System.Drawing.Point(0, 50);
            this.radPanel2.Name = "radPanel2";
            this.radPanel2.Size = new System.Drawing.Size(692, 357);
            this.radPanel2.TabIndex = 32;
            // 
            // lblLog
            // 
            this.lblLog.Location = new System.Drawing.Point(12, 127);
            this.lblLog.Name = "lblLog";
            this.lblLog.Size = new System.Drawing.Size(100, 19);
            this.lblLog.TabIndex = 35;
            this.lblLog.Text = "Log elaborazione";
            // 
            // radStatusStrip1
            // 
            this.radStatusStrip1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.prBarElaborazione});
            this.radStatusStrip1.Location = new System.Drawing.Point(0, 332);
            this.radStatusStrip1.Name = "radStatusStrip1";
            this.radStatusStrip1.Size = new System.Drawing.Size(692, 25);
            this.radStatusStrip1.TabIndex = 31;
            // 
            // prBarElaborazione
            // 
            this.prBarElaborazione.ClipDrawing = true;
            this.prBarElaborazione.DefaultSize = new System.Drawing.Size(50, 20);
            this.prBarElaborazione.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit;
            this.prBarElaborazione.DrawFill = true;
            this.prBarElaborazione.DrawText = false;
            this.prBarElaborazione.Name = "prBarElaborazione";
            this.prBarElaborazione.SeparatorColor1 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor2 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor3 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorColor4 = System.Drawing.Color.White;
            this.prBarElaborazione.SeparatorGradientAngle = 0;
            this.prBarElaborazione.SeparatorGradientPercentage1 = 0.4F;
            this.prBarElaborazione.SeparatorGradientPercentage2 = 0.6F;
            this.prBarElaborazione.SeparatorNumberOfColors = 2;
            this.radStatusStrip1.SetSpring(this.prBarElaborazione, false);
            this.prBarElaborazione.StepWidth = 14;
            this.prBarElaborazione.SweepAngle = 90;
            this.prBarElaborazione.Text = "";
            // 
            // frm_AggiornaAttributi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(692, 407);
            this.Controls.Add(this.radPanel2);
            this.Controls.Add(this.radMenu);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_AggiornaAttributi";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Aggiorna attributi da integrazione";
            this.Load += new System.EventHandler(this.frm_AggiornaAttributi_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtRisultato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCambiaCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAzienda)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAziendaGestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDittagestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radStatusStrip1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private Telerik.WinControls.UI.RadTextBox txtRisultato;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElabora;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadDropDownList cmbCambiaCategoria;
        private Telerik.WinControls.UI.RadLabel lblCategoria;
        private Telerik.WinControls.UI.RadLabel lblOggetto;
        private Telerik.WinControls.UI.RadDropDownList cmbOggetto;
        private Telerik.WinControls.UI.RadLabel lblAzienda;
        private Telerik.WinControls.UI.RadLabel lblAziendaGestionale;
        private Telerik.WinControls.UI.RadLabel lblDitta;
        private Telerik.WinControls.UI.RadLabel lblDittagestionale;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadStatusStrip radStatusStrip1;
        private Telerik.WinControls.UI.RadProgressBarElement prBarElaborazione;
        private Telerik.WinControls.UI.RadLabel lblLog;
    }
}
