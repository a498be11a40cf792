namespace TelerikWinFormGriglie
{
    partial class frm_DuplicaVisibilitaEstesa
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
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.cmb = new Telerik.WinControls.UI.RadDropDownList();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(12, 14);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(174, 19);
            this.lbl.TabIndex = 4;
            this.lbl.Text = "Seleziona gruppo destinazione";
            // 
            // cmb
            // 
            this.cmb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmb.Location = new System.Drawing.Point(192, 12);
            this.cmb.Name = "cmb";
            this.cmb.Size = new System.Drawing.Size(234, 23);
            this.cmb.TabIndex = 5;
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(336, 60);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 8;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(240, 60);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(90, 24);
            this.btnConferma.TabIndex = 7;
            this.btnConferma.Text = "Salva";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // frm_DuplicaVisibilitaEstesa
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(438, 96);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.lbl);
            this.Controls.Add(this.cmb);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Duplica visibilità estesa";
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmb)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadDropDownList cmb;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnConferma;
    }
}
