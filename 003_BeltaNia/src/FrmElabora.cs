/*
 * Runs ngen.exe from a chosen .NET folder against a fixed list of executables in a chosen folder,
 * to install or uninstall their native images. On load, the form sets the language code, then
 * InitializeDesignComponent sets default options and paths, fills the assembly list and loads the
 * control texts. Clicking Avvia clears the log and calls Elabora. Elabora starts one hidden ngen
 * process per assembly, in list order, waits for each to exit, and hands the command line to
 * ScriviLog.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace BeltaNia
{
    public partial class FrmElabora : VELTADEX_RadForm
    {

        #region Dichiarazione/Definizioni

        /// <summary>
        /// File names only, not paths; Elabora prefixes each with the text of txtPathBusinessFile.
        /// The list is filled by InitializeDesignComponent, and its order is the processing order.
        /// </summary>
        public List<string> assemblies = new List<string>();

        public FrmElabora()
        {
            InitializeComponent();
        }
        #endregion
        #region Events
        private void FrmElabora_Load(object sender, EventArgs e)
        {
            // The language code is set before InitializeDesignComponent, which reads the control
            // texts through GetMsg.
            using (ClsSecurity sec = new ClsSecurity(null))
            {
                sec.ImpostaFrameworkCodLinguaFromRecentFile();
            }
            InitializeDesignComponent();
        }
        private void BtnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        // Events
        private void BtnAvvia_Click(object sender, EventArgs e)
        {
            // Elabora's finally block restores the default cursor, so it is not reset here.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            txtLogMultiRiga.Clear();
            Elabora();
        }
        #endregion

        #region Inizializzazioni

        public void InitializeDesignComponent()
        {
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                opInstall.IsChecked = true;
                ckQueue.Checked = false;
                ckNodependencies.Checked = false;
                opX86.IsChecked = true;
                // The defaults are the process working directory and the folder of the running
                // CLR. GetRuntimeDirectory ends with a directory separator, so Elabora can append
                // "ngen.exe" to it directly.
                txtPathBusinessFile.Text = System.IO.Directory.GetCurrentDirectory();
                txtPathCartellaFramework.Text = RuntimeEnvironment.GetRuntimeDirectory();
                txtLogMultiRiga.Clear();


                assemblies.Add("AdminTools.exe");
                assemblies.Add("AggiornaDatabase.exe");
                assemblies.Add("AggiornaTabelleBase.exe");
                assemblies.Add("ArchiviazioneBarcode.exe");
                assemblies.Add("ArchiviazioneFileSystem.exe");
                assemblies.Add("ArchiviazioneMail.exe");
                assemblies.Add("BFileConsole.exe");
                assemblies.Add("BFLive.exe");
                assemblies.Add("BusinessFile.exe");
                assemblies.Add("BusinessFile32.exe");
                assemblies.Add("CreaDatabase.exe");
                assemblies.Add("FEControllaNotificheConsole.exe");
                assemblies.Add("FEGateway.exe");
                assemblies.Add("IntegraBus.exe");
                assemblies.Add("IntegraBusDitte.exe");
                assemblies.Add("LinkDifferitoConsole.exe");
                assemblies.Add("VELTADEX_FEGateway_Cmd.exe");
                assemblies.Add("OutlookImpostazioni.exe");
                assemblies.Add("Registrazione.exe");
                assemblies.Add("SyncPec.exe");

                // Texts from GetMsg replace the designer's Italian captions. An exception here
                // skips the remaining steps and is reported as a warning.
                btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                btnAvvia.Text = GetMsg("2F1E6B0B-B08B-4576-9143-0FA9F5F1B28D");
                ckNodependencies.Text = GetMsg("4336ED7A-2010-41AF-9C3C-CFCDD52B4724");
                ckQueue.Text = GetMsg("057D2C7F-6E69-4ECA-B2C6-C7A276C1B48B");
                gbOpzioni.Text = GetMsg("69019C35-174A-485C-8513-3F5D138083DF");
                opInstall.Text = GetMsg("E93B9149-C6FD-4072-94CF-290558221C8F");
                opUninstall.Text = GetMsg("A648AA77-46D9-4BA2-BA9F-216EAC47CE09");
                radGroupBox1.Text = GetMsg("1B69607D-7741-4ECD-BD11-B997E9FA7384");
                radLabel1.Text = GetMsg("6E4181B8-1688-4CC2-B112-0675B8FD60FC");
                radLabel2.Text = GetMsg("46260478-E850-4E5E-B659-16FF48AD4524");
                radLabel3.Text = GetMsg("DED8CB08-8C02-4DAE-A6B9-10AC15284698");
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), enumErrorType.WarningMsg, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        #endregion

        #region Eventi/Metodi
        private void Elabora()
        {
            string installUninstall = string.Empty;
            string opzioni = string.Empty;
            string param_queue = " /queue:3";
            string param_nodependencies = " /NoDependencies";
            string comando = string.Empty;
            try
            {
                foreach (string assembly in assemblies)
                {
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                    var startInfo = new ProcessStartInfo();
                    startInfo.CreateNoWindow = true;
                    startInfo.UseShellExecute = false;
                    // Plain concatenation, so an edited folder path without a trailing backslash
                    // yields a wrong file name.
                    startInfo.FileName = txtPathCartellaFramework.Text + "ngen.exe";
                    startInfo.WindowStyle = ProcessWindowStyle.Hidden;

                    // Re-read on every pass. If neither option is checked, the verb keeps its
                    // previous value, which is empty on the first pass.
                    if (opInstall.IsChecked)
                    {
                        installUninstall = "install";
                    }
                    else if (opUninstall.IsChecked)
                    {
                        installUninstall = "uninstall";

                    }

                    // Cleared on each pass so the switches do not pile up from one assembly to the
                    // next. With both boxes checked the result is " /queue:3 /silent
                    // /NoDependencies /silent".
                    opzioni = string.Empty;
                    if (ckQueue.Checked)
                    {
                        opzioni = param_queue + " /silent";
                    }

                    if (ckNodependencies.Checked)
                    {
                        opzioni = opzioni + param_nodependencies + " /silent";
                    }
                    // With install, folder D:\Bin and Queue checked, this gives: install
                    // "D:\Bin\AdminTools.exe" /queue:3 /silent.
                    startInfo.Arguments = installUninstall + " \"" + txtPathBusinessFile.Text + @"\" + assembly + "\"" + opzioni;
                    // Each ngen run blocks the UI thread until it exits. If Process.Start throws,
                    // for example because ngen.exe is not found, the catch block reports it and
                    // the remaining assemblies are not processed.
                    using (Process exeProcess = Process.Start(startInfo))
                    {
                        exeProcess.WaitForExit();
                        comando = startInfo.FileName + " " + startInfo.Arguments;
                        ScriviLog(comando);
                    }
                }
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), enumErrorType.WarningMsg, "Elabora");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        private void ScriviLog(string comando)
        {
            // Each entry is a timestamp in the current culture format, followed by the command and
            // a blank line. DoEvents lets the text box repaint between runs, since Elabora keeps
            // the UI thread busy.
            txtLogMultiRiga.AppendText(DateTime.Now + " " + comando + Environment.NewLine + Environment.NewLine);
            // Refresh the text box so it will always be in sync with the buffer
            Application.DoEvents();
        }
        #endregion
    }
}
