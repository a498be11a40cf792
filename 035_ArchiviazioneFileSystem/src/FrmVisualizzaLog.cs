using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.Primitives;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace ArchiviazioneFileSystem
{
    /// <summary>
    /// Form per visualizzare il file log
    /// </summary>
    public class frmVisualizzaLog : VELTADEX_RadForm
    {
        #region Variabili

        /// <summary>
        /// Starts empty and holds the last path given by the constructor or by FilePath.
        /// </summary>
        protected static string strFilePath = string.Empty;

        private Telerik.WinControls.UI.RadTextBox radTxFile;

        private System.ComponentModel.IContainer components = null;
        #endregion

        #region Const


        #endregion

        #region Find

        #endregion

        #region Proprieta

        /// <summary>
        /// Consente di impostare o recuperare il path del file
        /// per la visualizzazione
        /// </summary>
        public static string FilePath
        {
            set { strFilePath = value; }
            get { return strFilePath; }
        }
        #endregion

        #region Finestra

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="PathFile">Path del file da visualizzare</param>
        public frmVisualizzaLog(string PathFile)
        {
            // The path is kept in a static field, so it is shared by every instance and by the
            // static FilePath property; opening a second window overwrites the path seen by the
            // first.
            strFilePath = PathFile;

            // deve essere sempre presente, altrimenti non viene inizializzata la maschera
            InitializeComponent();

            InitializeDesignComponent();

            // Must run after InitializeComponent, because radTxFile is created there; it also
            // replaces the designer placeholder text.
            radTxFile.Text = ReadFile();

        }


        /// <summary>
        /// Inizializzo lo stile delle etichette del form
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // The title comes from a localized message; if lookup throws, the designer title
                // stays and the error goes to the application handler.
                this.Text = GetMsg("F28950E3-7406-4D1F-B4FD-8389C5B565A8");
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.APPLICATION, "InitializeDesignComponent");
            }
            finally
            {
                // Restores the cursor even when the lookup fails.
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

  
        #region METODI

        /// <summary>
        /// Verifica lo SctrollBox quando questo viene scrollato
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void radTxFile_Scroll(object sender, System.Windows.Forms.ScrollEventArgs e)
        {
            // Repaints the box on each scroll.
            radTxFile.Refresh();
        }

        /// <summary>
        /// Legge il file log archiviazione
        /// </summary>
        /// <returns></returns>
        private string ReadFile()
        {
            try
            {
                // Open the file using a stream reader.
                StreamReader srFile = new StreamReader(strFilePath);
                string testoFile = srFile.ReadToEnd();
                // Close is skipped when ReadToEnd throws, so the reader stays open until
                // collected.
                srFile.Close();
                return testoFile;
            }
            catch (Exception)
            {
                // Any failure (missing file, no access, null or empty path) yields an empty box
                // instead of an error, and nothing is logged.
                return string.Empty;
            }

        }


        #endregion

        #region Designer

        /// <summary>
        /// Libera le risorse in uso
        /// </summary>
        /// <param name="disposing">true se le risorse gestite devono essere eliminate</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Inizializza i controlli della maschera
        /// </summary>
        private void InitializeComponent()
        {
            this.radTxFile = new Telerik.WinControls.UI.RadTextBox();
            ((System.ComponentModel.ISupportInitialize)(this.radTxFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radTxFile
            // 
            this.radTxFile.AutoScroll = true;
            this.radTxFile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radTxFile.Location = new System.Drawing.Point(0, 0);
            this.radTxFile.Multiline = true;
            this.radTxFile.Name = "radTxFile";
            this.radTxFile.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 20);
            this.radTxFile.RootElement.StretchVertically = true;
            this.radTxFile.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.radTxFile.Size = new System.Drawing.Size(284, 261);
            this.radTxFile.TabIndex = 1;
            this.radTxFile.TabStop = false;
            this.radTxFile.Text = "radTbFile";
            this.radTxFile.Scroll += new System.Windows.Forms.ScrollEventHandler(this.radTxFile_Scroll);
            // 
            // frmVisualizzaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(284, 261);
            this.Controls.Add(this.radTxFile);
            this.Name = "frmVisualizzaLog";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Visualizza log";
            ((System.ComponentModel.ISupportInitialize)(this.radTxFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
