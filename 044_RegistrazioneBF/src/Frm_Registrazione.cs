/*
 * Activates a license for this machine. On load the form makes sure a database connection exists,
 * giving the user one chance to fix the connection parameters, then shows the machine name and
 * hardware id from ClsSecurity and sets up the file picker for .dat files. Salva calls LeggiFile
 * in write mode, which stores the license in the database. Info licenza calls LeggiFile in
 * read-only mode and shows the result in a separate window. exitCode passes the outcome back to
 * Program.Main after the form closes.
 */
using System;
using System.Windows.Forms;
using VELTADEX_Utility = Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace RegistrazioneBF
{
    public partial class Frm_Registrazione : VELTADEX_Utility.VELTADEX_RadForm
    {
        /// <summary>
        /// Program.Main reads this after Application.Run returns and uses it as the process exit
        /// code. It starts at 1, and only FormClosing changes it, setting 0.
        /// </summary>
        public int exitCode = 1;

        public Frm_Registrazione()
        {
            InitializeComponent();
        }
        private void Frm_Registrazione_Load(object sender, EventArgs e)
        {
            ClsFramework.senderFramework = this;

            //Lavoro sulla stringa di connessione al db
            if (ClsFramework.CreaConnessioneAlDb(true) == false)
            {
                // The connection gets exactly one retry, after the user has been able to edit the
                // parameters in this modal dialog.
                Frm_ParametriConnessione frm = new Frm_ParametriConnessione();
                frm.ShowDialog();
                //Verifico anche al secondo tentativo se non si è riusciti a connettere il db
                if (ClsFramework.CreaConnessioneAlDb(true) == false)
                {
                    frm.Dispose();
                    Application.Exit();
                }                
                frm.Dispose();
            }       
            
            // This ClsSecurity instance is disposed as soon as both values are read; LeggiFile
            // creates its own.
            using (ClsSecurity objSicurezza = new ClsSecurity(this))
            {
                this.edNomeComputer.Text = objSicurezza.GetNomeMacchina();
                this.edIdMacchina.Text = objSicurezza.GetHardwareId();
            }

            // With ReadOnly set, the path can only be filled through the dialog. FilterIndex is
            // 1-based, so 1 selects the .dat entry.
            this.edFileLicenza.DialogType = Telerik.WinControls.UI.BrowseEditorDialogType.OpenFileDialog;
            this.edFileLicenza.ReadOnly = true;
            var openFileDialog = (OpenFileDialog)edFileLicenza.Dialog;
            openFileDialog.Title = "Seleziona il file della licenza";
            openFileDialog.Filter = "Licenze files (*.dat)|*.dat|All files (*.*)|*.*";
            openFileDialog.FilterIndex = 1;
        }
        private void Frm_Registrazione_FormClosing(object sender, FormClosingEventArgs e)
        {                    
            // Both Chiudi (Form.Close) and the window's close box report UserClosing and give 0.
            // The Application.Exit call after a successful save reports ApplicationExitCall, so
            // exitCode stays 1.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                exitCode = 0;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        private void BtnElabora_Click(object sender, EventArgs e)
        {
            // A non-null result means the license was read and written to the database. On any
            // failure a message has already been shown and the form stays open for another try.
            ClsDatiLicenza datilicenza = LeggiFile(true);
            if (datilicenza != null)
            {
                Application.Exit();
            }
        }

        /// <summary>
        /// Checks the chosen path, reads the license file through ClsSecurity and returns its data,
        /// or null after reporting the problem. With bScriviDB true it also writes the license to
        /// the database and, for a new database, converts the password. With false, a failed read
        /// returns null with no message box.
        /// </summary>
        private ClsDatiLicenza LeggiFile(bool bScriviDB)
        {
            bool bAggiornaDB = false;
            double versDB = 0;
            // Any exception from the version lookup is swallowed. versDB then stays 0 and is
            // treated the same as a new database.
            try
            {
                ClsFramework.TrovaVersioneDatabase(out versDB);
            }
            catch
            {
            }

            if (versDB == 0)//ovvero il database è nuovo
            {
                bAggiornaDB = true;
            }
            
            // A null, empty or blank path such as "  " is rejected before any file access.
            if (this.edFileLicenza.Value == null || (this.edFileLicenza.Value != null && this.edFileLicenza.Value.Trim().Length == 0))
            {
                VELTADEX_Utility.Utility.ClsException.GestException(VELTADEX_Utility.Utility.enumErrore.MOTIVATION_EMPTY);
                return null;
            }

            if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(this.edFileLicenza.Value, false) == false)
            {
                VELTADEX_Utility.Utility.ClsException.GestException(VELTADEX_Utility.Utility.enumErrore.LicenseFilesNotFound, VELTADEX_Utility.Utility.enumErrorType.MsgBox);
                return null;
            }


            using (ClsSecurity objSicurezza = new ClsSecurity(this))
            {
                if (objSicurezza.LeggiLicenzaDaFile(this.edFileLicenza.Value) == true)
                {
                    if (bScriviDB == true)
                    {
                        if (objSicurezza.ScriviLicenzaSuDB() == false)
                        {
                            VELTADEX_Utility.Utility.ClsException.GestException(VELTADEX_Utility.Utility.enumErrore.LicenseReady, VELTADEX_Utility.Utility.enumErrorType.MsgBox);
                            return null;

                        }

                        // If password conversion fails, the failure is only logged. The license
                        // stays written and its data is still returned.
                        if (bAggiornaDB == true)
                        {
                            string strMsgErr = "";
                            string strPwd = "";
                            if (ClsGDPR_Helper.ConvertiPwd(ref strPwd, ref strMsgErr) == false)
                            {
                                VELTADEX_Utility.Utility.ClsException.GestException(strMsgErr, VELTADEX_Utility.Utility.enumErrorType.LogFile, "LeggiFile");
                            }
                        }
                        VELTADEX_Utility.Utility.ClsException.GestException(VELTADEX_Utility.Utility.enumErrore.InformationNecessaryApply, VELTADEX_Utility.Utility.enumErrorType.LogFile);
                    }
                }
                else
                {
                    if (bScriviDB == true)
                    {
                        VELTADEX_Utility.Utility.ClsException.GestException(VELTADEX_Utility.Utility.enumErrore.GetDeclaredLicenseFailed, VELTADEX_Utility.Utility.enumErrorType.MsgBox);
                    }
                    return null;
                }
                // Read-only mode reaches this straight after a successful read. Write mode reaches
                // it only after the database write has succeeded.
                return objSicurezza.GetdatiLicenza();
            }
        }

        private void BtnInfoLicenza_Click(object sender, EventArgs e)
        {
            try
            {
                // Only a null path is skipped silently. An empty one goes on to LeggiFile, which
                // reports it.
                if (edFileLicenza.Value != null)
                {
                    ClsSecurity.InizializzaFramework();

                    ClsDatiLicenza datilicenzaExt = this.LeggiFile(false);
                    if (datilicenzaExt == null)
                    {
                        return;
                    }

                    // The info window is opened non-modally and receives the license data just
                    // read from the file.
                    InformazioniProdotto.Frm_Info F = new InformazioniProdotto.Frm_Info();
                    F.datiLicenzaExt = datilicenzaExt;
                    F.WindowState = FormWindowState.Normal;
                    F.StartPosition = FormStartPosition.CenterScreen;
                    F.Show();
                }
            }
            catch (Exception ex)
            {
                // Any exception is shown in a message box with its full text and the handler's
                // name.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.MsgBox, "BtnInfoLicenza_Click");
            }
        }
    }
}
