namespace TelerikWinFormGriglie {
    partial class frm_DataEntryDettaglio {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocData;
        private Telerik.WinControls.UI.RadLabel radLabel6;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocNum;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocTipo;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocCliente;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocClienteRagioneSociale;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadDropDownList ddlNumCampoDocSerie;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadPanel radPanel1;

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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DataEntryDettaglio));
            this.ddlNumCampoDocData = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocNum = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocTipo = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocCliente = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocClienteRagioneSociale = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.ddlNumCampoDocSerie = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocNum)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocCliente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocClienteRagioneSociale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocSerie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // ddlNumCampoDocData
            // 
            this.ddlNumCampoDocData.Location = new System.Drawing.Point(197, 156);
            this.ddlNumCampoDocData.Name = "ddlNumCampoDocData";
            this.ddlNumCampoDocData.Size = new System.Drawing.Size(462, 23);
            this.ddlNumCampoDocData.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocData.TabIndex = 6;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(12, 160);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(98, 19);
            this.radLabel6.TabIndex = 26;
            this.radLabel6.Text = "Campo doc Data";
            // 
            // ddlNumCampoDocNum
            // 
            this.ddlNumCampoDocNum.Location = new System.Drawing.Point(197, 127);
            this.ddlNumCampoDocNum.Name = "ddlNumCampoDocNum";
            this.ddlNumCampoDocNum.Size = new System.Drawing.Size(462, 23);
            this.ddlNumCampoDocNum.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocNum.TabIndex = 5;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 131);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(117, 19);
            this.radLabel1.TabIndex = 28;
            this.radLabel1.Text = "Campo doc Numero";
            // 
            // ddlNumCampoDocTipo
            // 
            this.ddlNumCampoDocTipo.Location = new System.Drawing.Point(197, 98);
            this.ddlNumCampoDocTipo.Name = "ddlNumCampoDocTipo";
            this.ddlNumCampoDocTipo.Size = new System.Drawing.Size(462, 23);
            this.ddlNumCampoDocTipo.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocTipo.TabIndex = 4;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 102);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(97, 19);
            this.radLabel2.TabIndex = 30;
            this.radLabel2.Text = "Campo doc Tipo";
            // 
            // ddlNumCampoDocCliente
            // 
            this.ddlNumCampoDocCliente.Location = new System.Drawing.Point(197, 69);
            this.ddlNumCampoDocCliente.Name = "ddlNumCampoDocCliente";
            this.ddlNumCampoDocCliente.Size = new System.Drawing.Size(462, 23);
            this.ddlNumCampoDocCliente.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocCliente.TabIndex = 3;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 73);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(110, 19);
            this.radLabel3.TabIndex = 32;
            this.radLabel3.Text = "Campo doc Cliente";
            // 
            // ddlNumCampoDocClienteRagioneSociale
            // 
            this.ddlNumCampoDocClienteRagioneSociale.Location = new System.Drawing.Point(197, 40);
            this.ddlNumCampoDocClienteRagioneSociale.Name = "ddlNumCampoDocClienteRagioneSociale";
            this.ddlNumCampoDocClienteRagioneSociale.Size = new System.Drawing.Size(463, 23);
            this.ddlNumCampoDocClienteRagioneSociale.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocClienteRagioneSociale.TabIndex = 2;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 44);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(179, 19);
            this.radLabel4.TabIndex = 34;
            this.radLabel4.Text = "Campo doc Rag. Sociale Cliente";
            // 
            // ddlNumCampoDocSerie
            // 
            this.ddlNumCampoDocSerie.Location = new System.Drawing.Point(197, 11);
            this.ddlNumCampoDocSerie.Name = "ddlNumCampoDocSerie";
            this.ddlNumCampoDocSerie.Size = new System.Drawing.Size(462, 23);
            this.ddlNumCampoDocSerie.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None;
            this.ddlNumCampoDocSerie.TabIndex = 1;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(12, 15);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(99, 19);
            this.radLabel5.TabIndex = 36;
            this.radLabel5.Text = "Campo doc Serie";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 38;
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
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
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
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.ddlNumCampoDocSerie);
            this.radPanel1.Controls.Add(this.radLabel5);
            this.radPanel1.Controls.Add(this.ddlNumCampoDocClienteRagioneSociale);
            this.radPanel1.Controls.Add(this.radLabel4);
            this.radPanel1.Controls.Add(this.ddlNumCampoDocCliente);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.ddlNumCampoDocTipo);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.ddlNumCampoDocNum);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.ddlNumCampoDocData);
            this.radPanel1.Controls.Add(this.radLabel6);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 317);
            this.radPanel1.TabIndex = 39;
            // 
            // frm_DataEntryDettaglio
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenuMetadato);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_DataEntryDettaglio";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Mappatura tipo documento - dettaglio";
            this.Load += new System.EventHandler(this.frm_DataEntryDettaglio_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocNum)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocCliente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocClienteRagioneSociale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNumCampoDocSerie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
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
