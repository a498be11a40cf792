/*
 * Lets the user pick an XML configuration file and run the file-system attribute update on it. The
 * constructor builds the designer layout, then replaces its captions with localized messages
 * fetched by key. Elabora asks for confirmation and checks that the chosen path exists on disk. It
 * then hands that path to ClsAggiornaAttributiFileSystem as a one-item argument list, the same
 * shape as a command-line call, and opens the produced log file if there is one.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using System.Collections.Generic;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frm_AggiornaAttributiFS : VELTADEX_RadForm
    {
        public frm_AggiornaAttributiFS()
        {
            InitializeComponent();
            
            // Must follow InitializeComponent so the localized texts overwrite the designer
            // captions.
            InitializeDesignComponent();
        }

        private void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            
            try
            {
                radMenu.BeginInit();
                radMenu.EndInit();

                //Imposta le varie caption
                this.Text = GetMsg("4F6E010F-0FCA-4154-B5E1-A382BF0581E0"); //'Aggiorna attributi da file system'
                this.BtnElabora.Text = GetMsg("FE3C2844-59AB-49D2-ABEC-74FAEA004AB8"); //Elabora
                string msg = GetMsg("B74CEC57-0F1E-4632-8234-9D6238722BBF");
                // The fetched status message is used as a format string and filled with
                // ClsFramework.CodiceDitta.
                msg = string.Format(msg, ClsFramework.CodiceDitta);
                this.LblStatusStripMessage.Text = msg;

                this.radGroupBox2.Text = GetMsg("42AA7990-DDDE-4D76-B18F-2126E6DDF9B5");
                this.lblPathFileConfigurazione.Text = GetMsg("50F74992-FC9C-4190-B545-D43268DBC374");
            }
            catch (Exception ex)
            {
                // If any lookup fails, the error is reported and the remaining designer captions
                // stay as they were.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Restores the cursor on both the success path and the failure path.
                Cursor.Current = Cursors.Default;
            }
        }

        private void FormAggiornaAttributiFS_Load(object sender, EventArgs e)
        {
            
        }

        private void btnSfoglia_Click(object sender, EventArgs e)
        {
            try
            {
                // The filter is set on every click and limits the dialog to .xml files.
                openFileDialog1.Filter = "xml files (*.xml)|*.xml";
                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    this.txtPathFileConfigurazione.Text = openFileDialog1.FileName;
                    // Checked only after the user confirms the dialog with OK; cancelling leaves
                    // the previous path untouched.
                    if (txtPathFileConfigurazione.Text.Equals(string.Empty))
                    {
                        ClsException.GestException(enumErrore.ERR00746, enumErrorType.ATTENZIONE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSfoglia_Click");
            }
        }

        private void BtnElabora_Click_1(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Confirmation comes first; answering No returns before any validation or
                // processing.
                if (ClsMessaggioCustom.show(enumErrore.ERR02509, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                {
                    return;
                }

                //Se non è stato selezionato nessun file o se il file non esiste su disco mando un messaggio di errore
                if (txtPathFileConfigurazione.Text.Equals(string.Empty) || !ClsGestoreFiles.EsistenzaFile(txtPathFileConfigurazione.Text, false))
                {
                    // Resets the cursor before the error message appears, so the message is not
                    // shown under the wait cursor.
                    Cursor.Current = Cursors.Default;
                    ClsException.GestException(enumErrore.ERR02787, enumErrorType.ERRORE, new string[] { txtPathFileConfigurazione.Text });
                    return;
                }
                
                ClsAggiornaAttributiFileSystem clsAggiornaAttributiFS = new ClsAggiornaAttributiFileSystem();
                // The processor expects an argument array, here holding only the configuration
                // path, and logs the run as if it came from the command line.
                List<string> lstArgInput = new List<string>();
                lstArgInput.Add(txtPathFileConfigurazione.Text);
                clsAggiornaAttributiFS.ElaboraParametriInputAggiornaAttributiFS(lstArgInput.ToArray(), ClsStrutture.enumTipoProvenienzaLog.FromCommandLine);

                //Se c'è il file di log generato lo visualizzo
                if (!string.IsNullOrWhiteSpace(clsAggiornaAttributiFS.FileLogGenerato))
                {
                    //Mostro il file di log
                    frm_VisualizzaFile frm_VF = new frm_VisualizzaFile(clsAggiornaAttributiFS.FileLogGenerato);
                    frm_VF.SetText(this);
                    // Opened modeless with Show, so this form stays usable while the log is
                    // displayed.
                    frm_VF.Show();
                    frm_VF.Select();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BtnElabora_Click_1");
            }
            finally
            {
                // Resets the cursor even after a failure or an early return.
                Cursor.Current = Cursors.Default;
            }
        }

        private void BtnEsci_Click_1(object sender, EventArgs e)
        {
            // Closing the form is the only action of the Chiudi menu item.
            this.Close();
        }
    }
}
