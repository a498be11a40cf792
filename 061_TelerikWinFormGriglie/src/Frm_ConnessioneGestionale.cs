/*
 * Manages two grids of database connection records, one for the procedure archive and one for
 * company databases, loaded from ClsBusConnessioni.GetAllCollection and written back through
 * ClsBusConnessioni Insert, Update and Delete. Most operations take an isArcProc flag that picks
 * grdDatabaseArcProc when true and grdDatabaseBusiness when false, so both grids share one set of
 * methods. ValorizzaByRecordGriglia turns a grid row into a connection object, and GetByPK on its
 * AziendaBusiness decides between update and insert. Cell edits set a per-grid change flag that
 * saving and undoing clear, and closing asks to save while either flag is set. Tool menus test a
 * connection, import users, create links or run an update on the one selected row.
 */
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ConnessioneGestionale : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_ConnessioneGestionale"; // Inserire nome della form/classe

        /// <summary>
        /// Keeps the window size per login under the key FORM_CONNESSIONEGESTIONALE; Load reads it
        /// and FormClosed writes it back.
        /// </summary>
        public Lanveren.BusinessObject.GestoreFramework.ClsRecent rec = new ClsRecent();

        /// <summary>
        /// One flag per grid: bChangeRecord for the business grid, bChangeRecordArcProc for the
        /// procedure-archive grid. CellValueChanged sets them, and Salva, AnnullaModifiche and Load
        /// clear them. btnEsci_Click asks to save only while either is true.
        /// </summary>
        bool bChangeRecord = false;
        bool bChangeRecordArcProc = false;
        ClsBusConnessioni busConnessioniCorrente = new ClsBusConnessioni();

        /// <summary>
        /// Written by ValidaRiga and AnnullaModifiche; btnEsci_Click reads it after saving and puts
        /// it back to true before it returns without closing.
        /// </summary>
        private bool bRowOK = true;

        #region Costruttori

        /// <summary>
        /// The designer builds the controls first, then localized texts are applied, then
        /// ReloadGrids with no argument loads both grids, so the grids are filled before Load runs.
        /// </summary>
        public Frm_ConnessioneGestionale()
        {
            InitializeComponent();
            InitializeDesignComponent();
            ReloadGrids();
        }

        /*************************************************************************************************************************************/

        #region eventi


        private void radMenuSlvaRigaBusiness_Click(object sender, EventArgs e)
        {
            // Saves only the selected rows of the business grid and then reloads that grid.
            SalvaRighe(false);
        }

        /// <summary>
        /// Undo for the business grid: reloads it from the database and clears its change flag.
        /// </summary>
        private void radMenuItem10_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(false);
        }

        /// <summary>
        /// Saves every row of the business grid.
        /// </summary>
        private void radMenuItem7_Click(object sender, EventArgs e)
        {
            Salva(false);
        }

        /// <summary>
        /// Moves to the last row of the business grid and starts editing its first cell.
        /// </summary>
        private void radMenuItem8_Click(object sender, EventArgs e)
        {
            NuovaRiga(false);
        }

        /// <summary>
        /// Saves every row of the business grid, the same as radMenuItem7_Click.
        /// </summary>
        private void radMenuItem9_Click(object sender, EventArgs e)
        {
            Salva(false);
        }

        /// <summary>
        /// Deletes the selected business rows after confirmation.
        /// </summary>
        private void radMenuItem11_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate(false);
        }

        private void radMenuButtonItem4_Click(object sender, EventArgs e)
        {
        }

        private void radMenuButtonItem6_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Saves only the selected rows of the procedure-archive grid, then reloads that grid.
        /// </summary>
        private void radMenuSalvaRiga_Click(object sender, EventArgs e)
        {
            SalvaRighe(true);
        }

        private void radMenuImportUtenti_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Same steps as radMenuItem8_Click, on the procedure-archive grid.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NuovaRiga(true);
        }

        /// <summary>
        /// Undo for the procedure-archive grid.
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(true);
        }

        /// <summary>
        /// Deletes the selected procedure-archive rows after confirmation.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate(true);
        }

        /// <summary>
        /// Both grids' Chiudi buttons call this. Yes saves both grids and closes only if both saves
        /// succeed; No closes without saving; Cancel keeps the form open. With no pending changes
        /// it closes at once.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Takes focus off the grids before their rows are read.
            radMenu2.Focus();
            if (bChangeRecord == true || bChangeRecordArcProc == true)
            {
                DialogResult dialogResult = MessageBox.Show("Confermi il salvataggio?", "Business file", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                if (dialogResult == DialogResult.Yes)
                {
                    #region Inserita controllo la validazione dell'ultima riga modificata/inserita
                    // The archive grid is saved first; if it fails, the business grid is not saved
                    // and the form stays open. Both grids are saved even when only one flag is
                    // set.
                    if (Salva(true) == false || bRowOK == false)
                    {
                        // Put back to true so a later close attempt starts from a clean state.
                        bRowOK = true;
                        return;
                    }
                    // Reached only after the archive grid saved; a failure here leaves the form
                    // open while the archive rows are already written.
                    if (Salva(false) == false || bRowOK == false)
                    {
                        bRowOK = true;
                        return;
                    }
                    #endregion
                }
                else if (dialogResult == DialogResult.Cancel)
                {
                    return;
                }
            }
            this.Close();
        }

        /// <summary>
        /// Save for the procedure-archive grid; its result is not checked here.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Takes focus off the grid before Salva ends editing and reads the rows.
            radMenu1.Focus();
            Salva(true);
        }

        #endregion

        /*************************************************************************************************************************************/


        #region Metodi di utilitį

        #region Metodi di utilitį produzione

        #region[] Metodi Nuova Riga

        //L'utente clicca su btnNuovaRiga per aggiungere una nuova riga
        private void NuovaRiga(bool isArcProc)
        {
            // Errors are passed to ClsException and the grid stays where the cursor was moved.
            try
            {
                Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                if (isArcProc)
                {
                    grid = this.grdDatabaseArcProc;
                }

                //Sposto il cursore alla fine della griglia
                ClsWinFormGriglie.MoveCursorToLastRow(grid);
                // Posiziona e blocca il cursore sulla prima cella in scrittura
                if (grid.CurrentRow != null)
                {
                    // Editing starts on the first column of that row, whatever field that column
                    // holds after the moves in ValorizzaDataSource.
                    grid.CurrentRow.Cells[0].BeginEdit();
                    grid.CurrentRow.Cells[0].ReadOnly = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "NuovaRiga");
            }
        }
        #endregion


        #region[] Metodi Salva

        //*****************
        //Metodo Salva
        //*****************
        #region Metodo Salva

        //L'utente da l'ok per il salvataggio
        public bool Salva(bool isArcProc)
        {
            // Returns true once every row has been visited and passed ValidaDati. Rows that fail
            // are skipped and make the result false, as does a caught exception.
            bool bFlagFatto = false;
            // Stays true only if every row passes ValidaDati. Example: with three rows and the
            // second invalid, rows one and three are written and the method returns false.
            bool bTutteValide = true;

            try
            {
                Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                if (isArcProc)
                {
                    grid = this.grdDatabaseArcProc;
                }
                // Commits any open cell editor so the value being typed is in the row before the
                // loop reads it.
                grid.EditorManager.EndEdit();

                foreach (GridViewRowInfo rigaGriglia in grid.Rows)
                {
                    // Every row is written, not only changed ones, so saving a grid of 10 rows
                    // makes 10 GetByPK lookups and 10 writes.
                    ClsBusConnessioni clsBusConnessioniTemp = ValorizzaByRecordGriglia(rigaGriglia, isArcProc);
                    // The key is the AziendaBusiness text; a row whose value matches an existing
                    // record updates it, otherwise a new record is inserted.
                    ClsBusConnessioni clsBusConnessioniPrec = ClsBusConnessioni.GetByPK(clsBusConnessioniTemp.AziendaBusiness); // in funzione del parametro di creazione

                    // Set before ValidaDati, which can then reach this form.
                    clsBusConnessioniTemp.senderPerGestore = this;
                    //1) Flusso di update
                    if (clsBusConnessioniPrec != null) // in funzione del parametro di creazione
                    {
                        if (clsBusConnessioniTemp.ValidaDati() == true)
                            clsBusConnessioniTemp.Update(false);
                        else
                            bTutteValide = false;
                    }
                    else
                    {
                        //2) Flusso di insert
                        if (clsBusConnessioniTemp.ValidaDati() == true)
                            clsBusConnessioniTemp.Insert();
                        else
                            bTutteValide = false;
                    }
                }

                // Cleared only for the saved grid, and only when every row was written.
                if (bTutteValide)
                {
                    if (isArcProc)
                        bChangeRecordArcProc = false;
                    else
                        bChangeRecord = false;
                }
                // The grid is not reloaded here, so it keeps showing what the user typed,
                // including rows that were not saved.
                return bTutteValide;
            }   
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
            }

            // Reached only after an exception; the change flags keep their values.
            return bFlagFatto;
        }

        #endregion



        #endregion

        #region metodi SalvaRighe 
        /// <summary>
        /// Unlike Salva it reads only grid.SelectedRows, does not end the open cell editor first,
        /// and skips invalid rows without reporting them.
        /// </summary>
        public bool SalvaRighe(bool isArcProc)
        {
            bool bFlagFatto = false;

            try
            {

                Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                if (isArcProc)
                {
                    grid = this.grdDatabaseArcProc;
                }
                // With no selected rows nothing is written, but the grid is still reloaded below.
                foreach (GridViewRowInfo rigaGriglia in grid.SelectedRows)
                {
                    ClsBusConnessioni clsBusConnessioniTemp = ValorizzaByRecordGriglia(rigaGriglia, isArcProc);

                    //1) Flusso di update
                    if (ClsBusConnessioni.GetByPK(clsBusConnessioniTemp.AziendaBusiness) != null) // in funzione del parametro di creazione
                    {
                        if (clsBusConnessioniTemp.ValidaDati() == true)
                            clsBusConnessioniTemp.Update(false);
                    }

                    //2) Flusso di insert
                    else
                    {
                        if (clsBusConnessioniTemp.ValidaDati() == true)
                            clsBusConnessioniTemp.Insert();

                    }

                }
                // The reload rereads this grid from the database, so unsaved edits in rows that
                // were not selected are lost. The change flags are not touched.
                ReloadGrids(isArcProc);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaRighe");
            }

            return bFlagFatto;
        }
        #endregion

        #region[] Metodi ReloadGrd - ReloadGrids - DataSource

        //Soluzione ottimale per il ricarico della griglia
        public void ReloadGrid(RadGridView grid, bool isArcProc)
        {

            // Carichiamo i dati nella griglia
            ValorizzaDataSource(grid, isArcProc);

            //Imposta layout della griglia
            ImpostazioniGrigliaBusConnessione(grid, isArcProc);
        }

        /// <summary>
        /// Null reloads both grids, business first; true or false reloads only that grid.
        /// </summary>
        public void ReloadGrids(bool? isArcProc = null)
        {
            try
            {
                if (isArcProc == null)
                {
                    ReloadGrid(this.grdDatabaseBusiness, false);
                    ReloadGrid(this.grdDatabaseArcProc, true);
                }
                else
                {
                    Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                    if ((bool)isArcProc)
                    {
                        grid = this.grdDatabaseArcProc;
                    }
                    // Exceptions from either grid are logged here; with null, a failure in the
                    // business grid stops the archive grid from loading.
                    ReloadGrid(grid, (bool)isArcProc);
                }



            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ReloadGrids");
            }
        }

        /// <summary>
        /// Carica la griglia con i dati forniti dal metodo ClsBusConnessioni.GetAllCollection()
        /// </summary>
        /// 
        public void ValorizzaDataSource(RadGridView grid, bool isArcProc)
        {
            // Clears the binding and rows, rebinds to a fresh read of the database, then reorders
            // and trims the columns generated from the data.
            try
            {
                // Unbinding before clearing rows; the designer's BindingSource on the archive grid
                // is replaced by the collection bound below.
                grid.DataSource = null;
                grid.Rows.Clear();

                // The instance is only used to call GetAllCollection, which returns the archive
                // records when isArcProc is true and the business records otherwise.
                ClsBusConnessioni tipoDataBase = new ClsBusConnessioni();
                ClsBusConnessioni.BUS_Connessioni_Collection enumerabile = tipoDataBase.GetAllCollection(isArcProc);

                // Maps each stored database type to the text shown in the combo: SQLSERVER shows
                // as MSSQL Server and SQLSERVER_INTSEC as Integrata. A stored value not in this
                // dictionary has no display text.
                Dictionary<string, string> dic = new Dictionary<string, string>();
                dic.Add("SQLSERVER", "MSSQL Server");
                dic.Add("SQLSERVER_INTSEC", "Integrata");

                // The combo column comes from the designer, not from the data, so it survives the
                // rebinding and is filled by hand in the loop below.
                GridViewComboBoxColumn combo = (GridViewComboBoxColumn)grid.Columns["cmbTipoDatabase"];

                combo.DataSource = dic;
                combo.DisplayMember = "Value";
                combo.ValueMember = "Key";


                //aggiorno la griglia
                grid.DataSource = enumerabile;

                //aggiorno la griglia
                grid.Refresh();

                // Puts DataBase at position 2. The combo goes to position 4 in the archive grid;
                // in the business grid IsBusiness takes 4 and the combo takes 5.
                grid.Columns.Move(grid.Columns.IndexOf("DataBase"), 2);
                if (isArcProc)
                {
                    grid.Columns.Move(((GridViewColumn)combo).Index, 4);
                }
                else
                {
                    grid.Columns.Move(grid.Columns.IndexOf("IsBusiness"), 4);
                    grid.Columns.Move(((GridViewColumn)combo).Index, 5);
                }

                // These three columns are removed only from the business grid;
                // ImpostazioniGrigliaBusConnessione and ValorizzaByRecordGriglia check for them
                // before using them.
                if (!isArcProc)
                {
                    grid.Columns.Remove("PathRpt");
                    grid.Columns.Remove("PathAgg");
                    grid.Columns.Remove("PosMenuFeBus");
                }

                // Copies each row's stored database type into the unbound combo column so it shows
                // the matching text.
                foreach (var col in grid.Rows)
                {
                    col.Cells["CMBTIPODATABASE"].Value = col.Cells["TIPODATABASE"].Value;

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaDataSource");
            }

        }//Fine metodo ValorizzaDataSource
        #endregion

        /// <summary>
        /// Maschera la password nella griglia.
        /// </summary>
        /// 
        private void grd_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            // Handles display only; the cell value keeps the real password, which is what
            // ValorizzaByRecordGriglia saves.
            GridViewDataColumn column = e.CellElement.ColumnInfo as GridViewDataColumn;
            if (column != null && column.Name == "Password")
            {
                try
                {

                    // Reads the value from the row rather than the cell text so that the mask
                    // length follows the stored password.
                    object objPassword = e.CellElement.RowInfo.Cells["Password"].Value;
                    string strPassword = string.Empty;
                    if (objPassword != null)
                    {
                        // Joining lenMask null strings with "*" gives lenMask minus one asterisks:
                        // a 5-character password shows as 4, and lengths 0 and 1 show as empty
                        // text.
                        int lenMask = Convert.ToString(objPassword).Length;
                        strPassword = string.Join("*", new string[lenMask]);
                    }
                    // A null value also leaves the cell empty. Errors while masking are ignored
                    // and the cell keeps its default text.
                    e.CellElement.Text = strPassword;
                }
                catch (Exception)
                { 
                    
                }
            }

        }

        /// <summary>
        /// Handles three columns when editing starts. Password is changed only through a dialog,
        /// the AziendaBusiness inline edit is cancelled, and TipoDatabase is forced to SQLSERVER.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    if (e.Column.FieldName.Equals("Password"))
                    {
                        // The new password comes from a modal dialog; a null result from
                        // GetNuovaPassword leaves the cell unchanged.
                        Frm_RichiediPassword frmPass = new Frm_RichiediPassword();
                        frmPass.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.ConnessionePropsBF);
                        frmPass.ShowDialog();
                        if (frmPass.GetNuovaPassword() != null)
                        {
                            string strPass = frmPass.GetNuovaPassword();
                            // Writing the cell raises CellValueChanged, which sets this grid's
                            // change flag. Selecting the database cell and the row puts this row
                            // in SelectedRows for the save and test actions that read only the
                            // selection.
                            e.Row.Cells["Password"].Value = strPass;
                            e.Row.Cells["database"].IsSelected = true;
                            e.Row.IsSelected = true;
                        }
                        // The inline editor is always cancelled, so the password is never typed or
                        // shown in the grid.
                        e.Cancel = true;

                        frmPass.Dispose();
                    }

                    // For any row with an index of 0 or more the cell is made writable, but the
                    // edit itself is cancelled. The single & evaluates both conditions.
                    if (e.Column.FieldName.Equals("AziendaBusiness") & e.RowIndex > -1)
                    {
                        e.Row.Cells["AziendaBusiness"].ReadOnly = false;
                        e.Cancel = true;
                    }

                    if (e.Column.FieldName.Equals("TipoDatabase"))
                    {
                        // The hidden TipoDatabase cell is locked and set, together with the combo,
                        // to SQLSERVER; the edit itself is not cancelled.
                        e.Row.Cells["TipoDatabase"].ReadOnly = true;
                        e.Row.Cells["TipoDatabase"].Value = "SQLSERVER";
                        e.Row.Cells["CmbTipoDatabase"].Value = "SQLSERVER";
                    }






                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellBeginEdit");
            }
        }



        /// <summary>
        /// Runs after every rebinding, because the columns it changes are generated from the bound
        /// data and exist only then.
        /// </summary>
        public void ImpostazioniGrigliaBusConnessione(RadGridView grid, bool isArcProc)
        {
            try
            {

                // Applies saved layouts to the whole form, so one ReloadGrids call with no
                // argument applies them twice.
                Lanveren.BusinessObject.Utilities.ClsUtilityLayoutGrid.InizializzaLayoutGriglie(this);

                // IsArcProc is fixed per grid by ValorizzaByRecordGriglia, so it is hidden.
                grid.Columns["IsArcProc"].IsVisible = false;
                if (isArcProc)
                {
                    grid.Columns["IsBusiness"].IsVisible = false;
                    grid.Columns["AziendaBusiness"].HeaderText = "Archivio procedure";
                }
                else
                {
                    grid.Columns["IsBusiness"].HeaderText = "Database Business";
                    grid.Columns["AziendaBusiness"].HeaderText = "Cod. Azienda gestionale";
                } 

                // TipoDatabase is hidden because the combo column shows and edits the same value.
                grid.Columns["TipoDatabase"].IsVisible = false;
                grid.Columns["Converita"].IsVisible = false;
                // The null checks are needed because the business grid has these columns removed.
                if (grid.Columns["PathRpt"] != null)
                    grid.Columns["PathRpt"].HeaderText = "Path Report";
                if (grid.Columns["PathAgg"] != null)
                    grid.Columns["PathAgg"].HeaderText = "Path Aggiornamenti";
                if (grid.Columns["PosMenuFeBus"] != null)
                    grid.Columns["PosMenuFeBus"].HeaderText = "Pos. Menu FE Business";

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostazioniGrigliaBusConnessione");
            }
        }

        #endregion


        #region Metodi di utilitį edit 

        //Metodo utilizzato per annullare le modifiche apportate ad una riga selezionata
        public void AnnullaModifiche(bool isArcProc)
        {
            // Discards all unsaved edits in one grid by rereading it from the database.
            try
            {

                Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                if (isArcProc)
                {
                    grid = this.grdDatabaseArcProc;
                }

                // An empty grid has no current row; the reload is skipped then, but the flags
                // below are still cleared.
                if (grid.CurrentRow != null) //As DB null --> BusDataBase --> Caso in cui il dbGridView sia vuoto
                {
                    // Hides the error marks that ValidaRiga puts on rows before the rows are
                    // replaced.
                    grid.ShowRowErrors = false;
                    ClsWinFormGriglie.MoveCursorToFirstRow(grid);

                    this.ReloadGrids(isArcProc);
                }
                // Only this grid's change flag is cleared; the other grid's pending edits are
                // kept.
                if (isArcProc)
                    bChangeRecordArcProc = false;
                else
                    bChangeRecord = false;
                bRowOK = true;


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");
            }
        }

        /// <summary>
        /// Deletes the selected rows after a confirmation that shows how many there are, then
        /// reloads the grid.
        /// </summary>
        public void EliminaRigheSelezionate(bool isArcProc)
        {
            try
            {
                Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
                if (isArcProc)
                {
                    grid = this.grdDatabaseArcProc;
                }

                GridViewSelectedRowsCollection coll = grid.SelectedRows;
                
                // With zero rows selected no message is shown and nothing is deleted, but the grid
                // is still reloaded.
                int iCount = coll.Count;

                
                string sElencoRighe = "Sei sicuro di voler eliminare le " + iCount.ToString() + " righe selezionate? ";

                if (iCount > 0)
                {
                    DialogResultBF result = ClsMessaggioCustom.showOptionOKCancel(enumErrore.COMMAND_ARE_U_SUREDELETE, sElencoRighe);
                    if (result == DialogResultBF.OK)
                    {


                        foreach (GridViewRowInfo rigaGriglia in coll)
                        {
                            // Each record is rebuilt from the row's current cell values and
                            // deleted through that object.
                            ClsBusConnessioni clstodelete = ValorizzaByRecordGriglia(rigaGriglia, isArcProc);
                            clstodelete.Delete();

                        }
                    }
                }
                // Runs after a confirmed delete, after a cancel and with no selection alike, so
                // unsaved edits in this grid are lost in every case. The change flags are not
                // touched.
                ReloadGrids(isArcProc);
            }
            catch (Exception ex)
            {
                // Failures are logged at information level, and rows deleted before the error stay
                // deleted.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "EliminaRigheSelezionate");

            }
        }


        //Metodo utilizzato per valorizzare i parametri di INSERT/ UPDATE
        private ClsBusConnessioni ValorizzaByRecordGriglia(GridViewRowInfo riga, bool isArcProc)
        {
            // Used only to see which optional columns the grid has; the business grid lacks the
            // path columns.
            RadGridView grid = null;
            ClsBusConnessioni clsBusConnessioni = new ClsBusConnessioni();
            try
            {
                // Each text field starts empty and takes the cell's text only when the cell is not
                // null.
                clsBusConnessioni.DataBase = string.Empty;
                if (riga.Cells["DataBase"].Value != null)
                {
                    clsBusConnessioni.DataBase = riga.Cells["DataBase"].Value.ToString();
                }

                clsBusConnessioni.AziendaBusiness = string.Empty;
                if (riga.Cells["AziendaBusiness"].Value != null)
                {
                    clsBusConnessioni.AziendaBusiness = riga.Cells["AziendaBusiness"].Value.ToString();
                }

                clsBusConnessioni.IsArcProc = isArcProc;
                clsBusConnessioni.IsBusiness = false;
                // IsBusiness is read only from the business grid; the archive grid always saves
                // false. The cell text must parse as a boolean, such as True or False.
                if (!isArcProc)
                {
                    if (riga.Cells["IsBusiness"].Value != null)
                    {
                        clsBusConnessioni.IsBusiness = Convert.ToBoolean(riga.Cells["IsBusiness"].Value.ToString());
                    }
                    grid = this.grdDatabaseBusiness;
                }
                else
                {
                    grid = this.grdDatabaseArcProc;
                }

                clsBusConnessioni.Login = string.Empty;
                if (riga.Cells["Login"].Value != null)
                {
                    clsBusConnessioni.Login = riga.Cells["Login"].Value.ToString();
                }

                clsBusConnessioni.Password = string.Empty;
                if (riga.Cells["Password"].Value != null)
                {
                    clsBusConnessioni.Password = riga.Cells["Password"].Value.ToString();
                }



                clsBusConnessioni.Descrizione = string.Empty;
                if (riga.Cells["Descrizione"].Value != null)
                {
                    clsBusConnessioni.Descrizione = riga.Cells["Descrizione"].Value.ToString();
                }

                clsBusConnessioni.Server = string.Empty;
                if (riga.Cells["Server"].Value != null)
                {
                    clsBusConnessioni.Server = riga.Cells["Server"].Value.ToString();
                }

                // Defaults to SQLSERVER and is replaced by the combo value when one is chosen.
                clsBusConnessioni.TipoDatabase = string.Empty;
                clsBusConnessioni.TipoDatabase = "SQLSERVER";
                if (riga.Cells["cmbTipoDatabase"].Value != null)
                {
                    clsBusConnessioni.TipoDatabase = riga.Cells["cmbTipoDatabase"].Value.ToString();
                }

                // Copies the value back into the row's hidden TipoDatabase cell, so building the
                // object also changes the grid row.
                riga.Cells["TipoDatabase"].Value = clsBusConnessioni.TipoDatabase;

                // The three optional fields are read only when the grid has a PathRpt column;
                // otherwise they keep the value a new ClsBusConnessioni gives them.
                if (grid.Columns.Contains("PathRpt") && riga.Cells["PathRpt"].Value != null)
                {
                    clsBusConnessioni.PathRpt = riga.Cells["PathRpt"].Value.ToString();
                }
                if (grid.Columns.Contains("PathRpt") && riga.Cells["PathAgg"].Value != null)
                {
                    clsBusConnessioni.PathAgg = riga.Cells["PathAgg"].Value.ToString();
                }
                if (grid.Columns.Contains("PathRpt") && riga.Cells["PosMenuFeBus"].Value != null)
                {
                    clsBusConnessioni.PosMenuFeBus = riga.Cells["PosMenuFeBus"].Value.ToString();
                }

                return clsBusConnessioni;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "ValorizzaByRecordGriglia");
                // On an exception the fields set before the failing cell are returned, so callers
                // still get an object and may validate, save or delete it.
                return clsBusConnessioni;
            }
        }


        #endregion



        #endregion


        #region metodi eventi form> Load, FormClosed


        /// <summary>
        /// Restores the size saved for this login and recenters; without saved values the designer
        /// size and centering are kept.
        /// </summary>
        private void Frm_ConnessioneGestionale_Load(object sender, EventArgs e)
        {
            try
            {
                if (rec.GetRecent(ClsFramework.Login, "FORM_CONNESSIONEGESTIONALE", out int W, out int H) == true)
                {
                    this.Width = W;
                    this.Height = H;

                    this.CenterToScreen();
                }

                // Both flags start cleared, so closing without edits does not ask to save.
                bChangeRecord = false;
                bChangeRecordArcProc = false;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "Frm_ConnessioneGestionale_Load");


            }
        }


        /// <summary>
        /// Saves the current size and grid layouts; failures are logged and the form still closes.
        /// </summary>
        private void Frm_ConnessioneGestionale_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Salvo parametri per la ApplicaPosizSize
                rec.SetRecent(ClsFramework.Login, "FORM_CONNESSIONEGESTIONALE", this.Width, this.Height);

                //Salva layout griglie
                Lanveren.BusinessObject.Utilities.ClsUtilityLayoutGrid.SaveLayoutGriglie(this);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "Frm_ConnessioneGestionale_FormClosed");
            }
        }

        #endregion




        //Metodo eseguito per impostare la designazione dei controlli provenienti dal file di lingua
        public void InitializeDesignComponent()
        {
            // Shows the wait cursor while texts load and always restores it in the finally block.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                #region Inizio MenuMain: Form e label

                this.radMenu1.BeginInit();
                this.radMenu1.EndInit();

                // Replaces the designer texts with messages looked up by key through GetMsg.
                this.Text = this.GetMsg("5EC6D7C0-7520-4995-8F74-9285106AD714");
                this.btnAggiornaArcProc.Text = this.GetMsg("7232EC96-4CC3-40B6-99A4-A7CFD3D3F61F");
                this.btnAggiornaBusiness.Text = this.GetMsg("AC1A31EB-3938-4EA3-B9DD-4768E3869865");
                this.btnAnnulla.Text = this.GetMsg("479D1F04-769F-4AB6-AC3C-22AD9A299114");
                this.btnCancella.Text = this.GetMsg("D6CCDEA8-1DB7-4F4F-AA1E-C42C672874C5");
                this.btnCancellaB.Text = this.GetMsg("03CC36E3-6740-48E6-A207-A1C59D402268");
                this.btnCollegamentiPredefiniti.Text = this.GetMsg("B1DC8835-9E6F-4F19-96B9-AE268B76B4B7");
                this.btnImportUtenti.Text = this.GetMsg("00CEB288-D0E6-48C7-A5BE-5FB7D7F18AE4");
                this.btnRipristina.Text = this.GetMsg("569B77AD-8933-47E9-B737-5F8C96F3D99A");
                this.btnSalvaRigaBusiness.Text = this.GetMsg("C297670A-0DFF-4CEE-83DD-CF943F5CA48A");
                this.btnTestConnessione.Text = this.GetMsg("AAE76F3D-1FC6-463E-B91F-059F47E18A4F");
                this.btnTestConnessioneB.Text = this.GetMsg("1DB6E61D-C96C-4214-986E-CFE788E5AA54");
                this.radLabel1.Text = this.GetMsg("F51D7DA7-B042-4433-9439-1E27B11E6BF0");
                this.radLabel2.Text = this.GetMsg("E8395DA4-7101-465E-A3DD-A90BD1C3B503");
                this.radMenuButtonItem3.Text = this.GetMsg("2B7AAB17-EE8B-4D1E-AA6E-AC5064D8CE9A");
                this.radMenuItem2.Text = this.GetMsg("BE9A2B38-574B-4A75-A456-1B882DD741E5");



                #endregion

              

            }
            catch ( Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        /// <summary>
        /// Creates links for one saved business record. It needs the grid out of edit mode, exactly
        /// one selected row, and a record with that code already in the table.
        /// </summary>
        private  void CreaCollegamenti()
        {
            try
            {
                if (this.grdDatabaseBusiness.IsInEditMode)
                {
                    ClsException.GestException(enumErrore.DATA_NOT_SAVED, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (this.grdDatabaseBusiness.SelectedRows.Count != 1)
                {
                    ClsException.GestException(enumErrore.SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }

                ClsBusConnessioni clsBusCon = new ClsBusConnessioni();
                // A null AziendaBusiness cell makes ToString throw, which ends in the catch.
                string strDataBaseCreaColl = this.grdDatabaseBusiness.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();
                
                //controllo che sia in tabella connessioni
                ClsBusConnessioni clsConn = ClsBusConnessioni.GetByPK(strDataBaseCreaColl);
                if (clsConn == null)
                {
                    ClsException.GestException(enumErrore.MSG_NO_DATABASE, enumErrorType.ATTENZIONE);
                    return;
                }
                
                if (clsBusCon.CreaCollegamentiDatabaseBusiness(strDataBaseCreaColl) == true)
                {
                    ClsException.GestException(enumErrore.MSG_IMPORT_USER_SUCCESS, enumErrorType.ATTENZIONE);
                }
                else
                {
                    ClsException.GestException(enumErrore.MSG_IMPORT_USER_FAIL, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CreaCollegamenti");
            }
        }

        /// <summary>
        /// Imports a user chosen in a dialog into the company code of the one selected archive row;
        /// the row must not be in edit mode and its code must be non-empty.
        /// </summary>
        private void ImportUtenti()
        {
            try
            {
                if (this.grdDatabaseArcProc.IsInEditMode)
                {
                    ClsException.GestException(enumErrore.MSG_DATA_NOT_SAVED, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (this.grdDatabaseArcProc.SelectedRows.Count != 1)
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value == null)
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }
                if (string.IsNullOrEmpty(this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString()))
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.ERRORE);
                    return;
                }

                // Opens the selection dialog in user mode; the chosen user is read after it
                // closes.
                Frm_Seleziona frm = new Frm_Seleziona();
                frm.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.Utenti);
                string strUtenteSel = string.Empty;
                frm.ShowDialog();

                strUtenteSel = frm.GetUtente();
                // Null or empty means nothing was chosen; the dialog is disposed and the method
                // returns without importing.
                if (strUtenteSel != string.Empty && strUtenteSel != null)
                {
                    ClsUtenti clsUtenti = new ClsUtenti();
                    ClsOperat clsOperat = new ClsOperat();
                    
                    // The code comes from the grid cell, so it can be a value that has not been
                    // saved yet.
                    string strCodAzeUtenti = this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();
                    if (clsOperat.ImportUtenti(strCodAzeUtenti, strUtenteSel) == true)
                    {
                        ClsException.GestException(enumErrore.MSG_IMPORT_USER_SUCCESS, enumErrorType.ATTENZIONE);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.MSG_IMPORT_USER_FAIL, enumErrorType.ERRORE);
                    }
                }
                else
                {
                    frm.Dispose();
                    return;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImportUtenti");
            }
        }

        /// <summary>
        /// Moves focus to the business grid's menu before saving all of its rows.
        /// </summary>
        private void radMenuSalvaDbBusiness_Click(object sender, EventArgs e)
        {
            radMenu2.Focus();
            this.Salva(false);
        }

        #region Test della connessione
        /// <summary>
        /// Tests the connection described by the one selected row, using the values in the grid,
        /// whether or not they were saved.
        /// </summary>
        private void TestConnessione(bool isArcProc)
        {
            try
            {

            
            Telerik.WinControls.UI.RadGridView grid = this.grdDatabaseBusiness;
            if (isArcProc)
            {
                grid = this.grdDatabaseArcProc;
            }

            //Conclude l'editing della cella
            grid.EditorManager.EndEdit();

            if (grid.SelectedRows.Count != 1)
            {
                ClsException.GestException(enumErrore.SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                return;
            }

            ClsBusConnessioni clsconntemp = this.ValorizzaByRecordGriglia(grid.SelectedRows[0],isArcProc);
            bool boolGestitaPwd = false;
            // On failure the out value picks the message: false gives the authentication error,
            // true the general connection failure.
            if(clsconntemp.TestConnessione(out boolGestitaPwd) == true)
            {
                ClsException.GestException(enumErrore.MSG_CONNECT_DB_SUCCESS, enumErrorType.ATTENZIONE);
            }
            else
            {
                if (boolGestitaPwd == false)
                {
                    ClsException.GestException(enumErrore.MSG_CONNECT_DB_MANCATAUTENTICAZIONE, enumErrorType.ERRORE);
                }
                else
                {
                    ClsException.GestException(enumErrore.MSG_CONNECT_DB_FAIL, enumErrorType.INFORMAZIONE);
                }
            }
            }
            catch 
            {
                // Any exception shows a generic error instead of the exception details.
                ClsException.GestException(enumErrore.ERROR_GENERIC_ROLLBACK, enumErrorType.ERRORE);
            }

        }
        #endregion
        private void grdDatabaseArcProc_RowValidating(object sender, RowValidatingEventArgs e)
        {
        }

        /// <summary>
        /// Checks one row with ValidaDati, marks it with an error text when it fails and stores the
        /// result in bRowOK.
        /// </summary>
        private bool ValidaRiga(bool isArcProc, RowValidatingEventArgs e)
        {
            //Set iniziale
            bRowOK = true;

            try
            {
                //Escludo la riga di filtraggio automatico
                if (e.Row != null ) //aggiunto perchč va in errore se si preme pulsante test connessione in presenza della riga empty
                    e.Row.ErrorText = string.Empty;
                // A row with no AziendaBusiness value, other than the filtering row, counts as
                // valid and is not checked further.
                if (e.Row != null && !(e.Row is GridViewFilteringRowInfo) && e.Row.Cells["AziendaBusiness"].Value == null)
                {
                    return true;
                }
                else
                {
                    //Reset iniziale
                    e.Row.ErrorText = string.Empty;
                }

                // The row is turned into a connection object exactly as the save methods do, so it
                // is checked against the same rules.
                ClsBusConnessioni clsBusConnessioniTemp = ValorizzaByRecordGriglia(e.Row, isArcProc);

                //OK: necessario, se no vede da nessuna parte l'oggetto di classe da cui  parte la chiamata
                clsBusConnessioniTemp.senderPerGestore = this;

                //Controllo le casistiche per poter salvare i dati..
                bRowOK = clsBusConnessioniTemp.ValidaDati();


                if (!bRowOK)
                {
                    // The error text shows on the row while ShowRowErrors is on; AnnullaModifiche
                    // turns that off.
                    e.Row.ErrorText = "Validazione non corretta";
                }
            }
            catch (Exception)
            {
                bRowOK = false;
            }

            return bRowOK;
        }

        private void grdDatabaseBusiness_RowValidating(object sender, RowValidatingEventArgs e)
        {
        }


        /// <summary>
        /// Takes focus off the archive grid, then tests the selected archive row.
        /// </summary>
        private void btnTestConnessione_Click(object sender, EventArgs e)
        {
            radMenu1.Focus();
            TestConnessione(true);
        }

        private void btnImportUtenti_Click(object sender, EventArgs e)
        {
            radMenu1.Focus();
            ImportUtenti();
        }

        private void btnCollegamentiPredefiniti_Click(object sender, EventArgs e)
        {
            // Asks for confirmation first; No stops before any check.
            DialogResultBF dlgRes = ClsMessaggioCustom.showOptionSiNo(enumErrore.MSG_ASK_CONNECT_DB);
            if(dlgRes == DialogResultBF.No)
            {
                return;
            }
            CreaCollegamenti();
        }

        /// <summary>
        /// Unlike the archive test, focus is not moved first; TestConnessione still ends any open
        /// editor.
        /// </summary>
        private void btnTestConnessioneB_Click(object sender, EventArgs e)
        {
            TestConnessione(false);
        }

        /// <summary>
        /// Starts the update for the one selected business row after saving the whole business
        /// grid.
        /// </summary>
        private void btnAggiornaBusiness_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.grdDatabaseBusiness.IsInEditMode)
                {
                    ClsException.GestException(enumErrore.DATA_NOT_SAVED, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (this.grdDatabaseBusiness.SelectedRows.Count != 1)
                {
                    ClsException.GestException(enumErrore.SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }

                ClsBusConnessioni clsConnessioni = new ClsBusConnessioni();
                // The code is read before saving; a null cell throws here and ends in the catch.
                string strDataBaseAggiorna = this.grdDatabaseBusiness.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();
                // The confirmation form opens whatever Salva returns, so it can open after some
                // rows failed validation.
                this.Salva(false);
                frm_ConfermaAggiornamentoBusiness frm = new frm_ConfermaAggiornamentoBusiness(strDataBaseAggiorna);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAggiornaBusiness_Click");
            }
        }

        /// <summary>
        /// Runs the update for the one selected archive row after a yes/no confirmation that names
        /// its code, saving the archive grid first.
        /// </summary>
        private void btnAggiornaArcProc_Click(object sender, EventArgs e)
        {
            try
            {
                radMenu1.Focus();
                if (this.grdDatabaseArcProc.IsInEditMode)
                {
                    ClsException.GestException(enumErrore.MSG_DATA_NOT_SAVED, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (this.grdDatabaseArcProc.SelectedRows.Count != 1)
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }

                ClsBusConnessioni clsConnessioni = new ClsBusConnessioni();
                if (this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value == null)
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }
                if (string.IsNullOrEmpty(this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString()))
                {
                    ClsException.GestException(enumErrore.MSG_SELECT_ONLY_ONE_ROW, enumErrorType.INFORMAZIONE);
                    return;
                }

                string strDataBaseAggiorna = this.grdDatabaseArcProc.SelectedRows[0].Cells["AziendaBusiness"].Value.ToString();
                DialogResultBF dlgRes = ClsMessaggioCustom.showOptionSiNo(enumErrore.MSG_ASK_UPDATE_DB, strDataBaseAggiorna);
                if (dlgRes == DialogResultBF.No)
                {
                    return;
                }

                string aux = "";
                // The update is always run with the send-to-server argument false; the text in aux
                // is not read afterwards.
                bool bSendToServer = false;

                //Salvo il contenuto della griglia su Database connessioni
                this.Salva(true);


                // Runs after Salva(true) whatever its result, so the update can start while some
                // archive rows were not saved.
                if (clsConnessioni.AggiornamentoBusiness(strDataBaseAggiorna, bSendToServer, true, ref aux) == true)
                {
                    ClsException.GestException(enumErrore.MSG_AGG_OK_G, enumErrorType.ATTENZIONE);
                }
                else
                {
                    ClsException.GestException(enumErrore.MSG_AGG_KO_GANDNOTRANS, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnAggiornaArcProc_Click");
            }
        }

        /// <summary>
        /// Inizio GESTIONE CAMBIO RIGA SULLA GRIGLIA ARCHIVIO-PROCEDURE ED IL VARE CBANGERECORD
        /// </summary>

        private void grdDatabaseArcProc_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            // Any cell change in this grid sets the procedure-archive flag.
            bChangeRecordArcProc = true;
        }

        /// <summary>
        /// Any cell change in this grid sets the business flag, including values written by code.
        /// </summary>
        private void grdDatabaseBusiness_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            // Cleared by Salva(false) when every row validates, by AnnullaModifiche(false) and by
            // Load.
            bChangeRecord = true;
        }
    }
}
