/*
 * Lets the user edit the per-user visibility entries of one category in a grid and hands the
 * edited list back to the caller. The caller calls SetCategoria before the form loads; it sets the
 * operation mode, the category description and field list, and fills an original and a current
 * list with the same entries. Load fetches the users, binds the grid to the current list and swaps
 * the plain user and field code columns for combo columns. While editing, CellValidating snapshots
 * a row when the user first touches it so Ripristina can copy it back, and RowValidating builds an
 * entry from the row and validates it. Chiudi, once confirmed, puts the original list back;
 * GetCategoria returns whichever list is current, and the form size is saved per login on close
 * and restored on load.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Telerik.WinControls.UI;
using telerik = Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;


namespace TelerikWinFormGriglie
{
    public partial class Frm_UtenteVisibilita : VELTADEX_RadForm
    {

        /// <summary>
        /// Stores and restores the form's width and height per login under the
        /// "FORM_UTENTI_VISIBILITA" key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Category code written into every entry built by GetByInterfaccia; SetCategoria stores 0
        /// when it receives null.
        /// </summary>
        private int? iCodiceCategoriaSel = 0;
        private string strDescrizioneCat = string.Empty;
        /// <summary>
        /// Detached copy of the cell values of the row being edited, taken in grd_CellValidating
        /// and copied back by btnRipristina_Click.
        /// </summary>
        private GridViewRowInfo riga;
        /// <summary>
        /// Index of the row last snapshotted; -999 means none, so the next cell validation takes a
        /// fresh snapshot whatever row it is in.
        /// </summary>
        private int iRowIndex = -999;
        /// <summary>
        /// Data source of the user combo column, replaced in Load only when the user lookup
        /// succeeds.
        /// </summary>
        private List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
        /// <summary>
        /// Fields of the category: data source of the field combo and the list searched by NumCampo
        /// when rows are filled or validated.
        /// </summary>
        private List<CorpoCategoria> clsCorpoCategoria = new List<CorpoCategoria>();

        /// <summary>
        /// Entries as received in SetCategoria, put back as the result when the user confirms
        /// Chiudi.
        /// </summary>
        private List<ClsUtenteVisibilita> clsUtenteVisOriginale;
        /// <summary>
        /// Data source of the grid and the list GetCategoria returns.
        /// </summary>
        private List<ClsUtenteVisibilita> clsUtenteVisCorrente;
        private TestaCategoria testaCategoria;
        /// <summary>
        /// NUOVO or ASSOCIA, passed to ValidaDati; in NUOVO mode RowValidating also needs a
        /// selected field.
        /// </summary>
        private ClsStrutture.enumOperazione operazione;

        /// <summary>
        /// InitializeComponent must run first, because InitializeDesignComponent changes the menu
        /// items it creates. Errors are logged, not rethrown.
        /// </summary>
        public Frm_UtenteVisibilita()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }

            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, ".ctor");
            }
        }

        /// <summary>
        /// Must be called before the form loads, since Load binds the grid to the list this method
        /// creates.
        /// </summary>
        public void SetCategoria(bool bIsNuova, string NomeNuovaCat, List<CorpoCategoria> corpoCategoria, int? codiceCategoria, List<ClsUtenteVisibilita> UtenteVisibilita)
        {

            if (bIsNuova)
            {
                operazione = ClsStrutture.enumOperazione.NUOVO;
                strDescrizioneCat = NomeNuovaCat;
            }
            else
            {
                operazione = ClsStrutture.enumOperazione.ASSOCIA;
                // For an existing category the description shown in the header comes from the
                // category record read by its code.
                testaCategoria = TestaCategoria.GetByPk(Convert.ToInt32(codiceCategoria));
                strDescrizioneCat = testaCategoria.Descrizione;
            }

            clsCorpoCategoria = corpoCategoria;
            clsUtenteVisOriginale = new List<ClsUtenteVisibilita>();
            clsUtenteVisCorrente = new List<ClsUtenteVisibilita>();
            // A null list leaves both lists empty, so the grid starts with no rows.
            if (UtenteVisibilita != null)
            {
                clsUtenteVisOriginale.AddRange(UtenteVisibilita);
                clsUtenteVisCorrente.AddRange(UtenteVisibilita);

            }
            if (codiceCategoria == null)
                iCodiceCategoriaSel = 0;
            else
                iCodiceCategoriaSel = codiceCategoria;
        }

        /// <summary>
        /// After a confirmed Chiudi this is the original list instance; after Salva it is the list
        /// the grid was bound to.
        /// </summary>
        public List<ClsUtenteVisibilita> GetCategoria()
        {
            return clsUtenteVisCorrente;
        }


        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                if (grd.CurrentRow != null)
                {
                    // Acts only when a row is selected or the cursor sits on the new-row
                    // placeholder, whose Index is -1.
                    if (grd.SelectedRows.Count > 0 || grd.CurrentRow.Index == -1)
                    {
                        if (grd.CurrentRow.Index == -1)
                        {
                            //  se sono su un riga di inserimento ripulisco le celle.
                            if (grd.CurrentRow is GridViewNewRowInfo && grd.Rows.Count > 0)
                            {
                                // AddNewRowPosition is Bottom in the designer, so the last entry
                                // of Rows is the one deleted here.
                                if (grd.MasterTemplate.AddNewRowPosition == SystemRowPosition.Bottom)
                                {
                                    grd.Rows[grd.Rows.Count - 1].Delete();
                                }
                                else
                                {
                                    grd.Rows[0].Delete();
                                }
                            }
                        }
                        else
                        {
                            // A data row gets back, column by column, the values snapshotted when
                            // editing of that row began; without a snapshot nothing changes.
                            if (riga != null)
                            {
                                foreach (GridViewCellInfo cella in riga.Cells)
                                {
                                    grd.CurrentRow.Cells[cella.ColumnInfo.Name].Value = cella.Value;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "btnRipristina_Click");
            }
        }

        /// <summary>
        /// Unlike btnEsci_Click there is no confirmation and the current list is kept, so
        /// GetCategoria returns the edited entries.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            ClsWinFormGriglie.MoveCursorToNextRow(grd);
            Close();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // On No the form stays open and nothing is reset.
                if (ClsMessaggioCustom.show(enumErrore.MSG_0593_ATTENZIONE_NON_MODIFICARA_TABELLA, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    // The current reference now points to the original list, so GetCategoria
                    // returns the entries as received.
                    clsUtenteVisCorrente = clsUtenteVisOriginale;
                    Close();
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "btnEsci_Click");
            }
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                // The new-row placeholder sits at the bottom (AddNewRowPosition in the designer).
                // Moving to the last row and opening its user cell starts a new entry.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                // "cmbCodUtente" exists only after ValorizzaDataSource has added it, so this needs
                // the grid to have been loaded.
                grd.CurrentRow.Cells["cmbCodUtente"].BeginEdit();
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "btnNuovo_Click");
            }
        }

        /// <summary>
        /// EliminaRiga deletes only when exactly one row is selected.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRiga();
        }

        /// <summary>
        /// The order matters: ImpostazioniGriglia renames and moves the combo columns that
        /// ValorizzaDataSource adds.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsUtenteVisibilita> lst)
        {
            try
            {
                ValorizzaDataSource(grid, lst);
                ImpostazioniGriglia(grid);
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "ReloadGrid");
            }
        }

        public void ValorizzaDataSource(RadGridView grid, List<ClsUtenteVisibilita> lst)
        {
            try
            {
                // Clearing the source first makes the grid rebind to the list, also when the same
                // list instance is passed again after a delete.
                grid.DataSource = null;

                grid.DataSource = lst;
                // Any column already under these names is removed before the combo columns are
                // added again.
                grid.Columns.Remove("cmbCodUtente");
                grid.Columns.Remove("cmbCodCampo");
                // The user combo shows and stores the Login, so the value copied from CodUtente
                // must be a login.
                GridViewComboBoxColumn cmbUtente = new GridViewComboBoxColumn();
                cmbUtente.FieldName = "cmbCodUtente";
                grid.Columns.Add(cmbUtente);
                cmbUtente.DataSource = lstUtenti;
                cmbUtente.Width = 150;
                cmbUtente.DisplayMember = "Login";
                cmbUtente.ValueMember = "Login";

                // The field combo shows the field description but stores its NumCampo.
                GridViewComboBoxColumn cmbAttributo = new GridViewComboBoxColumn();
                cmbAttributo.FieldName = "cmbCodCampo";
                grid.Columns.Add(cmbAttributo);
                cmbAttributo.DataSource = clsCorpoCategoria;
                cmbAttributo.Width = 150;
                cmbAttributo.DisplayMember = "Descrizione";
                cmbAttributo.ValueMember = "NumCampo";

                // Fills the combos from the hidden code columns; for example a row with CodCampo 3
                // gets the field whose NumCampo is 3. Each CodCampo is expected to match a field
                // in clsCorpoCategoria.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["cmbCodUtente"].Value = grid.Rows[i].Cells["CodUtente"].Value;

                    CorpoCategoria corpoCat = clsCorpoCategoria.Find(c => c.NumCampo == Convert.ToInt32(grid.Rows[i].Cells["CodCampo"].Value));

                    grid.Rows[i].Cells["cmbCodCampo"].Value = corpoCat.NumCampo;
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "ValorizzaDataSource");
            }
        }

        public void ImpostazioniGriglia(RadGridView grid)
        {
            try
            {
                // Also sets the form title and the read-only category caption, so they refresh on
                // every reload.
                Text = "VISIBILITA' UTENTE";
                txtCategoria.Enabled = false;
                txtCategoria.Text = "Categoria : " + strDescrizioneCat;

                // imposto le colonne invisibili
                grid.Columns["CodCategoria"].IsVisible = false;
                grid.Columns["CodCampo"].IsVisible = false;
                grid.Columns["CodUtente"].IsVisible = false;
                grid.Columns["CodDitta"].IsVisible = false;
                grid.Columns["Progessivo"].IsVisible = false;

                grid.Columns["ValoreAttributo"].HeaderText = "Valore Attributo";
                grid.Columns["cmbCodUtente"].HeaderText = "Utente";
                grid.Columns["cmbCodCampo"].HeaderText = "Campo Categoria";

                // Widths are set before the moves; the moves then put Utente, Campo Categoria and
                // Valore Attributo at positions 1, 2 and 3 after whatever column stays at position
                // 0.
                ClsUtilityTelerik.ImpostaLarghezza(grid);

                grid.Columns.Move(grid.Columns["cmbCodUtente"].Index, 1);
                grid.Columns.Move(grid.Columns["cmbCodCampo"].Index, 2);
                grid.Columns.Move(grid.Columns["ValoreAttributo"].Index, 3);
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "ImpostazioniGriglia");
            }
        }

        /// <summary>
        /// Builds an entry from the row and writes the derived codes back into the hidden CodDitta,
        /// CodUtente, CodCategoria and CodCampo cells so the row matches the combo choices. Empty
        /// cells become an empty string, false or 0 through the Convert calls. Returns null on
        /// error, which RowValidating treats as nothing to validate.
        /// </summary>
        private ClsUtenteVisibilita GetByInterfaccia(GridViewRowInfo riga)
        {
            try
            {
                ClsUtenteVisibilita clsUtenteVis = new ClsUtenteVisibilita(this);

                clsUtenteVis.CodDitta = ClsFramework.CodiceDitta;
                riga.Cells["CodDitta"].Value = clsUtenteVis.CodDitta;

                clsUtenteVis.CodUtente = (riga.Cells["cmbCodUtente"].Value == null ? string.Empty : riga.Cells["cmbCodUtente"].Value.ToString());
                riga.Cells["CodUtente"].Value = clsUtenteVis.CodUtente;

                clsUtenteVis.CopiaFile = Convert.ToBoolean(riga.Cells["CopiaFile"].Value) == true ? true : false;

                clsUtenteVis.Lettura = Convert.ToBoolean(riga.Cells["Lettura"].Value) == true ? true : false;

                clsUtenteVis.Scrittura = Convert.ToBoolean(riga.Cells["Scrittura"].Value) == true ? true : false;

                clsUtenteVis.Progessivo = Convert.ToInt32(riga.Cells["Progessivo"].Value);

                clsUtenteVis.ValoreAttributo = (riga.Cells["ValoreAttributo"].Value == null ? string.Empty : riga.Cells["ValoreAttributo"].Value.ToString());

                clsUtenteVis.CodCategoria = iCodiceCategoriaSel;
                riga.Cells["CodCategoria"].Value = clsUtenteVis.CodCategoria;

                clsUtenteVis.CodCampo = Convert.ToInt32(riga.Cells["cmbCodCampo"].Value);
                riga.Cells["CodCampo"].Value = clsUtenteVis.CodCampo;

                return clsUtenteVis;
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "GetByInterfaccia");
                return null;
            }
        }

        /// <summary>
        /// After the delete the grid is rebound so the combo columns are rebuilt and refilled.
        /// </summary>
        private void EliminaRiga()
        {

            try
            {

                if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
                {
                    grd.Rows[grd.CurrentRow.Index].Delete();
                    ReloadGrid(grd, clsUtenteVisCorrente);
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "EliminaRiga");
            }
        }

        /// <summary>
        /// Any change to a non-null value in a row whose Scrittura is true forces Lettura to true.
        /// For example, unticking Lettura while Scrittura is ticked raises this event and ticks
        /// Lettura again.
        /// </summary>
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            try
            {
                if (e.Value != null && e.Row.Cells["Scrittura"] != null &&
                    e.Row.Cells["Scrittura"].Value != null && Convert.ToBoolean(e.Row.Cells["Scrittura"].Value) == true)
                {
                    e.Row.Cells["Lettura"].Value = true;
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "grd_CellValueChanged");
            }

        }



        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                // Clears the error left by an earlier failed attempt before validating again.
                grd.CurrentRow.ErrorText = string.Empty;
                e.Cancel = false;

                ClsUtenteVisibilita clsUtenteVisibilita;
                // Only modified rows are validated: existing rows bound to an item, or the new
                // row, which has no bound item yet.
                if ((!(grd.CurrentRow is GridViewNewRowInfo) && grd.CurrentRow.DataBoundItem != null && grd.CurrentRow.IsModified) ||
                    (grd.CurrentRow is GridViewNewRowInfo && grd.CurrentRow.DataBoundItem == null && grd.CurrentRow.IsModified))
                {
                    clsUtenteVisibilita = GetByInterfaccia(grd.CurrentRow);
                }
                else
                {
                    clsUtenteVisibilita = null;
                }

                if (clsUtenteVisibilita != null)
                {
                    clsUtenteVisibilita.senderPerGestore = this;

                    CorpoCategoria _corpoCategoria = null;

                    // In NUOVO mode the selected field is looked up for ValidaDati; when none is
                    // selected the error is reported and validation still runs with a null field.
                    if (operazione == ClsStrutture.enumOperazione.NUOVO)
                    {
                        if (grd.CurrentRow.Cells["cmbCodCampo"].Value != null)
                            _corpoCategoria = clsCorpoCategoria.Find(c => c.NumCampo == Convert.ToInt32(grd.CurrentRow.Cells["cmbCodCampo"].Value.ToString()));
                        else
                            ClsException.GestException(enumErrore.ERR_2912_CAMPO_CATEGORIA_NON_SELEZIONATO, enumErrorType.ERRORE);
                    }


                    if (!clsUtenteVisibilita.ValidaDati(operazione, _corpoCategoria))
                    {
                        // Cancelling keeps the user on the row and shows the required-field error
                        // on it.
                        e.Cancel = true;
                        grd.CurrentRow.ErrorText = clsErrori.GetErrorDescription(enumErrore.ERR_1083_OBBLIGATORIETA, new string[] { });
                    }
                    else
                    {
                        // A valid row clears the snapshot marker, so the next cell validation
                        // takes a new snapshot even in the same row.
                        iRowIndex = -999;
                    }
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "grd_RowValidating");
            }
        }

        private void Frm_UtenteVisibilita_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                // Saves the current size so the next Load can restore it.
                rec.SetRecent(ClsFramework.Login, "FORM_UTENTI_VISIBILITA", this.Width, this.Height);
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "Frm_UtenteVisibilita_FormClosed");
            }
        }

        private void Frm_UtenteVisibilita_Load(object sender, EventArgs e)
        {
            try
            {
                string strErr = string.Empty;

                // carico gli utenti della ditta selezionata
                List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
                if (ClsUtenti.GetUtenti(out lstUtenti))
                {
                    this.lstUtenti = lstUtenti;
                }

                // Users are loaded first because ValorizzaDataSource binds the user combo to
                // lstUtenti.
                ReloadGrid(grd, clsUtenteVisCorrente);

                int f;
                int a;
                // The size is restored only when a saved size exists, and the form is centred
                // again at that size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_UTENTI_VISIBILITA", out f, out a))
                {
                    this.Width = f;
                    this.Height = a;
                    this.CenterToScreen();
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "Frm_UtenteVisibilita_Load");
            }
        }



        /// <summary>
        /// Runs inside BeginInit/EndInit on the menu and replaces the designer texts and images
        /// with mnemonic texts and icons from resources by key.
        /// </summary>
        private void InitializeDesignComponent()
        {
            radMenuMetadato.BeginInit();

            btnSalva.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnSalva.Text = "&Salva";
            btnSalva.Image = ClsUtilityTelerik.GetResourceIcon("icon_salva");

            btnNuovaRiga.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnNuovaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnNuovaRiga.Text = "&Nuova riga";
            btnNuovaRiga.Image = ClsUtilityTelerik.GetResourceIcon("icon_nuova_riga");

            btnRipristinaRiga.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnRipristinaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnRipristinaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnRipristinaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnRipristinaRiga.Text = "&Ripristina riga";
            btnRipristinaRiga.Image = ClsUtilityTelerik.GetResourceIcon("icon_ripristina_riga");

            btnEliminaRiga.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnEliminaRiga.Text = "&Elimina riga";
            btnEliminaRiga.Image = ClsUtilityTelerik.GetResourceIcon("icon_elimina_riga");

            btnChiudi.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnChiudi.Text = "&Chiudi";
            btnChiudi.Image = ClsUtilityTelerik.GetResourceIcon("icon_chiudi_finestra");

            radMenuMetadato.EndInit();

        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                // The snapshot is taken only at the first validation in a row; for example,
                // editing two cells of row 2 stores row 2 once and the second edit leaves it
                // alone.
                if (e.Row != null && e.RowIndex != iRowIndex)
                {

                    iRowIndex = e.RowIndex;
                    // A detached row is used so later edits in the grid do not change the saved
                    // values.
                    GridViewRowInfo riga = new GridViewDataRowInfo(e.Row.ViewInfo);
                    foreach (GridViewCellInfo cella in e.Row.Cells)
                    {
                        riga.Cells[cella.ColumnInfo.Name].Value = cella.Value;
                    }
                    this.riga = riga;
                }
            }
            catch (Exception clsErr)
            {
                ClsException.GestException(clsErr.ToString(), enumErrorType.INFORMAZIONE, "grd_CellValidating");
            }
        }
    }
}
