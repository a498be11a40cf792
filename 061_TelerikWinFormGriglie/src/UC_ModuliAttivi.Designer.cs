using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    partial class UC_ModuliAttivi
    {
        /// <summary> 
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private RadGroupBox grpOpzioni;
        private RadLabel lblAbilitato;
        private RadLabel lblUtentiAcq;
        private RadLabel lblModuloDescr;
        private RadLabel lblModulo;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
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
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            this.grpOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.lblAbilitato = new Telerik.WinControls.UI.RadLabel();
            this.lblUtentiAcq = new Telerik.WinControls.UI.RadLabel();
            this.lblModuloDescr = new Telerik.WinControls.UI.RadLabel();
            this.lblModulo = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).BeginInit();
            this.grpOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblAbilitato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUtentiAcq)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblModuloDescr)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblModulo)).BeginInit();
            this.SuspendLayout();
            // 
            // grpOpzioni
            // 
            this.grpOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpOpzioni.Controls.Add(this.lblAbilitato);
            this.grpOpzioni.Controls.Add(this.lblUtentiAcq);
            this.grpOpzioni.Controls.Add(this.lblModuloDescr);
            this.grpOpzioni.Controls.Add(this.lblModulo);
            this.grpOpzioni.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpOpzioni.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpOpzioni.HeaderText = "";
            this.grpOpzioni.Location = new System.Drawing.Point(0, 0);
            this.grpOpzioni.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.Name = "grpOpzioni";
            // 
            // 
            // 
            this.grpOpzioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.Size = new System.Drawing.Size(760, 134);
            this.grpOpzioni.TabIndex = 24;
            // 
            // lblAbilitato
            // 
            this.lblAbilitato.Location = new System.Drawing.Point(616, 21);
            this.lblAbilitato.Name = "lblAbilitato";
            this.lblAbilitato.Size = new System.Drawing.Size(53, 19);
            this.lblAbilitato.TabIndex = 5;
            this.lblAbilitato.Text = "Abilitato";
            // 
            // lblUtentiAcq
            // 
            this.lblUtentiAcq.Location = new System.Drawing.Point(470, 21);
            this.lblUtentiAcq.Name = "lblUtentiAcq";
            this.lblUtentiAcq.Size = new System.Drawing.Size(67, 19);
            this.lblUtentiAcq.TabIndex = 3;
            this.lblUtentiAcq.Text = "Utenti Acq.";
            // 
            // lblModuloDescr
            // 
            this.lblModuloDescr.Location = new System.Drawing.Point(134, 21);
            this.lblModuloDescr.Name = "lblModuloDescr";
            this.lblModuloDescr.Size = new System.Drawing.Size(69, 19);
            this.lblModuloDescr.TabIndex = 3;
            this.lblModuloDescr.Text = "Descrizione";
            // 
            // lblModulo
            // 
            this.lblModulo.Location = new System.Drawing.Point(28, 22);
            this.lblModulo.Name = "lblModulo";
            this.lblModulo.Size = new System.Drawing.Size(49, 19);
            this.lblModulo.TabIndex = 2;
            this.lblModulo.Text = "Modulo";
            // 
            // UC_ModuliAttivi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.Controls.Add(this.grpOpzioni);
            this.Name = "UC_ModuliAttivi";
            this.Size = new System.Drawing.Size(760, 134);
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).EndInit();
            this.grpOpzioni.ResumeLayout(false);
            this.grpOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblAbilitato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblUtentiAcq)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblModuloDescr)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblModulo)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
