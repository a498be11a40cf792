namespace TelerikWinFormGriglie
{
    partial class frmConfiguraNsoCartelle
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

        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfiguraNsoCartelle));
            this.gbConfigurazioneCartelle = new Telerik.WinControls.UI.RadGroupBox();
            this.edCartellaLog = new Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor();
            this.lblPathCartella_Log = new Telerik.WinControls.UI.RadLabel();
            this.edCartellaOutErr = new Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor();
            this.edCartellaOut = new Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor();
            this.edCartellaInput = new Telerik.WinControls.UI.RadBrowseEditor();
            this.txtDescrizioneCartelle = new Telerik.WinControls.UI.RadTextBox();
            this.lblDescrizioneCartelle = new Telerik.WinControls.UI.RadLabel();
            this.lblPathCartella_In = new Telerik.WinControls.UI.RadLabel();
            this.lblPathCartella_Out = new Telerik.WinControls.UI.RadLabel();
            this.lblPathCartella_Out_Err = new Telerik.WinControls.UI.RadLabel();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.mnuNsoConfigurazioneCartelle = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.gbConfigurazioneCartelle)).BeginInit();
            this.gbConfigurazioneCartelle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaLog)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Log)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaOutErr)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaOut)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInput)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneCartelle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDescrizioneCartelle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_In)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Out)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Out_Err)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.mnuNsoConfigurazioneCartelle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // gbConfigurazioneCartelle
            // 
            this.gbConfigurazioneCartelle.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.gbConfigurazioneCartelle.Controls.Add(this.edCartellaLog);
            this.gbConfigurazioneCartelle.Controls.Add(this.lblPathCartella_Log);
            this.gbConfigurazioneCartelle.Controls.Add(this.edCartellaOutErr);
            this.gbConfigurazioneCartelle.Controls.Add(this.edCartellaOut);
            this.gbConfigurazioneCartelle.Controls.Add(this.edCartellaInput);
            this.gbConfigurazioneCartelle.Controls.Add(this.txtDescrizioneCartelle);
            this.gbConfigurazioneCartelle.Controls.Add(this.lblDescrizioneCartelle);
            this.gbConfigurazioneCartelle.Controls.Add(this.lblPathCartella_In);
            this.gbConfigurazioneCartelle.Controls.Add(this.lblPathCartella_Out);
            this.gbConfigurazioneCartelle.Controls.Add(this.lblPathCartella_Out_Err);
            this.gbConfigurazioneCartelle.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.gbConfigurazioneCartelle.HeaderText = "Cartelle di lavoro";
            this.gbConfigurazioneCartelle.Location = new System.Drawing.Point(8, 6);
            this.gbConfigurazioneCartelle.Name = "gbConfigurazioneCartelle";
            this.gbConfigurazioneCartelle.Size = new System.Drawing.Size(572, 299);
            this.gbConfigurazioneCartelle.TabIndex = 0;
            this.gbConfigurazioneCartelle.Text = "Cartelle di lavoro";
            // 
            // edCartellaLog
            // 
            this.edCartellaLog.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
            this.edCartellaLog.Location = new System.Drawing.Point(150, 136);
            this.edCartellaLog.Name = "edCartellaLog";
            this.edCartellaLog.ReadOnly = false;
            this.edCartellaLog.Size = new System.Drawing.Size(404, 22);
            this.edCartellaLog.TabIndex = 10;
            this.edCartellaLog.Click += new System.EventHandler(this.edCartellaLog_Click);
            // 
            // lblPathCartella_Log
            // 
            this.lblPathCartella_Log.Location = new System.Drawing.Point(13, 139);
            this.lblPathCartella_Log.Name = "lblPathCartella_Log";
            this.lblPathCartella_Log.Size = new System.Drawing.Size(69, 19);
            this.lblPathCartella_Log.TabIndex = 9;
            this.lblPathCartella_Log.Text = "Cartella log";
            // 
            // edCartellaOutErr
            // 
            this.edCartellaOutErr.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
            this.edCartellaOutErr.Location = new System.Drawing.Point(150, 108);
            this.edCartellaOutErr.Name = "edCartellaOutErr";
            this.edCartellaOutErr.ReadOnly = false;
            this.edCartellaOutErr.Size = new System.Drawing.Size(404, 22);
            this.edCartellaOutErr.TabIndex = 8;
            this.edCartellaOutErr.Click += new System.EventHandler(this.edCartellaOutErr_Click);
            // 
            // edCartellaOut
            // 
            this.edCartellaOut.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
            this.edCartellaOut.Location = new System.Drawing.Point(150, 80);
            this.edCartellaOut.Name = "edCartellaOut";
            this.edCartellaOut.ReadOnly = false;
            this.edCartellaOut.Size = new System.Drawing.Size(404, 22);
            this.edCartellaOut.TabIndex = 6;
            this.edCartellaOut.Click += new System.EventHandler(this.edCartellaOut_Click);
            // 
            // edCartellaInput
            // 
            this.edCartellaInput.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.FolderBrowserDialog;
            this.edCartellaInput.Location = new System.Drawing.Point(150, 52);
            this.edCartellaInput.Name = "edCartellaInput";
            this.edCartellaInput.ReadOnly = false;
            this.edCartellaInput.Size = new System.Drawing.Size(404, 22);
            this.edCartellaInput.TabIndex = 4;
            this.edCartellaInput.Click += new System.EventHandler(this.edCartellaInput_Click);
            // 
            // txtDescrizioneCartelle
            // 
            this.txtDescrizioneCartelle.Location = new System.Drawing.Point(150, 23);
            this.txtDescrizioneCartelle.MaxLength = 255;
            this.txtDescrizioneCartelle.Name = "txtDescrizioneCartelle";
            this.txtDescrizioneCartelle.Size = new System.Drawing.Size(404, 23);
            this.txtDescrizioneCartelle.TabIndex = 2;
            // 
            // lblDescrizioneCartelle
            // 
            this.lblDescrizioneCartelle.Location = new System.Drawing.Point(13, 27);
            this.lblDescrizioneCartelle.Name = "lblDescrizioneCartelle";
            this.lblDescrizioneCartelle.Size = new System.Drawing.Size(69, 19);
            this.lblDescrizioneCartelle.TabIndex = 1;
            this.lblDescrizioneCartelle.Text = "Descrizione";
            // 
            // lblPathCartella_In
            // 
            this.lblPathCartella_In.Location = new System.Drawing.Point(13, 55);
            this.lblPathCartella_In.Name = "lblPathCartella_In";
            this.lblPathCartella_In.Size = new System.Drawing.Size(99, 19);
            this.lblPathCartella_In.TabIndex = 3;
            this.lblPathCartella_In.Text = "Cartella sorgente";
            // 
            // lblPathCartella_Out
            // 
            this.lblPathCartella_Out.Location = new System.Drawing.Point(13, 83);
            this.lblPathCartella_Out.Name = "lblPathCartella_Out";
            this.lblPathCartella_Out.Size = new System.Drawing.Size(120, 19);
            this.lblPathCartella_Out.TabIndex = 5;
            this.lblPathCartella_Out.Text = "Cartella destinazione";
            // 
            // lblPathCartella_Out_Err
            // 
            this.lblPathCartella_Out_Err.Location = new System.Drawing.Point(13, 111);
            this.lblPathCartella_Out_Err.Name = "lblPathCartella_Out_Err";
            this.lblPathCartella_Out_Err.Size = new System.Drawing.Size(90, 19);
            this.lblPathCartella_Out_Err.TabIndex = 7;
            this.lblPathCartella_Out_Err.Text = "Cartella scartati";
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.DropDownHeaderImage = ((System.Drawing.Image)(resources.GetObject("btnSalva.DropDownHeaderImage")));
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.gbConfigurazioneCartelle);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(592, 317);
            this.radPanel1.TabIndex = 17;
            // 
            // mnuNsoConfigurazioneCartelle
            // 
            this.mnuNsoConfigurazioneCartelle.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.mnuNsoConfigurazioneCartelle.Location = new System.Drawing.Point(0, 0);
            this.mnuNsoConfigurazioneCartelle.Name = "mnuNsoConfigurazioneCartelle";
            this.mnuNsoConfigurazioneCartelle.Size = new System.Drawing.Size(592, 50);
            this.mnuNsoConfigurazioneCartelle.TabIndex = 2;
            // 
            // frmConfiguraNsoCartelle
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(592, 367);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.mnuNsoConfigurazioneCartelle);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmConfiguraNsoCartelle";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "NSO configurazione cartelle";
            this.Load += new System.EventHandler(this.frmConfiguraNsoPec_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gbConfigurazioneCartelle)).EndInit();
            this.gbConfigurazioneCartelle.ResumeLayout(false);
            this.gbConfigurazioneCartelle.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaLog)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Log)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaOutErr)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaOut)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.edCartellaInput)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneCartelle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDescrizioneCartelle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_In)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Out)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblPathCartella_Out_Err)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.mnuNsoConfigurazioneCartelle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadGroupBox gbConfigurazioneCartelle;
        private Telerik.WinControls.UI.RadLabel lblDescrizioneCartelle;
        private Telerik.WinControls.UI.RadLabel lblPathCartella_In;
        private Telerik.WinControls.UI.RadLabel lblPathCartella_Out;
        private Telerik.WinControls.UI.RadLabel lblPathCartella_Out_Err;
        private Telerik.WinControls.UI.RadTextBox txtDescrizioneCartelle;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenu mnuNsoConfigurazioneCartelle;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadLabel lblPathCartella_Log;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor edCartellaLog;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor edCartellaOutErr;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadBrowserEditor edCartellaOut;
        private Telerik.WinControls.UI.RadBrowseEditor edCartellaInput;
    }
}
