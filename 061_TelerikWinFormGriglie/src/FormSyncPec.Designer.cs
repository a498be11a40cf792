using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    partial class FormSyncPec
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormSyncPec));
            this.BtnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.OpPecFatturePassive = new Telerik.WinControls.UI.RadRadioButton();
            this.OpPecFattureAttive = new Telerik.WinControls.UI.RadRadioButton();
            this.StatusStrip = new Telerik.WinControls.UI.RadStatusStrip();
            this.LblStatusStripMessage = new Telerik.WinControls.UI.RadLabelElement();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.BtnElabora = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.BtnTestConnessioneImap = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.BtnPregressoFePassive = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.BtnEsci = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.LblNomeCartellaImap = new Telerik.WinControls.UI.RadLabel();
            this.opSpostaEmail = new Telerik.WinControls.UI.RadRadioButton();
            this.opEliminaEmail = new Telerik.WinControls.UI.RadRadioButton();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.BtnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFatturePassive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFattureAttive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LblNomeCartellaImap)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opSpostaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opEliminaEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // BtnAnnulla
            // 
            this.BtnAnnulla.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.BtnAnnulla.Location = new System.Drawing.Point(509, 138);
            this.BtnAnnulla.Name = "BtnAnnulla";
            this.BtnAnnulla.Size = new System.Drawing.Size(110, 24);
            this.BtnAnnulla.TabIndex = 7;
            this.BtnAnnulla.Text = "&Annulla";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.OpPecFatturePassive);
            this.radGroupBox2.Controls.Add(this.OpPecFattureAttive);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "Tipo elaborazione";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 16);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(233, 103);
            this.radGroupBox2.TabIndex = 0;
            this.radGroupBox2.Text = "Tipo elaborazione";
            // 
            // OpPecFatturePassive
            // 
            this.OpPecFatturePassive.Location = new System.Drawing.Point(19, 56);
            this.OpPecFatturePassive.Name = "OpPecFatturePassive";
            this.OpPecFatturePassive.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 56, 110, 18);
            this.OpPecFatturePassive.Size = new System.Drawing.Size(155, 19);
            this.OpPecFatturePassive.TabIndex = 2;
            this.OpPecFatturePassive.Text = "Notifiche Fatture Passive";
            // 
            // OpPecFattureAttive
            // 
            this.OpPecFattureAttive.Location = new System.Drawing.Point(19, 30);
            this.OpPecFattureAttive.Name = "OpPecFattureAttive";
            this.OpPecFattureAttive.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 30, 110, 18);
            this.OpPecFattureAttive.Size = new System.Drawing.Size(148, 19);
            this.OpPecFattureAttive.TabIndex = 1;
            this.OpPecFattureAttive.Text = "Notifiche Fatture Attive";
            // 
            // StatusStrip
            // 
            this.StatusStrip.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.LblStatusStripMessage});
            this.StatusStrip.Location = new System.Drawing.Point(0, 227);
            this.StatusStrip.Name = "StatusStrip";
            this.StatusStrip.Size = new System.Drawing.Size(631, 25);
            this.StatusStrip.TabIndex = 57;
            // 
            // LblStatusStripMessage
            // 
            this.LblStatusStripMessage.AutoSize = true;
            this.LblStatusStripMessage.Name = "LblStatusStripMessage";
            this.StatusStrip.SetSpring(this.LblStatusStripMessage, false);
            this.LblStatusStripMessage.Text = "Stato: nessuno";
            this.LblStatusStripMessage.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.LblStatusStripMessage.TextWrap = true;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnElabora,
            this.btnStrumenti,
            this.BtnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 24);
            this.radMenu.Size = new System.Drawing.Size(631, 50);
            this.radMenu.TabIndex = 54;
            // 
            // BtnElabora
            // 
            this.BtnElabora.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnElabora.Image = ((System.Drawing.Image)(resources.GetObject("BtnElabora.Image")));
            this.BtnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnElabora.Name = "BtnElabora";
            this.BtnElabora.PopupDirection = Telerik.WinControls.UI.RadDirection.Right;
            this.BtnElabora.Text = "Elabora";
            this.BtnElabora.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.BtnElabora.ToolTipText = "Elabora";
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.BtnTestConnessioneImap,
            this.BtnPregressoFePassive});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // BtnTestConnessioneImap
            // 
            this.BtnTestConnessioneImap.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnTestConnessioneImap.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnTestConnessioneImap.Image = null;
            this.BtnTestConnessioneImap.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.BtnTestConnessioneImap.Name = "BtnTestConnessioneImap";
            this.BtnTestConnessioneImap.Text = "Test della connessione";
            this.BtnTestConnessioneImap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.BtnTestConnessioneImap.ToolTipText = "Test della connessione";
            // 
            // BtnPregressoFePassive
            // 
            this.BtnPregressoFePassive.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnPregressoFePassive.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnPregressoFePassive.Image = null;
            this.BtnPregressoFePassive.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.BtnPregressoFePassive.Name = "BtnPregressoFePassive";
            this.BtnPregressoFePassive.Text = "Importa pregresso fe passive";
            this.BtnPregressoFePassive.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.BtnPregressoFePassive.ToolTipText = "Importa pregresso fe passive";
            // 
            // BtnEsci
            // 
            this.BtnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.BtnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.BtnEsci.Image = ((System.Drawing.Image)(resources.GetObject("BtnEsci.Image")));
            this.BtnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.BtnEsci.Name = "BtnEsci";
            this.BtnEsci.Tag = "Esci";
            this.BtnEsci.Text = "Chiudi";
            this.BtnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.BtnEsci.ToolTipText = "Chiudi";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.LblNomeCartellaImap);
            this.radGroupBox1.Controls.Add(this.opSpostaEmail);
            this.radGroupBox1.Controls.Add(this.opEliminaEmail);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "Operazioni su notifiche";
            this.radGroupBox1.Location = new System.Drawing.Point(251, 16);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(365, 103);
            this.radGroupBox1.TabIndex = 3;
            this.radGroupBox1.Text = "Operazioni su notifiche";
            // 
            // LblNomeCartellaImap
            // 
            this.LblNomeCartellaImap.Location = new System.Drawing.Point(193, 55);
            this.LblNomeCartellaImap.Name = "LblNomeCartellaImap";
            this.LblNomeCartellaImap.Size = new System.Drawing.Size(86, 19);
            this.LblNomeCartellaImap.TabIndex = 6;
            this.LblNomeCartellaImap.Text = "da configurare";
            // 
            // opSpostaEmail
            // 
            this.opSpostaEmail.Location = new System.Drawing.Point(19, 56);
            this.opSpostaEmail.Name = "opSpostaEmail";
            this.opSpostaEmail.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 56, 110, 18);
            this.opSpostaEmail.Size = new System.Drawing.Size(168, 19);
            this.opSpostaEmail.TabIndex = 5;
            this.opSpostaEmail.Text = "Sposta notifiche in cartella:";
            // 
            // opEliminaEmail
            // 
            this.opEliminaEmail.Location = new System.Drawing.Point(19, 30);
            this.opEliminaEmail.Name = "opEliminaEmail";
            this.opEliminaEmail.RootElement.ControlBounds = new System.Drawing.Rectangle(19, 30, 110, 18);
            this.opEliminaEmail.Size = new System.Drawing.Size(268, 19);
            this.opEliminaEmail.TabIndex = 4;
            this.opEliminaEmail.Text = "Elimina notifiche da server (sposta in Cestino)";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.radGroupBox2);
            this.radPanel1.Controls.Add(this.radGroupBox1);
            this.radPanel1.Controls.Add(this.BtnAnnulla);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(631, 177);
            this.radPanel1.TabIndex = 58;
            // 
            // FormSyncPec
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(631, 252);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.StatusStrip);
            this.Controls.Add(this.radMenu);
            this.Name = "FormSyncPec";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Sincronizza notifiche";
            ((System.ComponentModel.ISupportInitialize)(this.BtnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFatturePassive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.OpPecFattureAttive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.StatusStrip)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LblNomeCartellaImap)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opSpostaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opEliminaEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private VELTADEX_RadMenuItem BtnEsci;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private VELTADEX_RadMenuItem BtnElabora;
        private VELTADEX_RadMenuItem BtnTestConnessioneImap;
        private Telerik.WinControls.UI.RadRadioButton opSpostaEmail;
        private Telerik.WinControls.UI.RadRadioButton opEliminaEmail;
        private Telerik.WinControls.UI.RadStatusStrip StatusStrip;
        private Telerik.WinControls.UI.RadLabelElement LblStatusStripMessage;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadRadioButton OpPecFatturePassive;
        private Telerik.WinControls.UI.RadRadioButton OpPecFattureAttive;
        private Telerik.WinControls.UI.RadLabel LblNomeCartellaImap;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private VELTADEX_RadMenuItem BtnPregressoFePassive;
        private Telerik.WinControls.UI.RadButton BtnAnnulla;
        private VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadPanel radPanel1;
    }
}
