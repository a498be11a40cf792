namespace IntegrazioneBusinessFile
{
    partial class MenuBF : Microsoft.Office.Tools.Ribbon.RibbonBase
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public MenuBF() : base(Globals.Factory.GetRibbonFactory())
        {
            InitializeComponent();
        }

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
            Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher ribbonDialogLauncherImpl1 = this.Factory.CreateRibbonDialogLauncher();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MenuBF));
            this.tabBusFile = this.Factory.CreateRibbonTab();
            this.BusinessFile = this.Factory.CreateRibbonGroup();
            this.btnBusFile = this.Factory.CreateRibbonButton();
            this.tabBusFile.SuspendLayout();
            this.BusinessFile.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabBusFile
            // 
            this.tabBusFile.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office;
            this.tabBusFile.Groups.Add(this.BusinessFile);
            this.tabBusFile.Label = "Business File";
            this.tabBusFile.Name = "tabBusFile";
            // 
            // BusinessFile
            // 
            this.BusinessFile.DialogLauncher = ribbonDialogLauncherImpl1;
            this.BusinessFile.Items.Add(this.btnBusFile);
            this.BusinessFile.Label = "Business File";
            this.BusinessFile.Name = "BusinessFile";
            // 
            // btnBusFile
            // 
            this.btnBusFile.Image = ((System.Drawing.Image)(resources.GetObject("btnBusFile.Image")));
            this.btnBusFile.Label = constCaptionIndicizza;
            this.btnBusFile.Name = "btnBusFile";
            this.btnBusFile.ShowImage = true;
            this.btnBusFile.SuperTip = "Premere per indicizzare l\'e-mail in Business File";
            this.btnBusFile.Click += new Microsoft.Office.Tools.Ribbon.RibbonControlEventHandler(this.btnBusFile_Click);
            // 
            // MenuBF
            // 
            this.Name = "MenuBF";
            this.RibbonType = "Microsoft.Outlook.Mail.Read";
            this.Tabs.Add(this.tabBusFile);
            this.Load += new Microsoft.Office.Tools.Ribbon.RibbonUIEventHandler(this.MenuBF_Load);
            this.tabBusFile.ResumeLayout(false);
            this.tabBusFile.PerformLayout();
            this.BusinessFile.ResumeLayout(false);
            this.BusinessFile.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
    }

    [System.Diagnostics.DebuggerNonUserCode]
    [System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "15.0.0.0")]
    internal sealed class ThisRibbonCollection : Microsoft.Office.Tools.Ribbon.RibbonCollectionBase
    {
        internal MenuBF MenuBF
        {
            get { return this.GetRibbon<MenuBF>(); }
        }

        internal ThisRibbonCollection(Microsoft.Office.Tools.Ribbon.RibbonFactory factory) : base(factory)
        {
        }

        internal ThisRibbonCollection this[Microsoft.Office.Interop.Outlook.Inspector inspector]
        {
            get { return this.GetRibbonContextCollection<ThisRibbonCollection>(inspector); }
        }

        internal ThisRibbonCollection this[Microsoft.Office.Interop.Outlook.Explorer explorer]
        {
            get { return this.GetRibbonContextCollection<ThisRibbonCollection>(explorer); }
        }
    }
}
