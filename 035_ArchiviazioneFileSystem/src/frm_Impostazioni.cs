/*
 * Collects a source folder, a mapping file, a category and three options, then starts a bulk
 * archiving run. On load the form fills the category list, then restores the saved window size and
 * the last two paths, all stored per login through the recent-values object. Elabora checks its
 * inputs in a fixed order and calls the archiving routine synchronously. It then shows either the
 * returned log or a completion message, and stores both paths. Closing stores the window size
 * under the key that the next load reads.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace ArchiviazioneFileSystem
{
    public partial class frm_Impostazioni : VELTADEX_RadForm
    {
        #region Var
        /// <summary>
        /// Holds per-login saved values, used by Load, Elabora and FormClosed. The string keys must
        /// match between the read and write calls, or saved values are never found.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        #endregion

        #region Costruttore

        public frm_Impostazioni()
        {
            InitializeComponent();
            // Runs after InitializeComponent, so the localized texts and icons set here replace
            // the designer values instead of being reset by them.
            InitializeDesignComponent();
        }

        public void InitializeDesignComponent()
        {
            // The finally block restores the cursor even if a message lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Groups the menu item changes into one initialization pass.
                radMenu.BeginInit();

                btnElabora.Text = GetMsg("FE3C2844-59AB-49D2-ABEC-74FAEA004AB8"); //elabora
                btnElabora.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnElabora.TextImageRelation = TextImageRelation.ImageAboveText;
                btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                btnElabora.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnElabora.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");

                btnChiudi.Text = GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805"); //CHIUDI
                btnChiudi.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnChiudi.TextImageRelation = TextImageRelation.ImageAboveText;
                btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                btnChiudi.Image = ClsUtilityTelerik.GetResourceIcon("icon_chiudi_finestra");

                radMenu.EndInit();

                this.Text = GetMsg("C10BF279-AE95-4E59-A8A8-F45E255E3C95"); //Impostazioni
                this.chkMantieniFile.Text = GetMsg("5652FC54-3618-481C-8DBB-E5594ECE7112");
                this.lblIdMacchina.Text = GetMsg("E47CCACB-BEB8-4699-9BD4-2C26C056CC4D"); //Path sorgenti
                this.optAggiorna.Text = GetMsg("E59F6452-12F3-4E0B-9D1B-236200CDE71F"); //Aggiorna
                this.optArchivia.Text = GetMsg("01C2C2D3-7F77-4578-99E4-DDE63530DD79"); //Archivia
                this.optScartaSeNomeFileEsistente.Text = GetMsg("A47EC504-29C7-49EA-A8E8-25B955301F3C"); //Scarta se nome file esistente
                this.radLabel1.Text = GetMsg("D61CC592-871F-4C88-B404-91256527ECA3"); //Path file mappatura
                this.radLabel2.Text = GetMsg("134BEBBA-7215-45FA-A293-FABD53FAD72D"); //Categoria


            }
            catch (System.Exception ex)
            {
                // Only logged as informative, so the form still opens, showing whatever texts the
                // designer set.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRTYP_INFORMATIVO,
                                      "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }
        #endregion

        #region Eventi Form
        private void frm_Impostazioni_Load(object sender, EventArgs e)
        {
            try
            {
                TestaCategoria fCat = new TestaCategoria(this);
                cmbCategoria.DisplayMember = "Descrizione";
                cmbCategoria.ValueMember = "Codice";
                // Display and value members are set before the data source so the binding uses
                // them. Codice is the value that Elabora later parses as an integer.
                cmbCategoria.DataSource = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, null);

                int iWidth = 0;
                int iHeight = 0;
                string sLog = string.Empty;
                // Applies only when a size was saved earlier. Otherwise the designer client size
                // of 592 by 214 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }


                // A null result means nothing was saved, so the field stays empty.
                ClsRecent recent = rec.RecuperaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI");
                if (recent != null) txtPathSorgenti.Text = recent.Valore;

                recent = rec.RecuperaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_XML");
                if (recent != null) txtPathFileMappatura.Text = recent.Valore;

            }
            catch (System.Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRTYP_ERRORE,
                                      "frm_Impostazioni_Load");
            }
        }
        #endregion

        #region Eventi
        private void btnSelezionaFileXml_Click(object sender, EventArgs e)
        {

            try
            {

                OpenFileDialog ofd = new OpenFileDialog();
                ofd.Title = "Seleziona File di mappattura";
                // Two filter entries. FilterIndex is 1-based, so the XML entry is preselected.
                ofd.Filter = " (*.xml)|*.xml|All files (*.*)|*.*";
                ofd.FilterIndex = 1;
                ofd.RestoreDirectory = true;

                if (ofd.ShowDialog() == DialogResult.OK) txtPathFileMappatura.Text = ofd.FileName;

            }
            catch (System.Exception ex) 
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRTYP_INFORMATIVO, 
                       "btnSelezionaFileXml_Click"); 
            }
        }

        private void btnSelezionaPathSorgenti_Click(object sender, EventArgs e)
        {
            // Any folder the user picks is accepted as is; Elabora only checks that the text is
            // not blank.
            if (folderBrowserDialog1.ShowDialog() == DialogResult.OK)
            {
                this.txtPathSorgenti.Text = folderBrowserDialog1.SelectedPath;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            // Trim is used only for this check. The untrimmed text is what gets passed to the
            // archiving call.
            if (String.IsNullOrEmpty(txtPathSorgenti.Text.Trim()))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ERR_PATH_SORGENTI_NON_VALORIZZATO, Utility.enumErrorType.ERRTYP_ERRORE);
                return;
            }

            if (String.IsNullOrEmpty(txtPathFileMappatura.Text.Trim()))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ERR_PATH_FILE_MAPPATURA_NON_VALORIZZATO, Utility.enumErrorType.ERRTYP_ERRORE);
                return;

            }

            // Checks run in order, and the first failure reports its error and stops the click, so
            // only one message shows at a time.
            if (cmbCategoria.SelectedIndex == -1)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ERR_CATEGORIA_NON_SELEZIONATA, Utility.enumErrorType.ERRTYP_ERRORE);
                return;
            }
            int iCodiceCategoria = 0;
            // SelectedValue is the bound Codice. For example, "12" gives 12, while a value such as
            // "A1" fails the parse and is reported as an invalid category.
            if (!(int.TryParse(cmbCategoria.SelectedValue.ToString(), out iCodiceCategoria)))
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.ERR_CATEGORIA_NON_VALIDA, Utility.enumErrorType.ERRTYP_ERRORE);
                return;
            }

            // The archiving call runs on the UI thread, so the form does not respond until it
            // returns. The wait cursor marks that span.
            Cursor.Current = Cursors.WaitCursor;
            string sLog = "";
            // Archivia has no argument of its own. All three radio buttons share one panel, so
            // choosing it reaches this call as both the discard flag and the update flag being
            // false.
            ClsArchiviazioneMassiva.ArchiviazioneMassiva(txtPathSorgenti.Text, txtPathFileMappatura.Text, iCodiceCategoria,
                                                                   optScartaSeNomeFileEsistente.IsChecked,
                                                                   optAggiorna.IsChecked,
                                                                   chkMantieniFile.Checked,
                                                                   out sLog);
            Cursor.Current = Cursors.Default;


            // A non-empty log opens in its own window. An empty log means no entries, and only the
            // completion message is shown.
            if (sLog != "")
            {
                frmVisualizzaLog frm = new frmVisualizzaLog(sLog);
                frm.Show();
            }
            else
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Utility.enumErrore.MSG_ELABORAZIONE_TERMINATA, Utility.enumErrorType.ERRTYP_INFORMATIVO);
            }

            // Paths are stored only after a run has been attempted. A click that fails validation
            // leaves the saved values unchanged.
            rec.AggiornaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI", txtPathSorgenti.Text);
            rec.AggiornaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_XML", txtPathFileMappatura.Text);

        }
        #endregion

        #region Event Form

        private void frm_Impostazioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, so the size in effect at closing is the one restored by the
                // next load.
                bool set = rec.SetRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI", this.Width, this.Height);
            }
            catch (System.Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRTYP_ERRORE,
                                       "frm_Impostazioni_FormClosed");
            }
        }



        #endregion
    }
}
