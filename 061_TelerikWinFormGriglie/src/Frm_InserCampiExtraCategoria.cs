/*
 * Shows a list of CorpoCategoria records (custom extra fields) in an editable grid and hands back
 * an edited list. The caller must call SetCategoria before the form loads, because Load binds
 * lstcorpoCategoriaCorrente through ReloadGrid, which also swaps the bound Tipo and Metadato
 * values into the combo columns cmbTipo and cmbMetadato. While the user edits, the grid validation
 * handlers share state: initialValues keeps pre-edit cell values of the current row, riga and
 * iRowIndex keep a row snapshot, and bAnnullaModifiche records a failed or cancelled row. Salva
 * rebuilds the list from the grid rows, which the caller then reads with GetCategoria. The window
 * size is stored per login on close and restored on load.
 */
namespace TelerikWinFormGriglie
{
    #region "Using"
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows.Forms;
    using Telerik.WinControls;
    using Telerik.WinControls.Data;
    using Telerik.WinControls.UI;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Lanveren.BusinessObject.Utilities;
    #endregion
    public partial class Frm_InserCampiExtraCategoria : VELTADEX_RadForm
    {
        #region "Oggetti e variabili"
        /// <summary>
        /// Loads the saved width and height under the key "FORM_INSERT_CAMPI_EXTRA_CATEGORIA" in
        /// Load and writes them back in FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Bound to the grid as its data source and returned by GetCategoria; Salva replaces it
        /// with a list built from the grid rows. It stays null until SetCategoria runs.
        /// </summary>
        private List<CorpoCategoria> lstcorpoCategoriaCorrente;
        /// <summary>
        /// A second, separate set of clones made by SetCategoria; the grid is bound to the other
        /// list.
        /// </summary>
        private List<CorpoCategoria> lstcorpoCategoriaOrigine;
        /// <summary>
        /// One shared instance with Descrizione "---", appended to the metadato combo's data each
        /// time ValorizzaDataSource runs.
        /// </summary>
        ClsMetadato metadatoNull = new ClsMetadato();
        /// <summary>
        /// Copy of the cells of the row being validated, taken by grd_CellValidating when it meets
        /// a new row index.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// True after a new row fails RowValidating or after AnnullaModifiche; while true, Salva
        /// does not copy the grid rows. RowValidating sets it back to false at its start for any
        /// non-null row.
        /// </summary>
        private bool bAnnullaModifiche;
        /// <summary>
        /// Maps column index to the value a cell held before its first edit on the current row.
        /// Emptied on each row change and used by the Escape handler and btnRipristinaCampo_Click
        /// to put values back.
        /// </summary>
        Dictionary<int,
        object> initialValues = new Dictionary<int,
        object>();
        /// <summary>
        /// Index of the row last snapshotted into riga; -999 means no row, so the next cell
        /// validation always takes a fresh snapshot.
        /// </summary>
        int iRowIndex = -999;
        #endregion

        //------------------------------------------------
        #region "Costruttore e dispose"
        public Frm_InserCampiExtraCategoria()
        {
            // Errors from building the form are reported rather than thrown, so the form can still
            // open in part.
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion
        //------------------------------------------------

        //------------------------------------------------
        #region "Metodi base"
        public void InitializeDesignComponent()
        {
            // The wait cursor is put back in the finally block even if the title lookup fails.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                // Replaces the designer title with a message looked up through GetMsg.
                this.Text = GetMsg("17514454-ADA9-4D34-92B8-574481078E7C");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");

            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// setta la lista categoria
        /// </summary>
        /// <param name="lstCorpoCategoria"></param>
        public void SetCategoria(List<CorpoCategoria> lstCorpoCategoria)
        {
            // Both lists start empty, so a null argument leaves two empty lists rather than null.
            lstcorpoCategoriaOrigine = new List<CorpoCategoria>();
            lstcorpoCategoriaCorrente = new List<CorpoCategoria>();

            if (lstCorpoCategoria != null)
            {
                // Each list gets its own Clone of every element, so the grid is not bound to the
                // caller's list object.
                lstcorpoCategoriaOrigine = lstCorpoCategoria.Select(c => c.Clone()).ToList();
                lstcorpoCategoriaCorrente = lstCorpoCategoria.Select(c => c.Clone()).ToList();
            }
        }

        /// <summary>
        /// ritorna la lista categoria 
        /// </summary>
        /// <returns></returns>
        public List<CorpoCategoria> GetCategoria()
        {
            // Returns the list set by the last successful Salva, or the clones from SetCategoria
            // if Salva never succeeded.
            return lstcorpoCategoriaCorrente;
        }

        #endregion
        //------------------------------------------------

        #region "Eventi"

        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            // Focusing the grid and calling BeginEdit on each cell click opens the editor with a
            // single click.
            try
            {
                grd.Focus();
                grd.Select();
                grd.BeginEdit();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellClick");
            }
        }

        /// <summary>
        /// Runs before a cell edit is committed and does three jobs: remember old values, snapshot
        /// the row, and keep type, length, metadato and default value consistent.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                #region "Salvo i vecchi valori"
                // The cell still holds the value from before this edit. Only the first value per
                // column is kept, so several edits of one column still restore the value the row
                // had when it became current.
                if (grd.CurrentCell != null)
                {
                    int pos = e.ColumnIndex;
                    object val = e.Row.Cells[pos].Value;

                    if (!initialValues.ContainsKey(pos))
                    {
                        initialValues.Add(pos, val);
                    }

                }
                #endregion

                #region "Gestione della riga"
                // A snapshot is taken once per row: validating cells of row 3 again and again
                // copies it once, and moving to row 4 copies row 4.
                if ((e.Row != null) && (e.RowIndex != iRowIndex))
                {
                    iRowIndex = e.RowIndex;
                    // Values are copied by column name into a separate row object, so later edits
                    // don't change the snapshot.
                    GridViewRowInfo r = new GridViewDataRowInfo(e.Row.ViewInfo);

                    foreach (GridViewCellInfo cell in e.Row.Cells)
                    {
                        r.Cells[cell.ColumnInfo.Name].Value = cell.Value;
                    }
                    riga = r;
                }
                #endregion

                #region "Gestione drop down"
                if (e.Row != null)
                {
                    // A new type with a metadato chosen: if the metadato exists, the type edit is
                    // undone with the old value, since the type follows the metadato. With no
                    // metadato, the type letter drives the default length and default value, and
                    // Lunghezza is editable only for type "A".
                    if (e.Row.Cells["cmbTipo"].IsCurrent && e.Value != null)
                    {
                        if (e.Row.Cells["cmbMetadato"].Value != null)
                        {
                            if (ClsMetadato.GetByPK(e.Row.Cells["cmbMetadato"].Value) != null)
                            {
                                e.Row.Cells["cmbTipo"].Value = e.OldValue;
                            }
                        }
                        else
                        {
                            e.Row.Cells["Lunghezza"].Value = Utility.Tipo.GetLunghezzaDefaultByTipo(Utility.Tipo.GetTipoGenericByLettera(e.Value.ToString()));
                            if (Convert.ToString(e.Value) != "A")
                            {
                                e.Row.Cells["Lunghezza"].ReadOnly = true;
                            }
                            else
                            {
                                e.Row.Cells["Lunghezza"].ReadOnly = false;
                            }
                            e.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(e.Value.ToString());
                        }
                    }

                    // A new metadato that resolves through GetByPK copies its length and type into
                    // the row and sets the matching default value; if no record is found, the row
                    // keeps its values.
                    if (e.Row.Cells["cmbMetadato"].IsCurrent && e.Value != null)
                    {
                        ClsMetadato metadato = ClsMetadato.GetByPK(e.Value);
                        if (metadato != null)
                        {
                            e.Row.Cells["Lunghezza"].Value = metadato.Lunghezza;
                            e.Row.Cells["cmbTipo"].Value = metadato.Tipo;
                            e.Row.Cells["ValDefault"].Value = Tipo.GetValDefaultByTipo(metadato.Tipo.ToString());
                        }
                    }
                } 
                #endregion
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_CellValidating");
            }
        }

        /// <summary>
        /// Only a modified new row (GridViewNewRowInfo) is checked; existing rows pass without
        /// checks.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    // Clearing the error text and flag first keeps an earlier failure from
                    // blocking this attempt.
                    e.Row.ErrorText = string.Empty;
                    bAnnullaModifiche = false;


                    if (!bAnnullaModifiche)
                    {
                        if (e.Row != null)
                        {
                            if (e.Row is GridViewNewRowInfo)
                            {
                                if (e.Row.IsModified)
                                {
                                    CorpoCategoria cat = GetCorpoCategoriaByInterfaccia(e.Row);
                                    cat.senderPerGestore = this;
                                    string message = string.Empty;
                                    // On failure the commit is cancelled, the user stays on the
                                    // row, and the grid Tag is set to "RowNotValidated"; that Tag
                                    // lets grd_PreviewKeyDown restore values on Escape until
                                    // grd_CellValidated clears it.
                                    bool bSonoValorizzatiVareCampi = cat.ValidaRigaCorpoCategoria(out message);

                                    if (!bSonoValorizzatiVareCampi)
                                    {
                                        e.Cancel = true;
                                        bAnnullaModifiche = true;
                                        e.Row.ErrorText = "Errore validazione campi";
                                        grd.Tag = "RowNotValidated";

                                    }
                                    else
                                    {
                                        // A valid row resets the sentinel so the next row edited
                                        // gets a fresh snapshot.
                                        iRowIndex = -999;
                                    }

                                    // The duplicate check only runs when field validation left no
                                    // error text.
                                    if (e.Row.ErrorText.Equals(string.Empty) && e.Row.IsModified && e.Row is GridViewNewRowInfo)
                                    {
                                        CorpoCategoria corpo = GetCorpoCategoriaByInterfaccia(e.Row);

                                        if (corpo != null)
                                        {
                                            // Counts data rows whose Descrizione equals the new
                                            // one, using an exact, case-sensitive match and
                                            // skipping null cells. With rows "Colore" and "Peso"
                                            // and a new row "Peso", i reaches 1 at the second row,
                                            // so error 1193 is added and reported, the row is
                                            // rejected and the loop stops.
                                            int i = 0;
                                            for (int row = 0; row < grd.RowCount; row++)
                                            {
                                                if (grd.Rows[row].Cells["Descrizione"].Value != null && grd.Rows[row].Cells["Descrizione"].Value.ToString() == corpo.Descrizione)
                                                {
                                                    i++;
                                                }
                                                if (i == 1)
                                                {
                                                    bAnnullaModifiche = true;
                                                    e.Cancel = true;
                                                    e.Row.ErrorText += clsErrori.GetErrorDescription(enumErrore.Errore1193);
                                                    ClsException.GestException(enumErrore.Errore1193, enumErrorType.ERRORE);
                                                    break;
                                                }
                                            }
                                        }

                                    }


                                }
                            }
     

                        }
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grd_RowValidating");
            }
        }

        /// <summary>
        /// Escape restores the stored values only when no editor is open, the current row is a data
        /// row and the last row validation failed, then clears the row's error.
        /// </summary>
        private void grd_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (grd.CurrentRow is GridViewDataRowInfo && e.KeyData == Keys.Escape && grd.ActiveEditor == null && Convert.ToString(grd.Tag) == "RowNotValidated")
            {
                foreach (KeyValuePair<int,
                object> pair in initialValues)
                {
                    grd.CurrentRow.Cells[pair.Key].Value = pair.Value;
                }

                grd.CurrentRow.ErrorText = string.Empty;

            }
        }

        /// <summary>
        /// A new dictionary for every non-null current row keeps restores limited to the row now
        /// being edited.
        /// </summary>
        private void grd_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null)
            {
                initialValues = new Dictionary<int,
                object>();
            }
        }

        /// <summary>
        /// Any completed cell validation clears the "RowNotValidated" marker, which turns off the
        /// Escape restore.
        /// </summary>
        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
            grd.Tag = null;
        }

        #endregion

        //------------------------------------------------

        #region "Metodi"
        /// <summary>
        /// ritorna una lista di tipo corpo categoria dall'interfaccia
        /// </summary>
        /// <param name="gridViewRowCollection"></param>
        /// <returns></returns>
        public List<CorpoCategoria> GetListaCorpoCategoriaByGridViewRows(GridViewRowCollection gridViewRowCollection)
        {
            // Builds one CorpoCategoria per row through GetCorpoCategoriaByInterfaccia. A row
            // whose conversion fails adds a null entry, and an error in the loop itself returns
            // null after it is reported.
            try
            {

                List<CorpoCategoria> lstCorpoCategoria = new List<CorpoCategoria>();

                foreach (GridViewRowInfo r in gridViewRowCollection)
                {
                    CorpoCategoria corpoCategoria = new CorpoCategoria(this);
                    corpoCategoria = GetCorpoCategoriaByInterfaccia(r);

                    lstCorpoCategoria.Add(corpoCategoria);
                }

                return lstCorpoCategoria;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaCorpoCategoriaByGridViewRows");
                return null;
            }
        }

        /// <summary>
        /// ritorna un oggetto di tipo corpo categoria prendendo i valori dall'interfaccia
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        private CorpoCategoria GetCorpoCategoriaByInterfaccia(GridViewRowInfo riga)
        {
            // Fixed values mark the record as a custom, non-system, non-key field with zero codes.
            // Posizione, NumCampo and CodCategoria go through Convert.ToInt32, so an empty cell
            // gives 0.
            try
            {
                CorpoCategoria campo = new CorpoCategoria(this)
                {
                    CampoAggiuntivo = true
                    ,
                    CampoDiSistema = false
                    ,
                    ChiavePrimaria = false
                    ,
                    CodCampo = 0
                    ,
                    CodTabella = 0
                    ,
                    Posizione = Convert.ToInt32(riga.Cells["Posizione"].Value)
                    ,
                    NumCampo = Convert.ToInt32(riga.Cells["NumCampo"].Value)
                    ,
                    CodGruppo = default(int?)
                    ,
                    TabellaBaseProvenienza = string.Empty
                    ,
                    CodCategoria = Convert.ToInt32(riga.Cells["CodCategoria"].Value)


                };
                // A null description becomes an empty string.
                campo.Descrizione = riga.Cells["Descrizione"].Value == null ? string.Empty : riga.Cells["Descrizione"].Value.ToString();
                // Convert.ToInt16 turns null into 0. A value over 32767 throws, so the method
                // reports the error and returns null.
                campo.Lunghezza = Convert.ToInt16(riga.Cells["Lunghezza"].Value);
                campo.Metadato = (riga.Cells["cmbMetadato"].Value == null) ? null : riga.Cells["cmbMetadato"].Value.ToString();
                // Writes an empty string back into the cell so the Nome fallback below can call
                // ToString on it; an empty Nome takes the description.
                if (riga.Cells["Descrizione"].Value == null)
                {
                    riga.Cells["Descrizione"].Value = string.Empty;
                }
                campo.Nome = riga.Cells["Nome"].Value == null ? riga.Cells["Descrizione"].Value.ToString() : riga.Cells["Nome"].Value.ToString();
                // Empty Obbligatorio and Univoco cells mean false; an empty Visibile cell below
                // means true.
                campo.Obbligatorio = (riga.Cells["Obbligatorio"].Value == null) ? false : Convert.ToBoolean(riga.Cells["Obbligatorio"].Value) ? true : false;
                campo.Tipo = (riga.Cells["cmbTipo"].Value == null) ? null : (riga.Cells["cmbTipo"].Value).ToString();
                campo.Univoco = (riga.Cells["Univoco"].Value == null) ? false : Convert.ToBoolean(riga.Cells["Univoco"].Value) ? true : false;
                // A missing default value becomes an empty string.
                campo.ValDefault = riga.Cells["ValDefault"].Value != null ? riga.Cells["ValDefault"].Value.ToString() : string.Empty;
                campo.Visibile = (riga.Cells["Visibile"].Value == null) ? true : Convert.ToBoolean(riga.Cells["Visibile"].Value);

                return campo;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpoCategoriaByInterfaccia");
                return null;
            }
        }


        /// <summary>
        /// impostazioni griglia campi extra categoria
        /// </summary>
        /// <param name="grid"></param>
        public void ImpostazioniGrigliaCategoria(RadGridView grid)
        {
            // Column names must match the bound properties and the two combo columns. If any named
            // column is missing, the exception is reported and the settings after it are skipped.
            try
            {
                grid.Columns["CampoDiSistema"].ReadOnly = true;
                grid.Columns["CampoAggiuntivo"].ReadOnly = true;
                grid.Columns["ChiavePrimaria"].ReadOnly = true;
                grid.Columns["CodCampo"].ReadOnly = true;
                grid.Columns["CodCategoria"].ReadOnly = true;
                grid.Columns["CodGruppo"].ReadOnly = true;
                grid.Columns["CodTabella"].ReadOnly = true;
                grid.Columns["Descrizione"].ReadOnly = false;
                grid.Columns["Lunghezza"].ReadOnly = false;
                grid.Columns["Metadato"].ReadOnly = true;
                grid.Columns["Nome"].ReadOnly = true;
                grid.Columns["NumCampo"].ReadOnly = true;
                grid.Columns["Obbligatorio"].ReadOnly = false;
                grid.Columns["Posizione"].ReadOnly = true;
                grid.Columns["Tipo"].ReadOnly = true;
                grid.Columns["Univoco"].ReadOnly = false;
                grid.Columns["ValDefault"].ReadOnly = false;
                grid.Columns["Visibile"].ReadOnly = true;
                grid.Columns["TabellaBaseProvenienza"].ReadOnly = true;

                // The bound Tipo and Metadato columns are hidden, and the user edits the combo
                // columns cmbTipo and cmbMetadato in their place.
                grid.Columns["Tipo"].IsVisible = false;
                grid.Columns["CampoDiSistema"].IsVisible = false;
                grid.Columns["ChiavePrimaria"].IsVisible = false;
                grid.Columns["CodCampo"].IsVisible = false;
                grid.Columns["CodCategoria"].IsVisible = false;
                grid.Columns["CodGruppo"].IsVisible = false;
                grid.Columns["CodTabella"].IsVisible = false;
                grid.Columns["Visibile"].IsVisible = false;
                grid.Columns["CampoAggiuntivo"].IsVisible = false;
                grid.Columns["TabellaBaseProvenienza"].IsVisible = false;
                grid.Columns["Metadato"].IsVisible = false;
                grid.Columns["Nome"].IsVisible = false;
                grid.Columns["NumCampo"].IsVisible = false;
                grid.Columns["Posizione"].IsVisible = false;
                grid.Columns["Descrizione"].IsVisible = true;

                grid.Columns["cmbTipo"].IsVisible = true;
                grid.Columns["cmbMetadato"].IsVisible = true;
                grid.Columns["Lunghezza"].IsVisible = true;
                grid.Columns["Univoco"].IsVisible = true;
                grid.Columns["ValDefault"].IsVisible = true;
                grid.Columns["Obbligatorio"].IsVisible = true;

                grid.Columns["cmbMetadato"].HeaderText = "Metadato";
                grid.Columns["cmbTipo"].HeaderText = "Tipo";
                grid.Columns["Descrizione"].HeaderText = "Nome Campo";
                grid.Columns["CampoAggiuntivo"].HeaderText = "Campo Personalizzato";
                grid.Columns["TabellaBaseProvenienza"].HeaderText = "Tabella Base Provenienza";

                // Widths come from the utility first; the two type columns are then set to 150,
                // which overrides the 200 set on the cmbTipo combo when it was created.
                ClsUtilityTelerik.ImpostaLarghezza(grd);

                grid.Columns["Tipo"].Width = 150;
                grid.Columns["cmbTipo"].Width = 150;

                // Each move places one column at the next index after those already placed, giving
                // the order Descrizione, cmbTipo, Lunghezza, cmbMetadato, ValDefault, Univoco,
                // Obbligatorio; after this, cell 0 is Descrizione.
                grid.Columns.Move(grid.Columns["Descrizione"].Index, 0);
                grid.Columns.Move(grid.Columns["cmbTipo"].Index, 1);
                grid.Columns.Move(grid.Columns["Lunghezza"].Index, 2);
                grid.Columns.Move(grid.Columns["cmbMetadato"].Index, 3);
                grid.Columns.Move(grid.Columns["ValDefault"].Index, 4);
                grid.Columns.Move(grid.Columns["Univoco"].Index, 5);
                grid.Columns.Move(grid.Columns["Obbligatorio"].Index, 6);


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostazioniGrigliaCategoria");
            }
        }

        /// <summary>
        /// annulla le modifiche fatte al datasource
        /// </summary>
        /// <param name="grid"></param>
        public void AnnullaModifiche(RadGridView grid)
        {
            // Two cases: an open editor is cancelled and the grid rebound, or a current new row is
            // also deleted first. Both set bAnnullaModifiche, so Salva refuses until the next row
            // validation resets it, and both then move the selection up by one row.
            try
            {

                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
                else if (grid.CurrentRow is GridViewNewRowInfo)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    grid.CurrentRow.Delete();
                    grid.CurrentRow.Dispose();
                    ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AnnullaModifiche");

            }
        }

        /// <summary>
        /// salva correntemente quanto presente in griglia
        /// </summary>
        /// <returns></returns>
        public bool Salva()
        {
            try
            {
                // Runs before the check below; the flag it tests is set by grd_RowValidating.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                // An empty grid or a failed or cancelled row returns false, leaving the list as it
                // was and the form open.
                if (grd.RowCount > 0 && !bAnnullaModifiche)
                {
                    lstcorpoCategoriaCorrente = GetListaCorpoCategoriaByGridViewRows(grd.Rows);
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
            }
            return false;
        }

        /// <summary>
        /// Grid settings are applied again after the delete.
        /// </summary>
        private void EliminaRiga()
        {
            grd.CurrentRow.Delete();
            ImpostazioniGrigliaCategoria(grd);
        }
        #endregion

        #region "Eventi pulsanti"
        /// <summary>
        /// Closes without calling Salva.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Also wired to the "Nuova riga" menu item.
        /// </summary>
        private void btnNuovoCampo_Click(object sender, EventArgs e)
        {

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                GridViewAddNewRow(grd);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNuovoCampo_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }

        }

        /// <summary>
        /// Wired to the "Ripristina riga" menu item: cancels the edit, then puts back each stored
        /// pre-edit value on the current row and clears its cell errors.
        /// </summary>
        private void btnRipristinaCampo_Click(object sender, EventArgs e)
        {

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                if (grd != null && grd != null)
                {
                    GridViewCancelEdit(grd);

                    foreach (KeyValuePair<int,
                    object> pair in initialValues)
                    {
                        if (grd.CurrentRow != null)
                        {
                            grd.CurrentRow.Cells[pair.Key].Value = pair.Value;
                            grd.CurrentRow.Cells[pair.Key].ErrorText = string.Empty;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristinaCampo_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Needs at least one selected row and a "yes" answer to the confirmation for message 106;
        /// wired to the "Elimina riga" menu item.
        /// </summary>
        private void btnCancellaCampo_Click(object sender, EventArgs e)
        {

            //cancella riga dalla griglia
            if (grd.SelectedRows.Count > 0 && Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(enumErrore.Errore106) == DialogResultBF.Yes)
            {
                EliminaRiga();
            }
        }

        /// <summary>
        /// Wired to the "Salva" menu item; the form closes only when Salva returns true.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {

            if (Salva())
            {
                this.Close();
            }
        }

        #endregion
        //------------------------------------------------

        #region "Metodi per le griglie"
        private void GridViewCancelEdit(RadGridView gridview)
        {
            // Cancels the open editor and clears the row error; if the add-new row is current, its
            // pending values are discarded too. A null current row throws here, and the caller's
            // catch reports it.
            gridview.CancelEdit();

            gridview.CurrentRow.ErrorText = string.Empty;

            if (gridview.MasterView.TableAddNewRow.IsCurrent)
            {
                gridview.MasterView.TableAddNewRow.CancelAddNewRow();
            }
        }

        private void GridViewAddNewRow(RadGridView gridview)
        {
            // EndEdit commits any open editor first, which can trigger validation, before moving
            // to the add-new row and opening its first cell, Descrizione.
            gridview.EndEdit();
            gridview.CurrentRow = gridview.MasterView.TableAddNewRow;
            grd.CurrentRow.Cells[0].BeginEdit();

        }

        /// <summary>
        /// The data source must be set first, because binding creates the columns that the grid
        /// settings look up by name.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            //carica la grid
            ValorizzaDataSource(grid);
            ImpostazioniGrigliaCategoria(grid);
        }

        /// <summary>
        /// assegna il datasource alla datagrid
        /// </summary>
        /// <param name="grid"></param>
        public void ValorizzaDataSource(RadGridView grid)
        {

            try
            {
                // Clearing the data source before assigning the list again forces a full rebind.
                grid.DataSource = null;
                grid.DataSource = lstcorpoCategoriaCorrente;
                // Combo columns are removed by name and added fresh, so repeated reloads do not
                // pile up columns.
                grid.Columns.Remove("cmbTipo");
                grid.Columns.Remove("cmbMetadato");

                GridViewComboBoxColumn editCmb = new GridViewComboBoxColumn();
                editCmb.FieldName = "cmbTipo";
                grd.Columns.Add(editCmb);
                // The combo shows Descrizione but stores Lettera, so cmbTipo holds the type letter
                // compared with "A" in grd_CellValidating.
                editCmb.DataSource = Utility.Tipo.GetTipoGeneric();
                editCmb.Width = 200;
                editCmb.DisplayMember = "Descrizione";
                editCmb.ValueMember = "Lettera";

                GridViewComboBoxColumn editCmb2 = new GridViewComboBoxColumn();
                // The metadato list gets the "---" entry added, and the combo stores each item's
                // Nome.
                var col = new ClsMetadato().GetAllCollection();
                metadatoNull.Descrizione = "---";
                col.Add(metadatoNull);
                editCmb2.DataSource = col;
                editCmb2.FieldName = "cmbMetadato";
                grd.Columns.Add(editCmb2);
                editCmb2.Width = 200;
                editCmb2.DisplayMember = "Descrizione";
                editCmb2.ValueMember = "Nome";
                // Copies each row's bound Tipo and Metadato into the combo cells; a null Metadato
                // becomes a single space.
                for (int row = 0; row < grid.Rows.Count; row++)
                {
                    grid.Rows[row].Cells["cmbTipo"].Value = grid.Rows[row].Cells["Tipo"].Value;
                    grid.Rows[row].Cells["cmbMetadato"].Value = grid.Rows[row].Cells["Metadato"].Value == null ? " " : grid.Rows[row].Cells["Metadato"].Value.ToString();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaDataSource");
            }
        }
        #endregion
        //------------------------------------------------

        #region "Form Load"
        private void Frm_InserCampiExtraCategoria_Load(object sender, EventArgs e)
        {
            try
            {
                // Binding here uses the list set by SetCategoria.
                ReloadGrid(grd);

                int iWidth, iHeight;

                // When a saved size exists for this login, the form takes it and is centered
                // again; otherwise the designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_INSERT_CAMPI_EXTRA_CATEGORIA", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_InserCampiExtraCategoria_Load");

            }
        }
        #endregion

        #region "Salvataggio form al closed"
        private void Frm_InserCampiExtraCategoria_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, whether or not the data was saved.
                rec.SetRecent(ClsFramework.Login, "FORM_INSERT_CAMPI_EXTRA_CATEGORIA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_InserCampiExtraCategoria_FormClosed");
            }
        }
        #endregion
    }
}
