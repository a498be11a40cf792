namespace TelerikWinFormGriglie
{
    partial class Frm_Seleziona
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
            this.pnl = new Telerik.WinControls.UI.RadPanel();
            this.radLabel1Desc = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtTipologia = new Telerik.WinControls.UI.RadTextBox();
            this.lblTipologia = new Telerik.WinControls.UI.RadLabel();
            this.lblRegistro = new Telerik.WinControls.UI.RadLabel();
            this.lblSerie = new Telerik.WinControls.UI.RadLabel();
            this.txtSerie = new Telerik.WinControls.UI.RadTextBox();
            this.txtRegistro = new Telerik.WinControls.UI.RadTextBox();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.cmb = new Telerik.WinControls.UI.RadDropDownList();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).BeginInit();
            this.pnl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1Desc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipologia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipologia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRegistro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSerie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRegistro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // pnl
            // 
            this.pnl.Controls.Add(this.radLabel1Desc);
            this.pnl.Controls.Add(this.radLabel1);
            this.pnl.Controls.Add(this.txtTipologia);
            this.pnl.Controls.Add(this.lblTipologia);
            this.pnl.Controls.Add(this.lblRegistro);
            this.pnl.Controls.Add(this.lblSerie);
            this.pnl.Controls.Add(this.txtSerie);
            this.pnl.Controls.Add(this.txtRegistro);
            this.pnl.Controls.Add(this.lbl);
            this.pnl.Controls.Add(this.btnAnnulla);
            this.pnl.Controls.Add(this.btnConferma);
            this.pnl.Controls.Add(this.cmb);
            this.pnl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl.Location = new System.Drawing.Point(0, 0);
            this.pnl.MinimumSize = new System.Drawing.Size(0, 100);
            this.pnl.Name = "pnl";
            this.pnl.RootElement.MinSize = new System.Drawing.Size(0, 100);
            this.pnl.Size = new System.Drawing.Size(505, 168);
            this.pnl.TabIndex = 13;
            // 
            // radLabel1Desc
            // 
            this.radLabel1Desc.Location = new System.Drawing.Point(182, 9);
            this.radLabel1Desc.Name = "radLabel1Desc";
            this.radLabel1Desc.Size = new System.Drawing.Size(42, 19);
            this.radLabel1Desc.TabIndex = 1;
            this.radLabel1Desc.Text = "Label1";
            this.radLabel1Desc.Visible = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 11);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(58, 19);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Seleziona";
            this.radLabel1.Visible = false;
            // 
            // txtTipologia
            // 
            this.txtTipologia.Location = new System.Drawing.Point(77, 63);
            this.txtTipologia.Name = "txtTipologia";
            this.txtTipologia.Size = new System.Drawing.Size(100, 23);
            this.txtTipologia.TabIndex = 5;
            this.txtTipologia.TabStop = false;
            this.txtTipologia.Visible = false;
            // 
            // lblTipologia
            // 
            this.lblTipologia.Location = new System.Drawing.Point(13, 67);
            this.lblTipologia.Name = "lblTipologia";
            this.lblTipologia.Size = new System.Drawing.Size(57, 19);
            this.lblTipologia.TabIndex = 4;
            this.lblTipologia.Text = "Tipologia";
            this.lblTipologia.Visible = false;
            // 
            // lblRegistro
            // 
            this.lblRegistro.Location = new System.Drawing.Point(258, 67);
            this.lblRegistro.Name = "lblRegistro";
            this.lblRegistro.Size = new System.Drawing.Size(52, 19);
            this.lblRegistro.TabIndex = 8;
            this.lblRegistro.Text = "Registro";
            this.lblRegistro.Visible = false;
            // 
            // lblSerie
            // 
            this.lblSerie.Location = new System.Drawing.Point(183, 67);
            this.lblSerie.Name = "lblSerie";
            this.lblSerie.Size = new System.Drawing.Size(33, 19);
            this.lblSerie.TabIndex = 6;
            this.lblSerie.Text = "Serie";
            this.lblSerie.Visible = false;
            // 
            // txtSerie
            // 
            this.txtSerie.Location = new System.Drawing.Point(222, 63);
            this.txtSerie.MaxLength = 3;
            this.txtSerie.Name = "txtSerie";
            this.txtSerie.Size = new System.Drawing.Size(30, 23);
            this.txtSerie.TabIndex = 7;
            this.txtSerie.TabStop = false;
            this.txtSerie.Visible = false;
            // 
            // txtRegistro
            // 
            this.txtRegistro.Location = new System.Drawing.Point(316, 63);
            this.txtRegistro.MaxLength = 10;
            this.txtRegistro.Name = "txtRegistro";
            this.txtRegistro.Size = new System.Drawing.Size(140, 23);
            this.txtRegistro.TabIndex = 9;
            this.txtRegistro.TabStop = false;
            this.txtRegistro.Visible = false;
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(12, 38);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(145, 19);
            this.lbl.TabIndex = 2;
            this.lbl.Text = "Seleziona modello utente";
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(403, 132);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 11;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(307, 132);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(90, 24);
            this.btnConferma.TabIndex = 10;
            this.btnConferma.Text = "OK";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // cmb
            // 
            this.cmb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmb.Location = new System.Drawing.Point(182, 34);
            this.cmb.Name = "cmb";
            this.cmb.Size = new System.Drawing.Size(273, 23);
            this.cmb.TabIndex = 3;
            // 
            // Frm_Seleziona
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(505, 168);
            this.Controls.Add(this.pnl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Frm_Seleziona";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Seleziona opzione";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Seleziona_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Seleziona_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).EndInit();
            this.pnl.ResumeLayout(false);
            this.pnl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1Desc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipologia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipologia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblRegistro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSerie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRegistro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        private Telerik.WinControls.UI.RadPanel pnl;
        private Telerik.WinControls.UI.RadDropDownList cmb;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadLabel lblRegistro;
        private Telerik.WinControls.UI.RadLabel lblSerie;
        private Telerik.WinControls.UI.RadTextBox txtSerie;
        private Telerik.WinControls.UI.RadTextBox txtRegistro;
        private Telerik.WinControls.UI.RadTextBox txtTipologia;
        private Telerik.WinControls.UI.RadLabel lblTipologia;
        private Telerik.WinControls.UI.RadLabel radLabel1Desc;
        private Telerik.WinControls.UI.RadLabel radLabel1;
    }
}
