/*
 * Lets the user either build an Excel template for a chosen base table or import rows from an
 * Excel file into base tables, with two menu items switching which of the two panels is visible.
 * The constructor lays out the controls, replaces their captions with messages looked up by key,
 * and then fills the table combo. Template creation loads the selected table's definition into
 * clsTabBase by its code and hands that object, a new Excel instance and the path text to a
 * utility. Import passes the path, the append or overwrite choice, login and company code to
 * another utility.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Drawing.Printing;

namespace TelerikWinFormGriglie
{
    public partial class Frm_TabelleBaseExcel : VELTADEX_RadForm
    {
        #region
        private const string NomeClasse = "Frm_TabelleBaseExcel";

        /// <summary>
        /// Form-level Excel handles; the create and import handlers declare locals with the same
        /// names, so only btnSfoglia_Click and ScaricaOggettiExcel touch these fields.
        /// </summary>
        Microsoft.Office.Interop.Excel.Application objExcel;
        Microsoft.Office.Interop.Excel.Workbook objWoorkbook;
        Microsoft.Office.Interop.Excel.Worksheet objWoorksheet;
        Microsoft.Office.Interop.Excel.Range objRange;
        #endregion
        #region
        //Stringhe per messaggi di interfaccia
        string MSG_CMB_SELEZIONA;
        #endregion
        #region
        //Variabili menu standard
        Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase clsTabBase = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(null);
        #endregion

        #region Inizializzazione
        /// <summary>
        /// Captions and messages are loaded before the combo is filled, so MSG_CMB_SELEZIONA
        /// already holds text when it becomes the combo's placeholder.
        /// </summary>
        public Frm_TabelleBaseExcel()
        {
            InitializeComponent();
            this.InitializeDesignComponent();

            //INIZIALIZZAZIONE MENU BUSINESS
            this.clsTabBase.senderPerGestore = this;

            // If this ran before InitializeDesignComponent, NullText would be set from a string
            // that has not been assigned yet.
            LoadComboTabellaBase();
            // While historical navigation is active only the import button is disabled; template
            // creation and opening a file stay available.
            if (ClsBackUpNavigazione.bNavigazioneStorico)
            {
                this.btn_ImportaDati.Enabled = false;
            }

        }

        public void InitializeDesignComponent()
        {

            // The wait cursor is reset in the finally block, so a failing message lookup does not
            // leave it on screen.
            Cursor.Current = Cursors.WaitCursor;

            try
            {

                //Titolo finestra
                this.Text = GetMsg("88994A01-DCEC-4A2E-AB53-2B2619C354FC");

                btn_ApriFieExcel.Text = GetMsg("0C615902-41EA-4CF0-B2A6-E58CC5BCCF93");
                btn_CreaModelloExcel.Text = GetMsg("BCBF130E-C733-4D93-B6EC-01183C68726E");
                btn_ImportaDati.Text = GetMsg("FF7C7820-EE4C-4240-8D58-0569F2977F09");
                lblNuovaTabellaBase.Text = GetMsg("DC15ED03-AFC4-4309-BAE2-B4FE6D8FE38E");
                rdAggiungiDati.Text = GetMsg("48242212-7B19-4CF3-B868-FF61B42D235A");
                rdSovrascriviDati.Text = GetMsg("DBE0A0DD-37B0-4509-973D-B6158C26D0BB");


                MSG_CMB_SELEZIONA = GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
                
                
            }
            catch (Exception ex)
            {
                // Errors are reported rather than rethrown, so the form is still built with its
                // designer captions.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region
        #region eventi
        private void btn_CreaModelloExcel_Click(object sender, EventArgs e)
        {
            try
            {
                // LoadComboTabellaBase leaves the index at -1, so clicking before choosing a table
                // only shows a warning and creates no Excel instance.
                if (cmbTabBase.SelectedIndex == -1)
                {
                    ClsException.GestException(enumErrore.COMBO_NON_C_TAB_BASE, enumErrorType.ATTENZIONE, new string[0]);
                    return;
                }
                Microsoft.Office.Interop.Excel.Application objExcel = null;
                Microsoft.Office.Interop.Excel.Workbook objWoorkbook = null;
                Microsoft.Office.Interop.Excel.Worksheet objWoorksheet = null;
                Microsoft.Office.Interop.Excel.Range objRange = null;

                // A new Excel application object is created on every click and passed to the
                // utility together with the null workbook, sheet and range locals.
                objExcel = new Microsoft.Office.Interop.Excel.Application();

                // SelectedValue holds the Codice column because ValueMember is set to it; when the
                // lookup returns false the click ends without any message.
                if (clsTabBase.ValorizzaClasseTabellaByCodice((int)cmbTabBase.SelectedValue) == true)
                {

                    //aggiunto per far apparire la finestra di dialogo di msg e per partire dopo averla chiusa
                    ClsUtilityInterfaccia.senderStatico = this;

                    // Filled through the out parameter; the saved-file message is shown only when
                    // the utility returns true.
                    string strNomeFile = "";
                    if (ClsUtilityInterfaccia.CreazioneModelloExcel(clsTabBase, objExcel, objWoorkbook, objWoorksheet, objRange, txtPathFileExcel.Text, out strNomeFile))
                        ClsException.GestException(enumErrore.EXCEL_FILE_SALVATO, enumErrorType.INFORMAZIONE, new string[] { strNomeFile });
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btn_CreaModelloExcel_Click");
            }
        }

        private void btnApriFileExcel_Click(object sender, EventArgs e)
        {
            try
            {
                // Only an exactly empty string is rejected; a path made of spaces reaches the open
                // call.
                if (txtPathFileExcel.Text.Equals(string.Empty))
                {
                    ClsException.GestException(enumErrore.TXT_EMPTY, enumErrorType.ATTENZIONE, new string[0]);
                    return;
                }
                Cursor.Current = Cursors.WaitCursor;
                // The path in the text box, picked through the browse button or typed by hand, is
                // passed on to be opened.
                ClsFramework.ApriCartellaConProgrammaPredefinito(txtPathFileExcel.Text, true);
                Cursor.Current = Cursors.Default;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnApriFileExcel_Click");
            }
        }

        private void btn_ImportaDati_Click(object sender, EventArgs e)
        {
            try
            {
                Microsoft.Office.Interop.Excel.Application objExcel = null;
                Microsoft.Office.Interop.Excel.Workbook objWoorkbook = null;
                Microsoft.Office.Interop.Excel.Worksheet objWoorksheet = null;
                Microsoft.Office.Interop.Excel.Range objRange = null;
                // As in template creation, each click starts its own Excel instance for the import
                // utility.
                objExcel = new Microsoft.Office.Interop.Excel.Application();

                //aggiunto per far apparire la finestra di dialogo di msg e per partire dopo averla chiusa
                ClsUtilityInterfaccia.senderStatico = this;

                //Gestione di opzione sovrascrivi tabella base
                bool bCancellaVecchiDati = rdSovrascriviDati.IsChecked ? true : false;
                // bCancellaVecchiDati is true only when the overwrite radio is checked; the
                // designer checks the append radio by default, so data is appended unless the user
                // changes it.
                ClsUtilityInterfaccia.Importazione(txtPathFileExcel.Text, Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, ClsFramework.CodiceDitta, ClsFramework.TitoloMsgBox,
                   objExcel, objWoorkbook, objWoorksheet, objRange, bCancellaVecchiDati, true);

            }
            catch (Exception ex)
            {
                // The prefix identifies the import launch as the source of the failure in the
                // reported message.
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lancio import dati: " + ex.ToString(), enumErrorType.ERRORE, "btn_ImportaDati_Click");
            }
        }

        private void btnSfoglia_Click(object sender, EventArgs e)
        {
            try
            {
                //Scarico oggetti
                ClsUtilityInterfaccia.ScaricaExcel(this.objExcel, this.objWoorkbook, this.objWoorksheet, this.objRange);
                // Cancelling the dialog leaves the previous path in the text box unchanged.
                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    txtPathFileExcel.Text = openFileDialog1.FileName;
                    // Checked after OK in case the dialog returns an empty file name; the empty
                    // path stays in the text box.
                    if (txtPathFileExcel.Text.Equals(string.Empty))
                    {
                        ClsException.GestException(enumErrore.NO_PERCORSO_FILE, enumErrorType.ATTENZIONE, new string[0]);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSfoglia_Click");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Bound to the Chiudi menu item in the designer.
            this.Close();
        }

        #endregion
        #region
        //Metodi
        public bool AlimentaTabella(int codTab, string nomeTabella, long riga, string strTestaInsert, string nomeCampoAutoincrementante, long k, bool bErrore)
        {
            // Builds one value entry with an empty Valore tied to table codTab, wraps it in a
            // single-item list and inserts it through clsTabBase; the method returns true whatever
            // the insert does.
            Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase clsValCTabByFK = new Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase();
            clsValCTabByFK.Valore = "";
            clsValCTabByFK.CorpoTabellaBase = new Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase();
            clsValCTabByFK.CorpoTabellaBase.CodTabella = codTab;

            List<Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase> lstValCTab = new List<Lanveren.BusinessObject.GestoreFramework.ClsValoriCorpoTabellaBase>();
            lstValCTab.Add(clsValCTabByFK);

            clsTabBase.InsertTabDinamicaTabellaBase(lstValCTab, false);

            return true;
        }

        /// <summary>
        /// Clears only the form's four references to the Excel objects.
        /// </summary>
        private void ScaricaOggettiExcel()
        {
            this.objExcel = null;
            this.objWoorkbook = null;
            this.objWoorksheet = null;
            this.objRange = null;
        }

        private void LoadComboTabellaBase()
        {
            try
            {
                cmbTabBase.NullText = MSG_CMB_SELEZIONA;
                cmbTabBase.DisplayMember = "Descrizione";
                cmbTabBase.ValueMember = "Codice";
                // Rows come back ordered by Descrizione, which is also the text shown in the list.
                cmbTabBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                // Forces no selection after binding, so the placeholder text shows and creation
                // requires an explicit choice.
                cmbTabBase.SelectedIndex = -1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadComboTabellaBase");
            }
        }
        #endregion

        /// <summary>
        /// Reloading the combo on each switch clears any earlier selection before focus moves to
        /// it.
        /// </summary>
        private void commandBarLabel1_Click(object sender, EventArgs e)
        {
            this.pnlCreaModelloExcel.Visible = true;
            LoadComboTabellaBase();
            cmbTabBase.Focus();
            this.pnlImportaDatiExcel.Visible = false;
        }

        /// <summary>
        /// Switches to the import panel; the path and radio choice entered earlier are kept.
        /// </summary>
        private void commandBarLabel2_Click(object sender, EventArgs e)
        {
            this.pnlCreaModelloExcel.Visible = false;
            this.pnlImportaDatiExcel.Visible = true;
        }
        #endregion

    }
}
