namespace TelerikWinFormGriglie
{
    partial class frm_SpezzaLotto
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtNumRecInLotto = new Telerik.WinControls.UI.RadTextBox();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.lblLotto = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumRecInLotto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLotto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtNumRecInLotto
            // 
            this.txtNumRecInLotto.Location = new System.Drawing.Point(196, 37);
            this.txtNumRecInLotto.MaxLength = 4;
            this.txtNumRecInLotto.Name = "txtNumRecInLotto";
            this.txtNumRecInLotto.Size = new System.Drawing.Size(74, 23);
            this.txtNumRecInLotto.TabIndex = 3;
            this.txtNumRecInLotto.TabStop = false;
            this.txtNumRecInLotto.Text = "9999";
            this.txtNumRecInLotto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtNumRecInLotto.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtNumRecInLotto_KeyPress);
            // 
            // btnConferma
            // 
            this.btnConferma.Location = new System.Drawing.Point(279, 81);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(90, 24);
            this.btnConferma.TabIndex = 4;
            this.btnConferma.Text = "Salva";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(375, 81);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(90, 24);
            this.btnAnnulla.TabIndex = 5;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 39);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(178, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Num. Documenti per ogni lotto";
            // 
            // lblLotto
            // 
            this.lblLotto.Location = new System.Drawing.Point(12, 12);
            this.lblLotto.Name = "lblLotto";
            this.lblLotto.Size = new System.Drawing.Size(457, 19);
            this.lblLotto.TabIndex = 0;
            this.lblLotto.Text = "Lotto: XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX";
            // 
            // frm_SpezzaLotto
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(481, 117);
            this.Controls.Add(this.lblLotto);
            this.Controls.Add(this.txtNumRecInLotto);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.radLabel1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_SpezzaLotto";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Spezza lotto";
            this.Load += new System.EventHandler(this.frm_SpezzaLotto_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtNumRecInLotto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLotto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadTextBox txtNumRecInLotto;
        private Telerik.WinControls.UI.RadButton btnConferma;
        private Telerik.WinControls.UI.RadButton btnAnnulla;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadLabel lblLotto;
    }
}
