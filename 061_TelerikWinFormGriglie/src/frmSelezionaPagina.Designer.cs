namespace TelerikWinFormGriglie
{
    partial class frmSelezionaPagina
    {
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadRadioButton optUltimaPagina;
        private Telerik.WinControls.UI.RadRadioButton optPaginaDopo;
        private Telerik.WinControls.UI.RadRadioButton optPrimaPagina;
        private Telerik.WinControls.UI.RadTextBox txtPagina;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadButton btnConferma;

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
            this.optUltimaPagina = new Telerik.WinControls.UI.RadRadioButton();
            this.optPaginaDopo = new Telerik.WinControls.UI.RadRadioButton();
            this.optPrimaPagina = new Telerik.WinControls.UI.RadRadioButton();
            this.txtPagina = new Telerik.WinControls.UI.RadTextBox();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.optUltimaPagina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optPaginaDopo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optPrimaPagina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPagina)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // optUltimaPagina
            // 
            this.optUltimaPagina.Location = new System.Drawing.Point(12, 76);
            this.optUltimaPagina.Name = "optUltimaPagina";
            this.optUltimaPagina.Size = new System.Drawing.Size(97, 19);
            this.optUltimaPagina.TabIndex = 103;
            this.optUltimaPagina.Text = "Ultima Pagina";
            // 
            // optPaginaDopo
            // 
            this.optPaginaDopo.Location = new System.Drawing.Point(12, 49);
            this.optPaginaDopo.Name = "optPaginaDopo";
            this.optPaginaDopo.Size = new System.Drawing.Size(134, 19);
            this.optPaginaDopo.TabIndex = 101;
            this.optPaginaDopo.Text = "Inserire dopo pagina";
            // 
            // optPrimaPagina
            // 
            this.optPrimaPagina.CheckState = System.Windows.Forms.CheckState.Checked;
            this.optPrimaPagina.Location = new System.Drawing.Point(12, 22);
            this.optPrimaPagina.Name = "optPrimaPagina";
            this.optPrimaPagina.Size = new System.Drawing.Size(93, 19);
            this.optPrimaPagina.TabIndex = 100;
            this.optPrimaPagina.Text = "Prima pagina";
            this.optPrimaPagina.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // txtPagina
            // 
            this.txtPagina.Location = new System.Drawing.Point(152, 45);
            this.txtPagina.MaxLength = 0;
            this.txtPagina.Name = "txtPagina";
            this.txtPagina.Size = new System.Drawing.Size(100, 23);
            this.txtPagina.TabIndex = 102;
            this.txtPagina.TabStop = false;
            this.txtPagina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(228, 133);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(100, 24);
            this.btnAnnulla.TabIndex = 105;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(122, 133);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(100, 24);
            this.btnConferma.TabIndex = 104;
            this.btnConferma.Text = "OK";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // frmSelezionaPagina
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(339, 169);
            this.Controls.Add(this.optUltimaPagina);
            this.Controls.Add(this.optPaginaDopo);
            this.Controls.Add(this.optPrimaPagina);
            this.Controls.Add(this.txtPagina);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.btnConferma);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSelezionaPagina";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Seleziona pagina";
            ((System.ComponentModel.ISupportInitialize)(this.optUltimaPagina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optPaginaDopo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optPrimaPagina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPagina)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
