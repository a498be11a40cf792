using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    partial class frm_FE_Consolle_EditNote
    {
        private IContainer components;
        private RadMenu radMenu;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnAnnulla;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadTextBox txtNote;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_Consolle_EditNote));
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnAnnulla,
            this.btnElimina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 4;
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
            // btnAnnulla
            // 
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Annulla";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Annulla";
            this.btnAnnulla.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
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
            // txtNote
            // 
            this.txtNote.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNote.Location = new System.Drawing.Point(0, 50);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(692, 317);
            this.txtNote.TabIndex = 5;
            this.txtNote.TabStop = false;
            // 
            // frm_FE_Consolle_EditNote
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.txtNote);
            this.Controls.Add(this.radMenu);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Fatture elettroniche consolle - note";
            this.Load += new System.EventHandler(this.frm_FE_Consolle_EditNote_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.FormClosed += this.frm_FE_Consolle_EditNote_FormClosed;
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
