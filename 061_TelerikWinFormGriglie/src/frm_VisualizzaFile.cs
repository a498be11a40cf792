/*
 * Opens a text file read-only in a monospace, non-wrapping box that fills the form and is titled
 * with the file name. The content is read once, in the constructor, with the system default
 * encoding; read errors are logged and leave the box empty.
 */
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Shows a text file (the log of an operation) read-only.
    /// </summary>
    public class frm_VisualizzaFile : VELTADEX_RadForm
    {
        private TextBox txtFile;

        public frm_VisualizzaFile(string pathFile)
        {
            this.txtFile = new TextBox { Name = "txtFile", Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new System.Drawing.Font(FontFamily(), 9F) };
            this.Controls.Add(this.txtFile);
            this.ClientSize = new System.Drawing.Size(800, 500);
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Name = "frm_VisualizzaFile";
            // The title is set before the existence check, so a missing file still shows its name
            // over an empty box.
            this.Text = Path.GetFileName(pathFile);
            try
            {
                // A null, empty or nonexistent path leaves the box empty without raising an error.
                if (!string.IsNullOrEmpty(pathFile) && File.Exists(pathFile))
                    this.txtFile.Text = File.ReadAllText(pathFile, Encoding.Default);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_VisualizzaFile");
            }
        }

        private static System.Drawing.FontFamily FontFamily() { return System.Drawing.FontFamily.GenericMonospace; }
    }
}
