/*
 * Lets the user pick, with a checkbox per row, which fields are shown for one category and base
 * table, and stores that choice. CodCategoria and CodTabellaBase are read by LoadGrid when the
 * form loads, so they have to be set before the form is shown. The form also restores its last
 * saved size on load and stores its size on close, using the same login and key. Both the save
 * button and the close button run Salva and close the form only when it returns true.
 */
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using TelerikData;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;


namespace TelerikWinFormGriglie
{
    public partial class frmViewCampiTabBase : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private const int NUM_CAMPI_DA_SELEZIONARE = 2;
        private const string NomeClasse = "frmViewCampiTabBase";

        #region Properties
        /// <summary>
        /// Set these before Load. LoadGrid and Salva use them to read, delete and insert the field
        /// selection.
        /// </summary>
        public int CodCategoria { get; set; }
        public int CodTabellaBase { get; set; }

        #endregion

        #region Variabili Globali
        /// <summary>
        /// Reads and stores the form's width and height for each login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #endregion


        public frmViewCampiTabBase()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                // Errors are logged through GestException under ".ctor" and not rethrown.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Replaces the designer title with the text that GetMsg returns for this key.
                Text = GetMsg("C40100A0-D9C4-4E09-8F05-187A776E8CC1");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Runs in finally, so the wait cursor is cleared even when GetMsg throws.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void LoadGrid()
        {
            try
            {
                grGrid.AutoGenerateColumns = false;
                // Each call replaces the designer's BindingSource with a new one. Salva reads the
                // table from this field.
                dcGrid = new BindingSource();
                dcGrid.DataSource = ClsMultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(CodCategoria, CodTabellaBase);
                grGrid.DataSource = dcGrid;
                // Column widths are set after binding so they apply to the bound columns.
                ClsUtilityTelerik.ImpostaLarghezza(grGrid);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrid");
                return;
            }
        }


        private void frmViewCampiTabBase_Load(object sender, EventArgs e)
        {
            try
            {
                LoadGrid();
                int iwidth, iheight;
                //Cerca le dimensioni dell'utente e della form
                if (rec.GetRecent(ClsFramework.Login,
                    "FORM_VIEWCAMPI_MULTIFILE",
                    out iwidth,
                    out iheight))
                {
                    Width = iwidth;
                    Height = iheight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmViewCampiTabBase_Load");
                return;
            }
        }
        /// <summary>
        /// Salva le dimensioni della maschera  della form dell'operatore
        /// per la prossima apertura
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmViewCampiTabBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // The key must match the one read in the Load handler, or the saved size is never
                // restored.
                rec.SetRecent(ClsFramework.Login,
                    "FORM_VIEWCAMPI_MULTIFILE",
                    Width,
                    Height);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmViewCampiTabBase_FormClosed");
                return;
            }
        }
        private void tlbSalvaEsci_Click(object sender, EventArgs e)
        {
            if (Salva())
            {
                Close();
            }
        }


        /// <summary>
        /// Returns true when the data was processed or there was nothing to do. It returns false
        /// when the delete fails or an exception is caught, and the calling button then leaves the
        /// form open.
        /// </summary>
        private bool Salva()
        {
            try
            { 
                //prima di allontanarmi dalla griglia mi riposiziono su radMenu così imposto
                //il legame con il modello
                radMenu1.Focus();
                // This cast assumes LoadGrid bound a DataTable. Any other source throws here and
                // falls into the catch, which returns false.
                System.Data.DataTable tbl = (System.Data.DataTable)dcGrid.DataSource;
                // An empty or missing table returns true without deleting anything, so the earlier
                // selection stays stored.
                if (tbl == null || tbl.Rows.Count == 0) return true;

                tbl.Select("Selezionato=1");
                // Every stored field for this category and base table is removed first, then one
                // row is inserted for each checked field. For example, with three rows of which
                // two are checked, the old set is deleted and two inserts follow.
                if (!ClsMultiFile_ViewCampiTabBase.CancellaCampiTabBase(CodCategoria, CodTabellaBase)) return false;
                foreach (System.Data.DataRow r in tbl.Rows)
                {
                    if (Convert.ToBoolean(r["Selezionato"]))
                    {
                        ClsMultiFile_ViewCampiTabBase obj = new ClsMultiFile_ViewCampiTabBase();
                        obj.CodiceCategoria = CodCategoria;
                        obj.CodiceTabBase = CodTabellaBase;
                        obj.CodCampo = Convert.ToInt32(r["CodCampo"]);
                        obj.Insert();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }
        }

        private void tlbExit_Click(object sender, EventArgs e)
        {
            if (Salva())
            {
                Close();
            }
        }

        private void tlbRipristina_Click(object sender, EventArgs e)
        {
            // Reloads from the stored data and drops any checkbox changes that were not saved.
            LoadGrid();
        }
    }
}
