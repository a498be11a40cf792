/*
 * Shows the stored company records (ClsDitte) in an editable Telerik grid, and saves, deletes and
 * sets access rights for them. On load the list is fetched and bound through ReloadGrid, and the
 * form size saved for the current login is restored. Edits are checked cell by cell in
 * grd_CellValidated for length and duplicates, then row by row in grd_RowValidating, which saves
 * through SalvaRiga. SalvaRiga inserts or updates depending on whether the code already exists in
 * storage. The rights and association dialogs work on the current row, and the rights dialogs
 * first save that row so the company exists before its rights are read by code. On close the form
 * size is stored again.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public class Frm_Ditte : VELTADEX_RadForm
    {
        /// <summary>
        /// In-memory company list bound as the grid's data source; grd_CellValidated searches it
        /// for duplicate codes and descriptions, and each ReloadGrid replaces it with a fresh
        /// fetch.
        /// </summary>
        private List<ClsDitte> lstDitte;
        /// <summary>
        /// Rights of the current company for one object kind, reloaded each time a rights dialog
        /// opens and handed to that dialog.
        /// </summary>
        private List<ClsDirittiDitta> lstDirittiDitta;
        /// <summary>
        /// Group rights of the current company, reloaded each time the groups dialog opens and
        /// passed to it.
        /// </summary>
        private List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta;

        private const string NomeClasse = "Frm_Ditte";
        /// <summary>
        /// Filled as the out value of ClsUtilityTelerik.ValidaCampoCorrente in the association
        /// handler, then passed to the association dialog.
        /// </summary>
        private string codiceDittaCorrente;

        private IContainer components;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnEliminaRiga;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private VELTADEX_RadMenuItem btnAssociaAnagDittaImpInf;
        private VELTADEX_RadMenuItem btnDirittiTabellaBase;
        private VELTADEX_RadMenuItem btnDirittiCategoria;
        private VELTADEX_RadMenuItem btnDirittiGruppi;
        private VELTADEX_RadMenuItem radMenuItem1;
        private VELTADEX_RadMenuItem radMenuItem2;
        private VELTADEX_RadMenuItem AbilitaFiltri;
        private VELTADEX_RadMenuItem DisabilitaFiltri;
        private RadMenu radMenuMetadato;
        private VELTADEX_RadMenuItem btnStrumenti;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        private VELTADEX_RadGridView grd;

        /// <summary>
        /// A failure while building the controls or setting their captions is reported through
        /// ClsException instead of being thrown, so the caller still gets a form instance.
        /// </summary>
        public Frm_Ditte()
        {
            try
            {
                InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (Exception e)
            {
                ClsException.GestException("Eccezione nel caricamento della form:" + Environment.NewLine + e.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Runs after InitializeComponent so the looked-up captions replace the designer's fixed
        /// texts; the wait cursor is restored in finally even when a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("2B69621B-4226-41A2-863A-F59AAA4D516C");
                this.AbilitaFiltri.Text = GetMsg("F191119C-6D23-4C2D-993A-D4CED8F87E18");
                this.btnAssociaAnagDittaImpInf.Text = GetMsg("2E74F200-0FDB-455B-AF5F-C0B3026E0A58");
                this.btnDirittiCategoria.Text = GetMsg("0D4014E0-CDF8-4014-A44F-4FDD4A4603E4");
                this.btnDirittiGruppi.Text = GetMsg("94B7B8B7-98E8-4C74-B60E-E28238EED674");
                this.btnDirittiTabellaBase.Text = GetMsg("38CEBFA2-7A35-4882-92F1-8946B64493AB");
                this.DisabilitaFiltri.Text = GetMsg("B0D88A1B-DA19-4FF3-91B2-2CE7FD5C3313");
            }
            catch (Exception e)
            {
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;

            }
        }

        /// <summary>
        /// Persists the form's width and height per login under the key "FORM_DITTE"; read in
        /// Frm_Ditte_Load and written in Frm_Ditte_FormClosed.
        /// </summary>
        public Lanveren.BusinessObject.GestoreFramework.ClsRecent rec = new Lanveren.BusinessObject.GestoreFramework.ClsRecent();

        private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the size the form had at closing, so the next opening by the same login
                // uses it.
                rec.SetRecent(ClsFramework.Login, "FORM_DITTE", Width, Height);
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "Frm_Ditte_FormClosed");
            }
        }

        /// <summary>
        /// If GetDitte reports failure the grid stays unbound and empty; the rest of the handler
        /// still restores the size.
        /// </summary>
        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            try
            {
                List<ClsDitte> dit = new List<ClsDitte>();
                ClsDitte ditta = new ClsDitte();
                if (ditta.GetDitte(out dit))
                {
                    lstDitte = dit;
                    // ReloadGrid fetches the list again and binds it, then relabels the code
                    // column.
                    ReloadGrid(this.grd);
                }
                int _w;
                int _h;
                // Size is applied and the form recentred only when a stored record exists for this
                // login; otherwise the designer size of 692 by 367 is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE", out _w, out _h))
                {
                    Width = _w;
                    Height = _h;
                    CenterToScreen();
                }
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "Frm_Ditte_Load");
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // Moving the current column away and back lets the grid leave the cell being
                // edited before SalvaRiga reads the row; any error here is ignored and the save
                // still runs.
                this.grd.Columns[0].IsCurrent = true;
                this.grd.Columns[1].IsCurrent = true;
                this.grd.Columns[0].IsCurrent = true;
            }
            catch (Exception)
            {
            }
            // The form closes only after a successful save, so a failed save keeps the user's
            // edits on screen.
            if (SalvaRiga(this.grd.CurrentRow))
            {
                this.Close();
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // After the cursor is moved, editing starts on the first cell of whatever row is
                // now current.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception se)
            {
                ClsException.GestException("Errore in nuova riga:" + Environment.NewLine + se.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.grd.Columns[0].IsCurrent = true;
                this.grd.Columns[1].IsCurrent = true;
                this.grd.Columns[0].IsCurrent = true;
                // The success message depends on SalvaRiga returning true, which it also does when
                // there is no current row.
                if (SalvaRiga(this.grd.CurrentRow))
                {
                    ClsException.GestException(enumErrore.SALVATAGGIOOK, enumErrorType.INFORMAZIONE);
                }
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnSalvaRiga_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;

            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                // Rebinds from storage, so any edit not yet saved disappears from the grid.
                ReloadGrid(this.grd);
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                EliminaRiga();
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnEliminaRiga_Click");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnAssociaAnagDittaImpInf_Click(object sender, EventArgs e)
        {
            try
            {
                Frm_AssocDitteAnagImprInf frm_AssocDitteAnagImprInf = new Frm_AssocDitteAnagImprInf();
                string messaggioErrore = string.Empty;
                // The dialog opens only when ValidaCampoCorrente accepts the current row's
                // "Codice" value; the dialog is modal and is disposed as soon as it closes.
                if (ClsUtilityTelerik.ValidaCampoCorrente(this.grd, "Codice", out this.codiceDittaCorrente))
                {
                    if (messaggioErrore == string.Empty)
                    {
                        frm_AssocDitteAnagImprInf.SetDitta(this.codiceDittaCorrente);
                        frm_AssocDitteAnagImprInf.ShowDialog();
                        frm_AssocDitteAnagImprInf.Dispose();
                    }
                    else
                    {
                        ClsException.GestException(messaggioErrore, enumErrorType.ERRORE, "btnAssociaAnagDittaImpInf_Click");
                    }
                }
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnAssociaAnagDittaImpInf_Click");
            }
        }

        private void btnDirittiTabellaBase_Click(object sender, EventArgs e)
        {
            try
            {
                this.ImpostaDirittiTabellaBase_Categorie(ClsStrutture.enumOggettiPerDiritti.tabelleDiBase);
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnDirittiTabellaBase_Click");
            }
        }

        private void btnDirittiCategoria_Click(object sender, EventArgs e)
        {
            try
            {
                this.ImpostaDirittiTabellaBase_Categorie(ClsStrutture.enumOggettiPerDiritti.categorie);
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnDirittiCategoria_Click");
            }
        }

        private void btnDirittiGruppi_Click(object sender, EventArgs e)
        {
            try
            {
                this.ImpostaDirittiGruppi_Ditte();
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "btnDirittiGruppi_Click");
            }
        }

        /// <summary>
        /// Returns false without a message when the cursor is on the grid's new-row slot, and false
        /// with a message when saving the row fails. Otherwise the row is saved first so the
        /// company exists under its code, then its group rights are loaded and shown in a modal
        /// dialog.
        /// </summary>
        private bool ImpostaDirittiGruppi_Ditte()
        {
            bool result = true;
            try
            {
                if (this.grd.CurrentRow is GridViewNewRowInfo)
                {
                    result = false;
                    return result;
                }
                if (!SalvaRiga(this.grd.CurrentRow))
                {
                    result = false;
                    ClsException.GestException(enumErrore.SALVADITTAANTEPERMODIFICADIRITTI, enumErrorType.ERRORE);
                }
                else
                {
                    this.lstDirittiGruppiDitta = null;
                    // The cleared list is filled again from the current row's code, for example
                    // "A1", so the dialog always receives rights read after the save.
                    this.lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaDitta(this.grd.CurrentRow.Cells["Codice"].Value.ToString());
                    Frm_DirittiGruppiDitta frm_DirittiGruppiDitta = new Frm_DirittiGruppiDitta();
                    frm_DirittiGruppiDitta.Provenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.ditte);
                    frm_DirittiGruppiDitta.PassaCodiceDitta(this.grd.CurrentRow.Cells["Codice"].Value.ToString());
                    frm_DirittiGruppiDitta.SetListaDirittiGruppiDitta(this.lstDirittiGruppiDitta);
                    frm_DirittiGruppiDitta.ShowDialog();
                    frm_DirittiGruppiDitta.Dispose();
                }
            }
            catch (Exception se)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lancio form impostazione diritti gruppo su tabella di base, categorie o fascicoli:" + Environment.NewLine + se.ToString(), enumErrorType.ERRORE, "ImpostaDirittiGruppi_Ditte");
            }
            return result;
        }

        /// <summary>
        /// Works like ImpostaDirittiGruppi_Ditte, but the object kind chooses which rights are
        /// loaded. It is mapped to a one-letter selector: tabelleDiBase gives "T", categorie gives
        /// "C", fascicoli gives "F", and any other value leaves an empty string. For example, the
        /// categories menu item passes categorie, so the rights are read with "C".
        /// </summary>
        private bool ImpostaDirittiTabellaBase_Categorie(ClsStrutture.enumOggettiPerDiritti enumOggettiPerDiritti)
        {
            bool result = true;
            try
            {
                if (this.grd.CurrentRow is GridViewNewRowInfo)
                {
                    result = false;
                    return result;
                }
                if (!SalvaRiga(this.grd.CurrentRow))
                {
                    result = false;
                    ClsException.GestException(enumErrore.SALVADITTAANTEPERMODIFICADIRITTI, enumErrorType.ERRORE);
                }
                else
                {
                    string chiamata = string.Empty;
                    if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.tabelleDiBase)
                    {
                        chiamata = "T";
                    }
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.categorie)
                    {
                        chiamata = "C";
                    }
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.fascicoli)
                    {
                        chiamata = "F";
                    }
                    this.lstDirittiDitta = null;
                    // ClsDirittiDitta.senderStatico is set to this form before the rights are
                    // read.
                    ClsDirittiDitta.senderStatico = this;
                    this.lstDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaDitta(this.grd.CurrentRow.Cells["Codice"].Value.ToString(), chiamata);
                    Frm_DirittiGruppo frm_DirittiGruppo = new Frm_DirittiGruppo();
                    frm_DirittiGruppo.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.ditte);
                    frm_DirittiGruppo.SetCodiceDitta(this.grd.CurrentRow.Cells["Codice"].Value.ToString());
                    frm_DirittiGruppo.SetListaDirittiDitta(this.lstDirittiDitta);
                    // The dialog gets the same enum value that chose the selector letter.
                    frm_DirittiGruppo.SetTipoGestione(enumOggettiPerDiritti);
                    frm_DirittiGruppo.ShowDialog();
                    frm_DirittiGruppo.Dispose();
                }
            }
            catch (Exception se)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lancio form impostazione diritti gruppo su tabella di base, categorie o fascicoli:" + Environment.NewLine + se.ToString(), enumErrorType.ERRORE, "ImpostaDirittiTabellaBase_Categorie");
            }
            return result;
        }

        /// <summary>
        /// Only relabels the "Codice" column; it must run after binding because the grid builds its
        /// columns from the bound list.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                this.grd.Columns["Codice"].HeaderText = "Codice ditta";
            }
            catch (Exception se)
            {
                ClsException.GestException("Errore in impostazione griglia" + se.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }

        /// <summary>
        /// Closes any open editor first, so a pending edit is not committed against the list that
        /// is about to be replaced.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            ClsWinFormGriglie.EndEditor(grid);
            try
            {
                List<ClsDitte> dit = new List<ClsDitte>();
                ClsDitte ditta = new ClsDitte();
                if (ditta.GetDitte(out dit))
                {
                    this.lstDitte = dit;
                    this.grd.DataSource = this.lstDitte;
                    // Columns exist only when binding produced them; an empty column set would
                    // make the "Codice" lookup in ImpostazioniGriglia fail.
                    if (this.grd.Columns.Count > 0)
                    {
                        this.ImpostazioniGriglia();
                    }
                }
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        /// <summary>
        /// Looks the row up in storage by its "Codice" value: a hit is updated, a miss becomes a
        /// new record that is inserted. A null row does nothing and still returns true; any
        /// exception is reported and returns false.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row)
        {
            bool result;
            try
            {
                if (row != null)
                {
                    ClsDitte ditta = new ClsDitte();
                    if (row.Cells["Codice"].Value != null)
                    {
                        ditta = ditta.GetByPK(row.Cells["Codice"].Value);
                    }
                    bool flag = false;
                    // For a new record, all spaces are removed from the code and the cleaned code
                    // is written back to the cell, so " A B1" becomes "AB1" both in storage and on
                    // screen.
                    if (ditta == null)
                    {
                        flag = true;
                        ditta = new ClsDitte();
                        ditta.Codice = row.Cells["Codice"].Value.ToString().Replace(" ", "");
                        row.Cells["Codice"].Value = ditta.Codice;
                    }
                    // A null description cell leaves Descrizione as it is, so an update does not
                    // clear the stored description.
                    if (row.Cells["Descrizione"].Value != null)
                    {
                        ditta.Descrizione = row.Cells["Descrizione"].Value.ToString();
                    }
                    if (flag)
                    {
                        ditta.Insert();
                    }
                    else
                    {
                        ditta.Update();
                    }
                }
                result = true;
            }
            catch (Exception se)
            {
                ClsException.GestException(se.ToString(), enumErrorType.ERRORE, "SalvaRiga");
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Deletion goes through several gates in order. The code held in ClsFramework.CodiceDitta
        /// cannot be deleted, and neither can a company for which ClsBusDitte.GetByDittaBed finds a
        /// record. The user must then confirm, and the password dialog must return GetProcedi true.
        /// The grid's own row deletion is turned off in InitializeComponent, so this method is the
        /// only delete path.
        /// </summary>
        private void EliminaRiga()
        {
            if ((this.grd.SelectedRows.Count > 0) && (this.grd.CurrentRow != null))
            {
                if (!this.grd.CurrentRow.Cells["Codice"].Value.ToString().Equals(ClsFramework.CodiceDitta))
                {
                    ClsBusDitte byDittaBed = ClsBusDitte.GetByDittaBed(this.grd.CurrentRow.Cells["Codice"].Value);
                    if (byDittaBed != null)
                    {
                        // The warning names the AziendaBusiness of the linked record so the user
                        // knows what still uses the company.
                        ClsException.GestException(enumErrore.IMPOSSIBILECANCELLAREDITTASUAZIENDA, enumErrorType.ATTENZIONE, new string[]
						{
							byDittaBed.AziendaBusiness
						});
                        return;
                    }
                    else if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CONFERMCANCELLAZIONEDITTA, new string[]
					{
						this.grd.CurrentRow.Cells["Codice"].Value.ToString()
					}) == DialogResultBF.Yes)
                    {
                        Frm_RichiediPassword frm_RichiediPassword = new Frm_RichiediPassword();
                        frm_RichiediPassword.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.ditte);
                        frm_RichiediPassword.ShowDialog();
                        if (frm_RichiediPassword.GetProcedi() && (this.grd.CurrentRow != null))
                        {
                            ClsDitte ditta = new ClsDitte();
                            if (this.grd.CurrentRow.Cells["Codice"].Value != null)
                            {
                                // The storage record is fetched again by code after the password
                                // dialog, because the current row may have changed while the
                                // dialogs were open.
                                ditta = ditta.GetByPK(this.grd.CurrentRow.Cells["Codice"].Value);
                            }
                            if (ditta != null)
                            {
                                // The grid row is removed only after the stored record is deleted;
                                // if Delete reports failure, the row stays and an error is shown.
                                if (ditta.Delete())
                                {
                                    this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                                    // Any failure from moving the cursor or ending the editor is
                                    // ignored; ActiveEditor is null when no cell is in edit.
                                    try
                                    {
                                        ClsWinFormGriglie.MoveCursorToFirstRow(this.grd);
                                        this.grd.ActiveEditor.EndEdit();
                                    }
                                    catch (Exception)
                                    {
                                    }
                                }
                                else
                                {
                                    ClsException.GestException(enumErrore.ERRORECANCELLAZIONEDITTA, enumErrorType.ERRORE);
                                }
                            }
                            else
                            {
                                // No stored record under this code, so only the grid row is
                                // removed.
                                this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                            }
                            this.grd.DataSource = this.lstDitte;
                        }
                    }
                }
                else
                {
                    ClsException.GestException(enumErrore.CANCELLADITTAEMPTY, enumErrorType.ERRORE);
                }
            }
            // Runs whether or not anything was deleted: the code header is relabelled and the
            // cursor goes back to the first row.
            if (this.grd.Columns.Count > 0)
            {
                this.ImpostazioniGriglia();
                ClsWinFormGriglie.MoveCursorToFirstRow(this.grd);
            }
        }

        /// <summary>
        /// Fires only when editing starts on the "Codice" column. If that code already exists in
        /// storage, the edit is cancelled and both the code and description cells of the row are
        /// made read-only, so a stored key cannot be changed from the grid.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (((e.Row != null) && (e.Row.Cells != null) && (e.Row != null) && e.Column.FieldName.Equals("Codice")) && ((e.Row.Cells["Codice"].Value != null) && new ClsDitte().GetByPK(e.Row.Cells["Codice"].Value) != null))
            {
                e.Row.Cells["Codice"].ReadOnly = true;
                e.Row.Cells["Descrizione"].ReadOnly = true;
                e.Cancel = true;
            }
        }

        /// <summary>
        /// The long test reduces to the current row being modified, whether or not it is bound to
        /// an item, so an unchanged row is accepted without checks or saving.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            if (e.Row != null)
            {
                this.grd.CurrentRow.ErrorText = string.Empty;
                e.Cancel = false;
                if ((((this.grd.CurrentRow.DataBoundItem == null) && this.grd.CurrentRow.IsModified) || (((this.grd.CurrentRow is GridViewNewRowInfo) && (this.grd.CurrentRow.DataBoundItem == null)) && this.grd.CurrentRow.IsModified)) || ((this.grd.CurrentRow.DataBoundItem != null) && this.grd.CurrentRow.IsModified))
                {
                    // A new row with both code and description empty is rejected without a
                    // message.
                    if ((e.Row is GridViewNewRowInfo) && ((e.Row.Cells["Codice"].Value == null) || e.Row.Cells["Codice"].Value.Equals(string.Empty)))
                    {
                        if ((e.Row.Cells["Descrizione"].Value == null) || e.Row.Cells["Descrizione"].Value.Equals(string.Empty))
                        {
                            e.Cancel = true;
                            return;
                        }
                    }
                    // A new row with a description but no code is rejected with a warning asking
                    // for the code.
                    if ((e.Row is GridViewNewRowInfo) && ((e.Row.Cells["Codice"].Value == null) || e.Row.Cells["Codice"].Value.Equals(string.Empty)))
                    {
                        e.Cancel = true;
                        ClsException.GestException(enumErrore.COMPILACAMPOCODICE, enumErrorType.ATTENZIONE);
                        return;
                    }
                    // A new row with a code but no description is rejected and the description
                    // cell is opened for editing.
                    if (e.Row is GridViewNewRowInfo)
                    {
                        if ((e.Row.Cells["Descrizione"].Value == null) || e.Row.Cells["Descrizione"].Value.Equals(string.Empty))
                        {
                            e.Cancel = true;
                            ClsException.GestException(enumErrore.COMPILACAMPODESCRIZIONE, enumErrorType.ATTENZIONE);
                            e.Row.Cells["Descrizione"].BeginEdit();
                        }
                    }
                    // Saving happens here whenever a changed row passes these checks, so edits are
                    // saved when the row loses focus, without pressing Salva.
                    if (!e.Cancel)
                    {
                        this.SalvaRiga(e.Row);
                    }
                }
            }
        }

        /// <summary>
        /// Runs after each cell edit and checks the whole row, not only the edited cell. When the
        /// edited column is "Codice", a code longer than 15 characters gets a warning. Code and
        /// description are then checked for duplicates in lstDitte, ignoring the row's own bound
        /// item.
        /// </summary>
        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
            ClsDitte ditta = new ClsDitte();
            if (e.Row != null)
            {
                e.Row.ErrorText = string.Empty;
                // For example, a 16-character code triggers the maximum-size warning and reopens
                // the code editor; a 15-character code passes.
                if (((e.Column != null) && e.Column.FieldName.Equals("Codice")) && ((e.Row.Cells["Codice"].Value != null) && !(e.Row.Cells["Codice"].Value.ToString() == string.Empty) && e.Row.Cells["Codice"].Value.ToString().Length > 15))
                {
                    ClsException.GestException(enumErrore.DIMENSIONEMASSIMACAMPO, enumErrorType.ATTENZIONE);
                    e.Row.ErrorText = clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DIMENSIONEMASSIMACAMPO, new string[0]);
                    e.Row.Cells["Codice"].BeginEdit();
                }
                e.Row.ErrorText = string.Empty;
                if ((e.Row != null) && (e.Row.Cells["Codice"].Value != null))
                {
                    ditta.Codice = e.Row.Cells["Codice"].Value.ToString();
                    // A changed new row whose code duplicates another item, for example "A1" when
                    // "A1" is already listed, gets a warning, its code cell emptied and the editor
                    // reopened.
                    if (e.Row.IsModified && e.Row is GridViewNewRowInfo)
                    {
                        if (this.lstDitte.Exists(d => d != e.Row.DataBoundItem && d.Codice == ditta.Codice))
                        {
                            ClsException.GestException("Codice esistente.", enumErrorType.ATTENZIONE, "grd_CellValidated");
                            e.Row.ErrorText = "Codice esistente.";
                            e.Row.Cells["Codice"].Value = string.Empty;
                            e.Row.Cells["Codice"].BeginEdit();
                        }
                    }
                    else if ((e.Row != null) && this.lstDitte.Exists(d => d != e.Row.DataBoundItem && d.Codice == ditta.Codice))
                    {
                        ClsException.GestException(enumErrore.CODICEESISTENTE, enumErrorType.ATTENZIONE);
                        e.Row.ErrorText = clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.CODICEESISTENTE, new string[0]);
                        e.Row.Cells["Codice"].BeginEdit();
                    }
                }
                e.Row.ErrorText = string.Empty;
                if ((e.Row != null) && e.Row.Cells["Descrizione"].Value != null)
                {
                    ditta.Descrizione = e.Row.Cells["Descrizione"].Value.ToString();
                    // For a changed new row, a duplicate description warns, reopens the
                    // description editor and ends the handler.
                    if (e.Row.IsModified && e.Row is GridViewNewRowInfo)
                    {
                        if (this.lstDitte.Exists(d => d != e.Row.DataBoundItem && d.Descrizione == ditta.Descrizione))
                        {
                            ClsException.GestException(enumErrore.DESCRIZIONEESISTENTE, enumErrorType.ATTENZIONE);
                            e.Row.ErrorText = clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DESCRIZIONEESISTENTE, new string[0]);
                            e.Row.Cells["Descrizione"].BeginEdit();
                            return;
                        }
                    }
                    else if ((e.Row != null) && this.lstDitte.Exists(d => d != e.Row.DataBoundItem && d.Descrizione == ditta.Descrizione))
                    {
                        ClsException.GestException(enumErrore.DESCRIZIONEESISTENTE, enumErrorType.ATTENZIONE);
                        e.Row.ErrorText = clsErrori.GetErrorDescription(Lanveren.BusinessObject.Utilities.Utility.enumErrore.DESCRIZIONEESISTENTE, new string[0]);
                        e.Row.Cells["Descrizione"].BeginEdit();
                    }
                }
            }
        }

        /// <summary>
        /// Disposes the designer container's components before the base form disposes its controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the top menu with Salva, Nuova riga, Ripristina, Elimina, a Strumenti submenu
        /// holding the association and rights items, and Chiudi. Adds the grid, which fills the
        /// rest of the form, puts the new-row slot at the bottom and turns off grid-side row
        /// deletion. Filtering is enabled but the filter row is hidden. Connects the grid's
        /// CellBeginEdit, RowValidating and CellValidated events and the form's Load and FormClosed
        /// events to the handlers above.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(Frm_Ditte));
            TableViewDefinition viewDefinition = new TableViewDefinition();
            this.radMenuItem1 = new VELTADEX_RadMenuItem();
            this.radMenuItem2 = new VELTADEX_RadMenuItem();
            this.AbilitaFiltri = new VELTADEX_RadMenuItem();
            this.DisabilitaFiltri = new VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnEliminaRiga = new VELTADEX_RadMenuItem();
            this.btnAssociaAnagDittaImpInf = new VELTADEX_RadMenuItem();
            this.btnDirittiTabellaBase = new VELTADEX_RadMenuItem();
            this.btnDirittiCategoria = new VELTADEX_RadMenuItem();
            this.btnDirittiGruppi = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radMenuMetadato = new RadMenu();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new RadMenuSeparatorItem();
            this.grd = new VELTADEX_RadGridView();
            this.radMenuMetadato.BeginInit();
            this.grd.BeginInit();
            this.grd.MasterTemplate.BeginInit();
            ((ISupportInitialize)this).BeginInit();
            base.SuspendLayout();
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem1.Text = "radMenuItem1";
            this.radMenuItem2.Name = "radMenuItem2";
            this.radMenuItem2.Text = "radMenuItem2";
            this.AbilitaFiltri.AccessibleDescription = "AbilitaFiltri";
            this.AbilitaFiltri.AccessibleName = "AbilitaFiltri";
            this.AbilitaFiltri.Name = "AbilitaFiltri";
            this.AbilitaFiltri.Text = "Abilita Filtri";
            this.DisabilitaFiltri.Name = "DisabilitaFiltri";
            this.DisabilitaFiltri.Text = "DisabilitaFiltri";
            this.btnNuovaRiga.BorderHighlightColor = Color.White;
            this.btnNuovaRiga.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = (Image)componentResourceManager.GetObject("btnNuovaRiga.Image");
            this.btnNuovaRiga.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new EventHandler(this.btnNuovaRiga_Click);
            this.btnSalva.BorderHighlightColor = Color.White;
            this.btnSalva.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnSalva.Image = (Image)componentResourceManager.GetObject("btnSalva.Image");
            this.btnSalva.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new EventHandler(this.btnSalvaRiga_Click);
            this.btnRipristina.BorderHighlightColor = Color.White;
            this.btnRipristina.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnRipristina.Image = (Image)componentResourceManager.GetObject("btnRipristina.Image");
            this.btnRipristina.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Click += new EventHandler(this.btnRipristina_Click);
            this.btnEliminaRiga.BorderHighlightColor = Color.White;
            this.btnEliminaRiga.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = (Image)componentResourceManager.GetObject("btnEliminaRiga.Image");
            this.btnEliminaRiga.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new EventHandler(this.btnEliminaRiga_Click);
            this.btnAssociaAnagDittaImpInf.AccessibleDescription = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.AccessibleName = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.BorderHighlightColor = Color.White;
            this.btnAssociaAnagDittaImpInf.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnAssociaAnagDittaImpInf.Image = null;
            this.btnAssociaAnagDittaImpInf.ImageAlignment = ContentAlignment.MiddleLeft;
            this.btnAssociaAnagDittaImpInf.Name = "btnAssociaAnagDittaImpInf";
            this.btnAssociaAnagDittaImpInf.Tag = "Associa ditta impronta informatica";
            this.btnAssociaAnagDittaImpInf.Text = "Associa ditta impronta informatica";
            this.btnAssociaAnagDittaImpInf.TextImageRelation = TextImageRelation.ImageBeforeText;
            this.btnAssociaAnagDittaImpInf.ToolTipText = "Associa anagrafe ditta imp.inf.";
            this.btnAssociaAnagDittaImpInf.Click += new EventHandler(this.btnAssociaAnagDittaImpInf_Click);
            this.btnDirittiTabellaBase.BorderHighlightColor = Color.White;
            this.btnDirittiTabellaBase.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnDirittiTabellaBase.Image = null;
            this.btnDirittiTabellaBase.ImageAlignment = ContentAlignment.MiddleLeft;
            this.btnDirittiTabellaBase.Name = "btnDirittiTabellaBase";
            this.btnDirittiTabellaBase.Tag = "Diritti tabelle di base";
            this.btnDirittiTabellaBase.Text = "Diritti tabelle di base";
            this.btnDirittiTabellaBase.TextImageRelation = TextImageRelation.ImageBeforeText;
            this.btnDirittiTabellaBase.ToolTipText = "Diritti tabelle di base";
            this.btnDirittiTabellaBase.Click += new EventHandler(this.btnDirittiTabellaBase_Click);
            this.btnDirittiCategoria.BorderHighlightColor = Color.White;
            this.btnDirittiCategoria.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnDirittiCategoria.Image = null;
            this.btnDirittiCategoria.ImageAlignment = ContentAlignment.MiddleLeft;
            this.btnDirittiCategoria.Name = "btnDirittiCategoria";
            this.btnDirittiCategoria.Tag = "Diritti categoria";
            this.btnDirittiCategoria.Text = "Diritti categoria";
            this.btnDirittiCategoria.TextImageRelation = TextImageRelation.ImageBeforeText;
            this.btnDirittiCategoria.ToolTipText = "Diritti categoria";
            this.btnDirittiCategoria.Click += new EventHandler(this.btnDirittiCategoria_Click);
            this.btnDirittiGruppi.BorderHighlightColor = Color.White;
            this.btnDirittiGruppi.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnDirittiGruppi.Image = null;
            this.btnDirittiGruppi.ImageAlignment = ContentAlignment.MiddleLeft;
            this.btnDirittiGruppi.Name = "btnDirittiGruppi";
            this.btnDirittiGruppi.Tag = "Diritti gruppi";
            this.btnDirittiGruppi.Text = "Diritti gruppi";
            this.btnDirittiGruppi.TextImageRelation = TextImageRelation.ImageBeforeText;
            this.btnDirittiGruppi.ToolTipText = "Diritti gruppi";
            this.btnDirittiGruppi.Click += new EventHandler(this.btnDirittiGruppi_Click);
            this.btnChiudi.BorderHighlightColor = Color.White;
            this.btnChiudi.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnChiudi.Image = (Image)componentResourceManager.GetObject("btnChiudi.Image");
            this.btnChiudi.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new EventHandler(this.btnEsci_Click);
            this.radMenuMetadato.Items.AddRange(new RadItem[]
			{
				this.btnSalva,
				this.btnNuovaRiga,
				this.btnRipristina,
				this.btnEliminaRiga,
				this.btnStrumenti,
				this.btnChiudi
			});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 0;
            this.btnStrumenti.BorderHighlightColor = Color.White;
            this.btnStrumenti.Image = (Image)componentResourceManager.GetObject("btnStrumenti.Image");
            this.btnStrumenti.ImageAlignment = ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new RadItem[]
			{
				this.btnAssociaAnagDittaImpInf,
				this.radMenuSeparatorItem1,
				this.btnDirittiTabellaBase,
				this.btnDirittiCategoria,
				this.btnDirittiGruppi
			});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = ContentAlignment.MiddleLeft;
            this.grd.Dock = DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 53);
            this.grd.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = GridViewClipboardCutMode.Disabled;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = viewDefinition;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 314);
            this.grd.TabIndex = 1;
            this.grd.CellBeginEdit += new GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.RowValidating += new RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new CellValidatedEventHandler(this.grd_CellValidated);
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new System.Drawing.Size(692, 367);
            base.Controls.Add(this.grd);
            base.Controls.Add(this.radMenuMetadato);
            base.Name = "Frm_Ditte";
            base.RootElement.ApplyShapeToControl = true;
            this.Text = "Gestione ditte";
            base.FormClosed += new FormClosedEventHandler(this.Frm_Ditte_FormClosed);
            base.Load += new EventHandler(this.Frm_Ditte_Load);
            this.radMenuMetadato.EndInit();
            this.grd.MasterTemplate.EndInit();
            this.grd.EndInit();
            ((ISupportInitialize)this).EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }
    }
}
