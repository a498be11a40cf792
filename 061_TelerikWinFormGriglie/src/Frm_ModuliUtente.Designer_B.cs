/*
 * Builds the form's layout: a 50-pixel menu whose Salva and Chiudi items run btnSalva_Click and
 * btnEsci_Click, and the modules user control filling the space below it; Dispose releases the
 * designer container.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ModuliUtente
    {

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components;

        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadMenu radMenuMetadato;
        /// <summary>
        /// btnSalva_Click searches this control's children for each module's "txt{id}_1" and
        /// "chk{id}_5" controls.
        /// </summary>
        private UC_ModuliAttivi ucModuliAttivi1;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never assigns components, so it can still be null here.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Frm_ModuliUtente));
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radMenuMetadato = new RadMenu();
            this.ucModuliAttivi1 = new UC_ModuliAttivi();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += btnSalva_Click;
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += btnEsci_Click;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[]
            {
                this.btnSalva,
                this.btnChiudi
            });
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // ucModuliAttivi1
            // 
            this.ucModuliAttivi1.AutoSize = true;
            this.ucModuliAttivi1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ucModuliAttivi1.Location = new System.Drawing.Point(0, 50);
            this.ucModuliAttivi1.Name = "ucModuliAttivi1";
            this.ucModuliAttivi1.Size = new System.Drawing.Size(692, 417);
            this.ucModuliAttivi1.TabIndex = 0;
            // 
            // Frm_ModuliUtente
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.WhiteSmoke;
            this.ClientSize = new System.Drawing.Size(692, 467);
            this.Controls.Add(this.ucModuliAttivi1);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Moduli utente";
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
