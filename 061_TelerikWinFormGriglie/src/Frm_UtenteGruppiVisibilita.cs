/*
 * Shows and edits, for one category, the visibility rules of users and groups in a Telerik grid.
 * Setup runs in order: the constructor stores the category id, and Load reads the category, its
 * rules, the users, groups and fields, then binds them through LoadGriglia. The cell-edit handlers
 * keep each row consistent while it is typed: a row holds a user or a group, not both, and the "*"
 * user row is mostly locked. The values are checked against the chosen field's type, and the
 * second value is allowed only for the "da" operator. Save hands the whole bound list to
 * ClsUtenteVisibilita, and Duplicate copies one user's or group's rules to another through a
 * dialog.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class Frm_UtenteGruppiVisibilita : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_UtenteGruppiVisibilita";
        /// <summary>
        /// Load assigns this the same list object as collUtenteVisibilita, not a copy, so it sees
        /// every change made through the grid.
        /// </summary>
        private List<ClsUtenteVisibilita> collUtenteVisibilitaOriginale;
        /// <summary>
        /// This is the live list bound to the grid. Row edits, deletions and duplicated rows all
        /// land here, and save reads it from here.
        /// </summary>
        private List<ClsUtenteVisibilita> collUtenteVisibilita;
        /// <summary>
        /// Set only by the constructor. Load, save and the category lookups all use it as the key.
        /// </summary>
        int IdCategoriaCorrente = 0;
        TestaCategoria testaCategoria;
        ClsCategoria categoriaCorrente;

        /// <summary>
        /// Stores the form size per login under the key "FORM_UTENTI_VISIBILITA". Load reads the
        /// size back and FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Only stores the id, and all data loading waits for Load. Exceptions are logged and not
        /// rethrown, so a failure here still returns a form whose texts may not be localized.
        /// </summary>
        public Frm_UtenteGruppiVisibilita(int idCategoria) {
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent, because it writes the texts of controls that
                // method creates.
                InitializeDesignComponent();
                IdCategoriaCorrente = idCategoria;
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.INFORMAZIONE, ".ctor");
            }
        }
        List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
        List<ClsGruppi> lstGruppi = new List<ClsGruppi>();
        /// <summary>
        /// Stays empty when the category lookup in Load fails, and then the field combo offers no
        /// choices.
        /// </summary>
        List<CorpoCategoria> clsCorpoCategoria = new List<CorpoCategoria>();
        /// <summary>
        /// Replaces the designer texts of the duplicate item and of the title with messages looked
        /// up by id. The wait cursor is restored in finally even if a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.btnDuplicaImpostazioni.Text = GetMsg("FAB71264-06E6-4663-92F9-FF7B7AF15F7A");
                this.Text = GetMsg("3C8838ED-F379-48A9-BF01-9B3E741DF347");
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.INFORMAZIONE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        private void Frm_UtenteGruppiVisibilita_Load(object sender, EventArgs e)
        {
            try
            {
                testaCategoria = TestaCategoria.GetByPk(Convert.ToInt32(IdCategoriaCorrente));
                // The title from InitializeDesignComponent is used as a format string, so the
                // category description appears only if that text holds a {0} placeholder.
                // Unmatched braces would throw and be logged by the catch below.
                this.Text = string.Format(this.Text, testaCategoria.Descrizione);

                collUtenteVisibilita = ClsUtenteVisibilita.GetVisibilitaCategoria(IdCategoriaCorrente);

                collUtenteVisibilitaOriginale = collUtenteVisibilita;
                ClsUtenti.GetUtenti(out lstUtenti);
                // The blank user at index 0 gives the user combo an empty choice for rows that
                // belong to a group.
                lstUtenti.Insert(0, new ClsUtenti());
                ClsUtenti clsUser = new ClsUtenti();
                // A user whose login is "*" is appended as the last choice. CellBeginEdit and
                // CellEndEdit give rows with this user special handling.
                clsUser.Login = "*";
                lstUtenti.Add(clsUser);
                lstGruppi = ClsGruppi.GetAllGruppi();
                // The blank group plays the same role for rows that belong to a user.
                lstGruppi.Insert(0, new ClsGruppi());
                categoriaCorrente = new ClsCategoria(this);
                // The field list is taken only when the category is found. Otherwise it stays
                // empty.
                if (categoriaCorrente.ValorizzaClasseCategoriaByCodice(IdCategoriaCorrente))
                {
                    clsCorpoCategoria = categoriaCorrente.CorpoCAT;
                }
                // Runs last, because it binds the grid and its combos to the lists filled above.
                LoadGriglia();

                //imposto altezza e lunghezza della form
                int nWidth;
                int nHeight;
                // When no stored size exists, the designer size and the CenterScreen start
                // position stay in effect.
                if (rec.GetRecent(ClsFramework.Login, "FORM_UTENTI_VISIBILITA", out nWidth, out nHeight))
                {
                    this.Width = nWidth;
                    this.Height = nHeight;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "Frm_UtenteGruppiVisibilita_Load");
            }
        }

        private void LoadGriglia()
        {
            try
            {
                // Binding the list directly replaces the designer's binding source. Each combo
                // then maps a stored code to shown text: groups by CodGruppo to DescrizioneEstesa,
                // users by Login, and fields by NumCampo to Descrizione.
                grd.DataSource = collUtenteVisibilita;
                ((GridViewComboBoxColumn)grd.Columns["cmbCodGruppo"]).DataSource = lstGruppi;
                ((GridViewComboBoxColumn)grd.Columns["cmbCodUtente"]).DataSource = lstUtenti;
                ((GridViewComboBoxColumn)grd.Columns["cmbCodCampo"]).DataSource = clsCorpoCategoria;
                ((GridViewComboBoxColumn)grd.Columns["cmbOperatore"]).DataSource = ClsOperatoreFiltro.OperatoriAllFiltro();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "LoadGriglia");
            }
        }

        private void Frm_UtenteGruppiVisibilita_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Pairs with GetRecent in Load, so the next opening by the same login gets this
                // size.
                rec.SetRecent(ClsFramework.Login, "FORM_UTENTI_VISIBILITA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Frm_UtenteGruppiVisibilita_FormClosed");
            }
        }

        private void grd_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            try
            {

                // For a row whose user is "*", only the user, Ordinamento, Lettura, Scrittura and
                // CopiaFile cells stay editable, because CellEndEdit fills field, operator and
                // value itself. For example, clicking ValoreAttributo on such a row cancels the
                // edit.
                if (e.Column.Name != "cmbCodUtente" && e.Column.Name != "Ordinamento" && e.Column.Name != "Lettura" && e.Column.Name != "Scrittura" && e.Column.Name != "CopiaFile" && e.Row.Cells["CodUtente"].Value != null && Convert.ToString(e.Row.Cells["CodUtente"].Value) == "*")
                {
                    e.Cancel = true;
                    return;
                }
                // User and group exclude each other: the user cell is locked once the row has a
                // group. A new row with no bound item yet is checked through its CodGruppo cell.
                if (e.Column.Name == "cmbCodUtente")
                {
                    if (e.Row.DataBoundItem != null)
                    {
                        if (!string.IsNullOrEmpty(((ClsUtenteVisibilita)e.Row.DataBoundItem).CodGruppo))
                        {
                            e.Cancel = true;
                            return;
                        }
                    }
                    else
                        if (e.Row.Cells["CodGruppo"].Value != null && !string.IsNullOrEmpty(e.Row.Cells["CodGruppo"].Value.ToString()))
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // This is the mirror rule: the group cell is locked once the row has a user.
                if (e.Column.Name == "cmbCodGruppo")
                {
                    if (e.Row.DataBoundItem != null)
                    {
                        if (!string.IsNullOrEmpty(((ClsUtenteVisibilita)e.Row.DataBoundItem).CodUtente))
                        {
                            e.Cancel = true;
                            return;
                        }
                    }
                    else
                        if (e.Row.Cells["CodUtente"].Value != null && !string.IsNullOrEmpty(e.Row.Cells["CodUtente"].Value.ToString()))
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                // The second value is editable only when the operator is "da", compared without
                // case. An empty operator converts to "" and also blocks it.
                if (string.Equals(e.Column.Name, "valoreattributo2", StringComparison.OrdinalIgnoreCase))
                    if (Convert.ToString(e.Row.Cells["cmbOperatore"].Value).ToLower() != "da")
                        e.Cancel = true;

            }
            catch
            {
            }
        }

        private void grd_CellEditorInitialized(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            // The lists of users, groups, fields and operators take only the values they hold.
            Telerik.WinControls.UI.GridViewComboBoxColumn col = e.Column as Telerik.WinControls.UI.GridViewComboBoxColumn;
            if (col != null)
                col.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
        }

        /// <summary>
        /// After a cell is committed, this keeps the row's other cells consistent with it. Any
        /// exception is logged and the committed value stays.
        /// </summary>
        private void grd_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            try
            {
                // Changing the field re-checks both values against its type: "N" needs an int, "V"
                // a decimal and "D" a date. For example, "12,5" under an "N" field fails
                // int.TryParse and is cleared. Null values and other type letters are left as they
                // are.
                if (e.Column.Name == "cmbCodCampo" && e.Value != null)
                {
                    int nCampo = 0;
                    // A value that does not parse leaves nCampo at 0. Any code with no matching
                    // field makes Find return null, and the next line then throws into the catch.
                    int.TryParse(e.Value.ToString(), out nCampo);
                    CorpoCategoria campoTab1 = clsCorpoCategoria.Find(x => x.NumCampo == nCampo);
                    if (campoTab1.Tipo == "N")
                    {
                        int primoValore = 0;
                        if (e.Row.Cells["valoreattributo"].Value != null && !int.TryParse(e.Row.Cells["valoreattributo"].Value.ToString(), out primoValore))
                            e.Row.Cells["valoreattributo"].Value = "";
                        int secondoValore = 0;
                        if (e.Row.Cells["valoreattributo2"].Value != null && !int.TryParse(e.Row.Cells["valoreattributo2"].Value.ToString(), out secondoValore))
                            e.Row.Cells["valoreattributo2"].Value = "";
                    }
                    if (campoTab1.Tipo == "V")
                    {
                        decimal primoValore = decimal.MinValue;
                        if (e.Row.Cells["valoreattributo"].Value != null && !decimal.TryParse(e.Row.Cells["valoreattributo"].Value.ToString(), out primoValore))
                            e.Row.Cells["valoreattributo"].Value = "";

                        decimal secondoValore = decimal.MinValue;
                        if (e.Row.Cells["valoreattributo2"].Value != null && !decimal.TryParse(e.Row.Cells["valoreattributo2"].Value.ToString(), out secondoValore))
                            e.Row.Cells["valoreattributo2"].Value = "";
                    }
                    if (campoTab1.Tipo == "D")
                    {
                        DateTime primoValore = DateTime.MinValue;
                        if (e.Row.Cells["valoreattributo"].Value != null && !DateTime.TryParse(e.Row.Cells["valoreattributo"].Value.ToString(), out primoValore))
                            e.Row.Cells["valoreattributo"].Value = "";

                        DateTime secondoValore = DateTime.MinValue;
                        if (e.Row.Cells["valoreattributo2"].Value != null && !DateTime.TryParse(e.Row.Cells["valoreattributo2"].Value.ToString(), out secondoValore))
                            e.Row.Cells["valoreattributo2"].Value = "";
                    }
                }

                // Any operator other than "da" empties and locks the second value, while "da"
                // unlocks it. Together with the check in CellBeginEdit, a range value exists only
                // for "da".
                if (e.Column.Name == "cmbOperatore" && e.Value != null)
                {
                    if (e.Value.ToString().ToLower() != "da")
                    {
                        e.Row.Cells["valoreattributo2"].Value = "";
                        e.Row.Cells["valoreattributo2"].ReadOnly = true;
                    }
                    else
                    {
                        e.Row.Cells["valoreattributo2"].ReadOnly = false;
                    }

                }

                // Picking the "*" user presets the row to the field named "OperatoreCreatore",
                // operator "=" and value "*". If no field has that name, Find returns null and
                // nothing is set.
                if (e.Column.Name == "cmbCodUtente" && e.Value != null && e.Value.ToString() == "*")
                {
                    CorpoCategoria campoTab1 = clsCorpoCategoria.Find(x => x.Nome == "OperatoreCreatore");

                    // A bound row is changed through its object. A new row that is not yet bound
                    // is changed through its cells.
                    if (e.Row.DataBoundItem != null)
                    {
                        ((ClsUtenteVisibilita)e.Row.DataBoundItem).CodCampo = campoTab1.NumCampo;
                        ((ClsUtenteVisibilita)e.Row.DataBoundItem).Operatore = "=";
                        ((ClsUtenteVisibilita)e.Row.DataBoundItem).ValoreAttributo = "*";
                    }
                    else
                    {
                        e.Row.Cells["cmbCodCampo"].Value = campoTab1.NumCampo;
                        e.Row.Cells["cmbOperatore"].Value = "=";
                        e.Row.Cells["valoreattributo"].Value = "*";
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "grd_CellEndEdit");
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {

            string errorValid = "";
            // Commits the cell still being edited, so the typed value is in the list before it is
            // saved.
            grd.EndEdit();
            ClsWinFormGriglie.MoveCursorToNextRow(grd);
            // The form closes only when the save returns true and errorValid is empty. Any other
            // outcome reports a failed save and keeps the form open with its data.
            if (ClsUtenteVisibilita.SalvaUtentiVisibilitaCategoria(IdCategoriaCorrente, collUtenteVisibilita, out errorValid))
            {

                if (String.IsNullOrEmpty(errorValid))
                {
                    ClsException.GestException(enumErrore.DATO_SALVATO, enumErrorType.INFORMAZIONE);
                    Close();
                }
                else
                {
                    ClsException.GestException(enumErrore.SALVATAGGIO_FALLITO, enumErrorType.INFORMAZIONE);
                }
            }
            else
            {
                ClsException.GestException(enumErrore.SALVATAGGIO_FALLITO, enumErrorType.INFORMAZIONE);
            }
        }
        /// <summary>
        /// Returns the live bound list itself, so callers see, and can change, exactly what the
        /// grid shows.
        /// </summary>
        internal List<ClsUtenteVisibilita> GetVisibilita()
        {
            return collUtenteVisibilita;
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }


        /// <summary>
        /// Deletes only the current row, and only while at least one row is selected. The designer
        /// turns off the grid's own row deletion with AllowDeleteRow = false.
        /// </summary>
        private void btnEliminaRiga_Click_1(object sender, EventArgs e)
        {
            try
            {
                //Elimina la riga corrente
                if (grd.SelectedRows.Count > 0 && grd.MasterView.CurrentRow != null)
                {
                    grd.MasterView.CurrentRow.Delete();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "btnEliminaRiga_Click_1");
            }
        }

        /// <summary>
        /// Copies every rule of the current row's user or group into new rows for a target chosen
        /// in frm_DuplicaVisibilitaEstesa. A row with neither user nor group does nothing.
        /// </summary>
        private void btnDuplicaImpostazioni_Click(object sender, EventArgs e)
        {
            if (grd.CurrentRow != null)
            {

                bool isGrp = false;
                bool isUser = false;
                string objSelezionatoOrigine = "";
                string strOggettoDestinazione = "";
                ClsUtenteVisibilita clsUtVis = (ClsUtenteVisibilita)grd.CurrentRow.DataBoundItem;
                if (clsUtVis != null)
                {
                    if (clsUtVis.CodGruppo != null && clsUtVis.CodGruppo != string.Empty)
                    {
                        isGrp = true;
                        objSelezionatoOrigine = clsUtVis.CodGruppo;
                    }
                    // This check comes after the group check, so when a row has both, the user
                    // code becomes the source.
                    if (clsUtVis.CodUtente != null && clsUtVis.CodUtente != string.Empty)
                    {
                        isUser = true;
                        objSelezionatoOrigine = clsUtVis.CodUtente;
                    }

                    if (!isUser && !isGrp)
                        return;

                    frm_DuplicaVisibilitaEstesa frmDuplica = new frm_DuplicaVisibilitaEstesa(isGrp, objSelezionatoOrigine);
                    frmDuplica.ShowDialog();
                    // An empty target, as when the dialog is closed without a choice, skips the
                    // copy.
                    strOggettoDestinazione = frmDuplica.strOggettoDestinazione;
                    if (!String.IsNullOrEmpty(strOggettoDestinazione) && !String.IsNullOrEmpty(objSelezionatoOrigine) && (isUser || isGrp))
                    {
                        List<ClsUtenteVisibilita> lstVisi = new List<ClsUtenteVisibilita>();
                        // Matching ignores case and surrounding spaces, so "ABC " matches "abc".
                        if (isUser)
                            lstVisi = collUtenteVisibilita.FindAll(x =>x.CodUtente != null&&x.CodUtente != "" && x.CodUtente!= null && x.CodUtente.Trim().ToLower() == objSelezionatoOrigine.Trim().ToLower());
                        else
                            lstVisi = collUtenteVisibilita.FindAll(x => x.CodGruppo != null && x.CodGruppo.Trim().ToLower() == objSelezionatoOrigine.Trim().ToLower());

                        if (lstVisi != null)
                        {
                            foreach (ClsUtenteVisibilita v in lstVisi)
                            {

                                // The code takes the last grid row as the one just added. Its
                                // bound item is filled field by field, with the destination code
                                // in place of the source user or group. Progessivo is not copied.
                                grd.Rows.AddNew();
                                int nIndex = grd.Rows.Count - 1;
                                ClsUtenteVisibilita cUV = (ClsUtenteVisibilita)grd.Rows[nIndex].DataBoundItem;
                                cUV.CodCampo = v.CodCampo;
                                cUV.CodCategoria = v.CodCategoria;
                                cUV.CodDitta = v.CodDitta;
                                if (isGrp)
                                    cUV.CodGruppo = strOggettoDestinazione;
                                if (isUser)
                                    cUV.CodUtente = strOggettoDestinazione;
                                cUV.CopiaFile = v.CopiaFile;
                                cUV.Lettura = v.Lettura;
                                cUV.Operatore = v.Operatore;
                                cUV.Ordinamento = v.Ordinamento;
                                cUV.Scrittura = v.Scrittura;
                                cUV.ValoreAttributo = v.ValoreAttributo;
                                cUV.ValoreAttributo2 = v.ValoreAttributo2;
                                grd.MasterView.Refresh();
                                grd.Rows[nIndex].IsSelected = true;
                                grd.Rows[nIndex].EnsureVisible();
                                grd.Rows[nIndex].IsVisible = true;
                                // For every copied row, each cell in turn is put into edit,
                                // selected and ended.
                                for (int i = 0; i < grd.Columns.Count; i++)
                                {
                                    grd.Rows[nIndex].Cells[i].BeginEdit();
                                    grd.Rows[nIndex].Cells[i].IsSelected = true;
                                    grd.Rows[nIndex].Cells[i].EndEdit();
                                }
                            }
                            // Refreshes once more after the loop, so all new rows are redrawn
                            // together.
                            grd.MasterView.Refresh();
                            grd.Refresh();
                        }

                    }
                }
            }

        }
    }
}
