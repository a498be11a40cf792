/*
 * Shows the content held inside a signed or timestamped file in a Telerik form. The constructor
 * builds the controls, sets the localized texts and stores the file path and a working folder.
 * When the form loads, a file ending in .p7m or .tsd has its inner file extracted by
 * ClsHelperFirmati, opened as a stream and handed to the embedded viewer together with a short
 * text of file-system information. Any other extension leaves the viewer empty. The only menu
 * button closes the form.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using System.IO;
using Lanveren.BusinessObject;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public class frmVisualizzatoreFileFirmato : VELTADEX_RadForm
    {
        //---------------------------------------------------------------------------
        #region "Const"
        //---------------------------------------------------------------------------
        const String NomeClasse = "frmVisualizzatoreFileFirmato";
        //---------------------------------------------------------------------------
        #endregion

        //---------------------------------------------------------------------------
        #region "Dich"
        public string CodiceOrigine = "";
        #endregion

        //---------------------------------------------------------------------------
        #region "Variabili Globali"
        //---------------------------------------------------------------------------
        string PathFileLocale;
        string PathApp;
        //---------------------------------------------------------------------------
        #endregion

        //---------------------------------------------------------------------------
        #region "Controlli"
        private System.ComponentModel.IContainer components;
        private UserControlViewer_Base userControlViewer_Base1;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private VELTADEX_RadMenuItem btnEsci;
        #endregion

        //---------------------------------------------------------------------------
        #region "Constructors"
        public frmVisualizzatoreFileFirmato(string _PathFileLocale, string _PathApp)
        {
            // This must run before InitializeDesignComponent, because that method writes to
            // btnEsci, which only exists once the controls are built here.
            InitializeComponent();
            this.InitializeDesignComponent();

            // The paths are read only in the Load handler, which runs after the constructor, so
            // storing them last is enough.
            this.PathFileLocale = _PathFileLocale;
            this.PathApp = _PathApp;
        }
        #endregion
        //---------------------------------------------------------------------------
        #region "Metodi Public"

        /// <summary>
        /// This method initializes the design component.
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is put back in the finally block even when a message lookup throws.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Replaces the designer's fixed texts "Chiudi" and "Visualizza file firmato" with
                // the messages found under these keys.
                this.btnEsci.Text = GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805");

                this.Text = GetMsg("FC1E5EB0-D5E2-40B3-B085-F14706E2FA81");
            }
            catch (Exception ex)
            {
                // The error is reported and not rethrown, so the constructor still finishes and
                // the form keeps its designer texts.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        //========================================
        #region "Control Events"

        private void frmVisualizzatoreFileFirmato_Load(object sender, EventArgs e)
        {
            string Estensione = System.IO.Path.GetExtension(PathFileLocale);
            // The check is case-sensitive, so a file ending in ".P7M" falls through and nothing is
            // loaded.
            if (Estensione.Equals(".p7m") || Estensione.Equals(".tsd"))
            {
                string nomeFile = System.IO.Path.GetFileNameWithoutExtension(PathFileLocale);
                // Strips one more .p7m layer, so "a.pdf.p7m.tsd" gives "a.pdf.p7m" and then
                // "a.pdf", while "a.pdf.p7m" gives "a.pdf" in one step.
                if (System.IO.Path.GetExtension(nomeFile).Equals(".p7m"))
                {
                    nomeFile = System.IO.Path.GetFileNameWithoutExtension(nomeFile);
                }
                string FileTemp = System.IO.Path.Combine(PathApp, nomeFile);

                // The extracted file's path comes back through the out parameter and replaces the
                // value FileTemp held before.
                Lanveren.BusinessObject.GestoreFramework.ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(PathFileLocale, out FileTemp, Estensione, true, false);
                System.IO.Stream sStream = ClsGestoreFiles.GetStreamDaPathAbs(FileTemp, false, false);
                // The viewer's info text is the extracted file name, a line break, then the
                // file-system details of that file.
                string infoFile = System.IO.Path.GetFileName(FileTemp) + Environment.NewLine + ClsGestoreFiles.GetInfoFileSystem(FileTemp,false);
                // The toolbar flag is set before LoadFile so it is already in place when the
                // document is loaded.
                userControlViewer_Base1.AbilitaButtonToolbarVintaSoft = false;
                userControlViewer_Base1.LoadFile(FileTemp, sStream, System.IO.Path.GetFileName(FileTemp), infoFile);
            }
        }
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
       
        
        #endregion
        #endregion

        //---------------------------------------------------------------------------
        #region "Designer"
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The menu fills a 50-pixel strip at the top, and the viewer is docked to fill the rest.
        /// The Load handler that does the extraction is attached here.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmVisualizzatoreFileFirmato));
            this.userControlViewer_Base1 = new UserControlViewer_Base();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnEsci = new VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // userControlViewer_Base1
            // 
            this.userControlViewer_Base1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.userControlViewer_Base1.DocumentIsChanged = false;
            this.userControlViewer_Base1.Location = new System.Drawing.Point(0, 50);
            this.userControlViewer_Base1.Name = "userControlViewer_Base1";
            this.userControlViewer_Base1.SelectedPageIndex = 0;
            this.userControlViewer_Base1.Size = new System.Drawing.Size(692, 317);
            this.userControlViewer_Base1.TabIndex = 0;
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 40;
            // 
            // btnEsci
            // 
            this.btnEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Chiudi";
            this.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEsci.ToolTipText = "Chiudi";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // frmVisualizzatoreFileFirmato
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.userControlViewer_Base1);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Visualizza file firmato";
            this.Load += new System.EventHandler(this.frmVisualizzatoreFileFirmato_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion

    }
}
