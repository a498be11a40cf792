namespace DraraNex
{
    partial class frmAggiornamenti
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAggiornamenti));
            this.lbStato = new System.Windows.Forms.Label();
            this.pbProgresso = new System.Windows.Forms.ProgressBar();
            this.cmdAggiorna = new System.Windows.Forms.Button();
            this.cmdEsci = new System.Windows.Forms.Button();
            this.lblServer = new System.Windows.Forms.Label();
            this.lblClient = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // lbStato
            // 
            this.lbStato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lbStato.Location = new System.Drawing.Point(12, 9);
            this.lbStato.Name = "lbStato";
            this.lbStato.Size = new System.Drawing.Size(560, 24);
            this.lbStato.TabIndex = 0;
            this.lbStato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pbProgresso
            // 
            this.pbProgresso.Location = new System.Drawing.Point(11, 36);
            this.pbProgresso.Name = "pbProgresso";
            this.pbProgresso.Size = new System.Drawing.Size(561, 24);
            this.pbProgresso.TabIndex = 1;
            // 
            // cmdAggiorna
            // 
            this.cmdAggiorna.Location = new System.Drawing.Point(386, 132);
            this.cmdAggiorna.Name = "cmdAggiorna";
            this.cmdAggiorna.Size = new System.Drawing.Size(90, 24);
            this.cmdAggiorna.TabIndex = 6;
            this.cmdAggiorna.Text = "Aggiorna";
            this.cmdAggiorna.UseVisualStyleBackColor = true;
            this.cmdAggiorna.Click += new System.EventHandler(this.cmdAggiorna_Click);
            // 
            // cmdEsci
            // 
            this.cmdEsci.Location = new System.Drawing.Point(482, 132);
            this.cmdEsci.Name = "cmdEsci";
            this.cmdEsci.Size = new System.Drawing.Size(90, 24);
            this.cmdEsci.TabIndex = 7;
            this.cmdEsci.Text = "Annulla";
            this.cmdEsci.UseVisualStyleBackColor = true;
            this.cmdEsci.Click += new System.EventHandler(this.cmdEsci_Click);
            // 
            // lblServer
            // 
            this.lblServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblServer.Location = new System.Drawing.Point(15, 96);
            this.lblServer.Name = "lblServer";
            this.lblServer.Size = new System.Drawing.Size(80, 24);
            this.lblServer.TabIndex = 3;
            this.lblServer.Text = "99999";
            this.lblServer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblClient
            // 
            this.lblClient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblClient.Location = new System.Drawing.Point(101, 96);
            this.lblClient.Name = "lblClient";
            this.lblClient.Size = new System.Drawing.Size(80, 24);
            this.lblClient.TabIndex = 5;
            this.lblClient.Text = "99999";
            this.lblClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 77);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(39, 15);
            this.label1.TabIndex = 2;
            this.label1.Text = "Server";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(98, 77);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(22, 15);
            this.label2.TabIndex = 4;
            this.label2.Text = "PC";
            // 
            // frmAggiornamenti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(584, 168);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.lblClient);
            this.Controls.Add(this.lblServer);
            this.Controls.Add(this.cmdEsci);
            this.Controls.Add(this.cmdAggiorna);
            this.Controls.Add(this.pbProgresso);
            this.Controls.Add(this.lbStato);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmAggiornamenti";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Installazione degli aggiornamenti";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAggiornamenti_FormClosing);
            this.Load += new System.EventHandler(this.frmAggiornamenti_Load);
            this.Shown += new System.EventHandler(this.frmAggiornamenti_Shown);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lbStato;
        private System.Windows.Forms.ProgressBar pbProgresso;
        private System.Windows.Forms.Button cmdAggiorna;
        private System.Windows.Forms.Button cmdEsci;
        private System.Windows.Forms.Label lblServer;
        private System.Windows.Forms.Label lblClient;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
    }
}
