using BusinessObject = Lanveren.BusinessObject;

namespace TelerikWinFormGriglie.Visualizzatore
{
    partial class UC_Filtro
    {
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadPanel panel;
        private BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtMaster2;
        private BusinessObject.Utilities.VELTADEX_RadDateTimePicker dtMaster;
        private Telerik.WinControls.UI.RadTextBox txtMaster2;
        private Telerik.WinControls.UI.RadDropDownList cmbMaster2;
        private Telerik.WinControls.UI.RadTextBox txtMaster;
        private Telerik.WinControls.UI.RadDropDownList cmbMaster;
        private Telerik.WinControls.UI.RadLabel lblMaster;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadButton btnMaster2;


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
			Telerik.WinControls.UI.RadListDataItem radListDataItem1 = new Telerik.WinControls.UI.RadListDataItem();
			this.panel = new Telerik.WinControls.UI.RadPanel();
			this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
			this.btnMaster = new Telerik.WinControls.UI.RadButton();
			this.dtMaster2 = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
			this.dtMaster = new BusinessObject.Utilities.VELTADEX_RadDateTimePicker();
			this.txtMaster2 = new Telerik.WinControls.UI.RadTextBox();
			this.cmbMaster2 = new Telerik.WinControls.UI.RadDropDownList();
			this.txtMaster = new Telerik.WinControls.UI.RadTextBox();
			this.cmbMaster = new Telerik.WinControls.UI.RadDropDownList();
			this.lblMaster = new Telerik.WinControls.UI.RadLabel();
			((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
			this.panel.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtMaster2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbMaster2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.txtMaster)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbMaster)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblMaster)).BeginInit();
			this.SuspendLayout();
			// 
			// panel
			// 
			this.panel.AutoScroll = true;
			this.panel.Controls.Add(this.btnMaster2);
			this.panel.Controls.Add(this.btnMaster);
			this.panel.Controls.Add(this.dtMaster2);
			this.panel.Controls.Add(this.dtMaster);
			this.panel.Controls.Add(this.txtMaster2);
			this.panel.Controls.Add(this.cmbMaster2);
			this.panel.Controls.Add(this.txtMaster);
			this.panel.Controls.Add(this.cmbMaster);
			this.panel.Controls.Add(this.lblMaster);
			this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel.Location = new System.Drawing.Point(0, 0);
			this.panel.Name = "panel";
			this.panel.ShowItemToolTips = false;
			this.panel.Size = new System.Drawing.Size(660, 51);
			this.panel.TabIndex = 13;
			this.panel.UseCompatibleTextRendering = false;
			((Telerik.WinControls.Primitives.BorderPrimitive)this.panel.GetChildAt(0).GetChildAt(1)).SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None;
			((Telerik.WinControls.Primitives.BorderPrimitive)this.panel.GetChildAt(0).GetChildAt(1)).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
			// 
			// btnMaster2
			// 
			this.btnMaster2.Location = new System.Drawing.Point(625, 11);
			this.btnMaster2.Name = "btnMaster2";
			this.btnMaster2.Size = new System.Drawing.Size(23, 23);
			this.btnMaster2.TabIndex = 20;
			this.btnMaster2.Text = "...";
			this.btnMaster2.Visible = false;
			// 
			// btnMaster
			// 
			this.btnMaster.Location = new System.Drawing.Point(394, 11);
			this.btnMaster.Name = "btnMaster";
			this.btnMaster.Size = new System.Drawing.Size(23, 23);
			this.btnMaster.TabIndex = 19;
			this.btnMaster.Text = "...";
			this.btnMaster.Visible = false;
			// 
			// dtMaster2
			// 
			this.dtMaster2.CalendarSize = new System.Drawing.Size(290, 320);
			this.dtMaster2.CustomFormat = "dd/MM/yyyy";
			this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.dtMaster2.Location = new System.Drawing.Point(476, 12);
			this.dtMaster2.Name = "dtMaster2";
			this.dtMaster2.Size = new System.Drawing.Size(143, 23);
			this.dtMaster2.TabIndex = 18;
			this.dtMaster2.TabStop = false;
			this.dtMaster2.Text = "21/04/2020";
			this.dtMaster2.Value = new System.DateTime(2020, 4, 21, 14, 43, 52, 250);
			this.dtMaster2.Visible = false;
			// 
			// dtMaster
			// 
			this.dtMaster.CalendarSize = new System.Drawing.Size(290, 320);
			this.dtMaster.CustomFormat = "dd/MM/yyyy";
			this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
			this.dtMaster.Location = new System.Drawing.Point(245, 12);
			this.dtMaster.Name = "dtMaster";
			this.dtMaster.Size = new System.Drawing.Size(143, 23);
			this.dtMaster.TabIndex = 17;
			this.dtMaster.TabStop = false;
			this.dtMaster.Text = "21/04/2020";
			this.dtMaster.Value = new System.DateTime(2020, 4, 21, 14, 43, 52, 256);
			this.dtMaster.Visible = false;
			this.dtMaster.ValueChanged += new System.EventHandler(this.dtMaster_ValueChanged);
			// 
			// txtMaster2
			// 
			this.txtMaster2.Location = new System.Drawing.Point(476, 12);
			this.txtMaster2.Name = "txtMaster2";
			this.txtMaster2.Size = new System.Drawing.Size(143, 23);
			this.txtMaster2.TabIndex = 16;
			this.txtMaster2.Visible = false;
			// 
			// cmbMaster2
			// 
			radListDataItem1.Text = "a";
			this.cmbMaster2.Items.Add(radListDataItem1);
			this.cmbMaster2.Location = new System.Drawing.Point(424, 12);
			this.cmbMaster2.Name = "cmbMaster2";
			this.cmbMaster2.Size = new System.Drawing.Size(46, 23);
			this.cmbMaster2.TabIndex = 15;
			this.cmbMaster2.Visible = false;
			// 
			// txtMaster
			// 
			this.txtMaster.Location = new System.Drawing.Point(245, 12);
			this.txtMaster.Name = "txtMaster";
			this.txtMaster.Size = new System.Drawing.Size(143, 23);
			this.txtMaster.TabIndex = 14;
			this.txtMaster.Visible = false;
			// 
			// cmbMaster
			// 
			this.cmbMaster.Location = new System.Drawing.Point(139, 12);
			this.cmbMaster.Name = "cmbMaster";
			this.cmbMaster.Size = new System.Drawing.Size(100, 23);
			this.cmbMaster.TabIndex = 13;
			this.cmbMaster.Visible = false;
			// 
			// lblMaster
			// 
			this.lblMaster.AutoSize = false;
			this.lblMaster.Location = new System.Drawing.Point(3, 14);
			this.lblMaster.Name = "lblMaster";
			this.lblMaster.Size = new System.Drawing.Size(130, 21);
			this.lblMaster.TabIndex = 12;
			this.lblMaster.Text = "label1";
			this.lblMaster.Visible = false;
			// 
			// UC_Filtro
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.AutoScrollMargin = new System.Drawing.Size(10, 10);
			this.AutoSize = true;
			this.Controls.Add(this.panel);
			this.Name = "UC_Filtro";
			this.Size = new System.Drawing.Size(660, 51);
			((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
			this.panel.ResumeLayout(false);
			this.panel.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtMaster2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbMaster2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.txtMaster)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbMaster)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblMaster)).EndInit();
			this.ResumeLayout(false);

        }


    }
}
