namespace TelerikWinFormGriglie
{
    partial class FrmWF_EditNote
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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

        #region Codice generato da Progettazione componenti

        /// <summary>
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare
        /// il contenuto di questo metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_EditNote));
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.panel1 = new Telerik.WinControls.UI.RadPanel();
            this.rpwNote = new Telerik.WinControls.UI.RadPageView();
            this.pwDateUtente = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.lblDateTime1 = new Telerik.WinControls.UI.RadLabel();
            this.lblDateTime2 = new Telerik.WinControls.UI.RadLabel();
            this.dtDateTime1 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.dtDateTime2 = new Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
            this.pwNoteUtente = new Telerik.WinControls.UI.RadPageViewPage();
            this.pwNoteUtente2 = new Telerik.WinControls.UI.RadPageViewPage();
            this.txtNote2 = new Telerik.WinControls.UI.RadTextBox();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel1)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rpwNote)).BeginInit();
            this.rpwNote.SuspendLayout();
            this.pwDateUtente.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDateTime1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDateTime2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDateTime1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDateTime2)).BeginInit();
            this.pwNoteUtente.SuspendLayout();
            this.pwNoteUtente2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtNote
            // 
            this.txtNote.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNote.Location = new System.Drawing.Point(0, 0);
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            // 
            // 
            // 
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(680, 276);
            this.txtNote.TabIndex = 7;
            this.txtNote.TabStop = false;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 6;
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
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElimina});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.rpwNote);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 50);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(692, 317);
            this.panel1.TabIndex = 8;
            // 
            // rpwNote
            // 
            this.rpwNote.Controls.Add(this.pwDateUtente);
            this.rpwNote.Controls.Add(this.pwNoteUtente);
            this.rpwNote.Controls.Add(this.pwNoteUtente2);
            this.rpwNote.DefaultPage = this.pwDateUtente;
            this.rpwNote.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rpwNote.Location = new System.Drawing.Point(0, 0);
            this.rpwNote.Name = "rpwNote";
            this.rpwNote.SelectedPage = this.pwDateUtente;
            this.rpwNote.Size = new System.Drawing.Size(692, 317);
            this.rpwNote.TabIndex = 8;
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.rpwNote.GetChildAt(0))).StripButtons = ~Telerik.WinControls.UI.StripViewButtons.None;
            // 
            // pwDateUtente
            // 
            this.pwDateUtente.Controls.Add(this.radGroupBox1);
            this.pwDateUtente.ItemSize = new System.Drawing.SizeF(40F, 29F);
            this.pwDateUtente.Location = new System.Drawing.Point(6, 35);
            this.pwDateUtente.Name = "pwDateUtente";
            this.pwDateUtente.Size = new System.Drawing.Size(680, 276);
            this.pwDateUtente.Text = "Date";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.radGroupBox1.Controls.Add(this.lblDateTime1);
            this.radGroupBox1.Controls.Add(this.lblDateTime2);
            this.radGroupBox1.Controls.Add(this.dtDateTime1);
            this.radGroupBox1.Controls.Add(this.dtDateTime2);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Campi personalizzati";
            this.radGroupBox1.Location = new System.Drawing.Point(6, 3);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(668, 121);
            this.radGroupBox1.TabIndex = 2;
            this.radGroupBox1.Text = "Campi personalizzati";
            // 
            // lblDateTime1
            // 
            this.lblDateTime1.AutoSize = false;
            this.lblDateTime1.Location = new System.Drawing.Point(23, 35);
            this.lblDateTime1.Name = "lblDateTime1";
            this.lblDateTime1.Size = new System.Drawing.Size(104, 19);
            this.lblDateTime1.TabIndex = 2;
            this.lblDateTime1.Text = "Data Utente 1";
            // 
            // lblDateTime2
            // 
            this.lblDateTime2.AutoSize = false;
            this.lblDateTime2.Location = new System.Drawing.Point(23, 64);
            this.lblDateTime2.Name = "lblDateTime2";
            this.lblDateTime2.Size = new System.Drawing.Size(104, 19);
            this.lblDateTime2.TabIndex = 3;
            this.lblDateTime2.Text = "Data Utente 2";
            // 
            // dtDateTime1
            // 
            this.dtDateTime1.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDateTime1.CustomFormat = "dd/MM/yyyy";
            this.dtDateTime1.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDateTime1.Location = new System.Drawing.Point(133, 31);
            this.dtDateTime1.Name = "dtDateTime1";
            this.dtDateTime1.Size = new System.Drawing.Size(164, 23);
            this.dtDateTime1.TabIndex = 0;
            this.dtDateTime1.TabStop = false;
            this.dtDateTime1.Text = "01/09/2020";
            this.dtDateTime1.Value = new System.DateTime(2020, 9, 1, 0, 0, 0, 0);
            // 
            // dtDateTime2
            // 
            this.dtDateTime2.CalendarSize = new System.Drawing.Size(290, 320);
            this.dtDateTime2.CustomFormat = "dd/MM/yyyy";
            this.dtDateTime2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtDateTime2.Location = new System.Drawing.Point(133, 60);
            this.dtDateTime2.Name = "dtDateTime2";
            this.dtDateTime2.Size = new System.Drawing.Size(164, 23);
            this.dtDateTime2.TabIndex = 1;
            this.dtDateTime2.TabStop = false;
            this.dtDateTime2.Text = "01/09/2020";
            this.dtDateTime2.Value = new System.DateTime(2020, 9, 1, 0, 0, 0, 0);
            // 
            // pwNoteUtente
            // 
            this.pwNoteUtente.Controls.Add(this.txtNote);
            this.pwNoteUtente.ItemSize = new System.Drawing.SizeF(42F, 29F);
            this.pwNoteUtente.Location = new System.Drawing.Point(6, 35);
            this.pwNoteUtente.Name = "pwNoteUtente";
            this.pwNoteUtente.Size = new System.Drawing.Size(680, 276);
            this.pwNoteUtente.Text = "Note";
            // 
            // pwNoteUtente2
            // 
            this.pwNoteUtente2.Controls.Add(this.txtNote2);
            this.pwNoteUtente2.ItemSize = new System.Drawing.SizeF(52F, 29F);
            this.pwNoteUtente2.Location = new System.Drawing.Point(6, 35);
            this.pwNoteUtente2.Name = "pwNoteUtente2";
            this.pwNoteUtente2.Size = new System.Drawing.Size(680, 276);
            this.pwNoteUtente2.Text = "Note 2";
            // 
            // txtNote2
            // 
            this.txtNote2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNote2.Location = new System.Drawing.Point(0, 0);
            this.txtNote2.Multiline = true;
            this.txtNote2.Name = "txtNote2";
            // 
            // 
            // 
            this.txtNote2.RootElement.StretchVertically = true;
            this.txtNote2.Size = new System.Drawing.Size(680, 276);
            this.txtNote2.TabIndex = 8;
            this.txtNote2.TabStop = false;
            // 
            // FrmWF_EditNote
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.radMenu);
            this.Name = "FrmWF_EditNote";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Edit campi aggiuntivi";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_EditNote_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_EditNote_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.panel1)).EndInit();
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.rpwNote)).EndInit();
            this.rpwNote.ResumeLayout(false);
            this.pwDateUtente.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblDateTime1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDateTime2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDateTime1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDateTime2)).EndInit();
            this.pwNoteUtente.ResumeLayout(false);
            this.pwNoteUtente.PerformLayout();
            this.pwNoteUtente2.ResumeLayout(false);
            this.pwNoteUtente2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadTextBox txtNote;

        private Telerik.WinControls.UI.RadMenu radMenu;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadPanel panel1;
        private Telerik.WinControls.UI.RadPageView rpwNote;
        private Telerik.WinControls.UI.RadPageViewPage pwNoteUtente;
        private Telerik.WinControls.UI.RadPageViewPage pwNoteUtente2;
        private Telerik.WinControls.UI.RadTextBox txtNote2;
        private Telerik.WinControls.UI.RadPageViewPage pwDateUtente;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadLabel lblDateTime1;
        private Telerik.WinControls.UI.RadLabel lblDateTime2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDateTime1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtDateTime2;
    }
}
