#pragma warning disable 1591

namespace TelerikWinFormGriglie
{
    partial class UserControlDocumento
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.AttributiDocumento = new Telerik.WinControls.UI.RadPageView();
            this.viewDocumento = new Telerik.WinControls.UI.RadPageViewPage();
            this.viewSistema = new Telerik.WinControls.UI.RadPageViewPage();
            ((System.ComponentModel.ISupportInitialize)(this.AttributiDocumento)).BeginInit();
            this.AttributiDocumento.SuspendLayout();
            this.SuspendLayout();
            // 
            // AttributiDocumento
            // 
            this.AttributiDocumento.Controls.Add(this.viewDocumento);
            this.AttributiDocumento.Controls.Add(this.viewSistema);
            this.AttributiDocumento.DefaultPage = this.viewDocumento;
            this.AttributiDocumento.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AttributiDocumento.Location = new System.Drawing.Point(0, 0);
            this.AttributiDocumento.Name = "AttributiDocumento";
            // 
            // 
            // 
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.AttributiDocumento.GetChildAt(0))).StripButtons = Telerik.WinControls.UI.StripViewButtons.All;
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.AttributiDocumento.GetChildAt(0))).ItemFitMode = Telerik.WinControls.UI.StripViewItemFitMode.None;
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.AttributiDocumento.GetChildAt(0))).StripAlignment = Telerik.WinControls.UI.StripViewAlignment.Top;
            this.AttributiDocumento.SelectedPage = this.viewDocumento;
            this.AttributiDocumento.Size = new System.Drawing.Size(400, 400);
            this.AttributiDocumento.TabIndex = 4;
            // 
            // viewDocumento
            // 
            this.viewDocumento.AutoScroll = true;
            this.viewDocumento.ItemSize = new System.Drawing.SizeF(126F, 29F);
            this.viewDocumento.Location = new System.Drawing.Point(6, 35);
            this.viewDocumento.Name = "viewDocumento";
            this.viewDocumento.Size = new System.Drawing.Size(388, 359);
            this.viewDocumento.Text = "Attributi documento";
            this.viewDocumento.Scroll += new System.Windows.Forms.ScrollEventHandler(this.panel_Scroll);
            // 
            // viewSistema
            // 
            this.viewSistema.AutoScroll = true;
            this.viewSistema.ItemSize = new System.Drawing.SizeF(118F, 29F);
            this.viewSistema.Location = new System.Drawing.Point(6, 35);
            this.viewSistema.Name = "viewSistema";
            this.viewSistema.Size = new System.Drawing.Size(388, 359);
            this.viewSistema.Text = "Attributi di sistema";
            this.viewSistema.Scroll += new System.Windows.Forms.ScrollEventHandler(this.panel_Scroll);
            // 
            // UserControlDocumento
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoScroll = true;
            this.Controls.Add(this.AttributiDocumento);
            this.Name = "UserControlDocumento";
            this.Size = new System.Drawing.Size(400, 400);
            this.Resize += new System.EventHandler(this.UserControlDocumento_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.AttributiDocumento)).EndInit();
            this.AttributiDocumento.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadPageView AttributiDocumento;
        private Telerik.WinControls.UI.RadPageViewPage viewDocumento;
        private Telerik.WinControls.UI.RadPageViewPage viewSistema;
    }
}

#pragma warning restore 1591
