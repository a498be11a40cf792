/*
 * Edits the barcode mappings of one category. Each mapping has a head (description, code, category
 * code) and a body of rows, and each row gives a type, a category field, a start and a length
 * within a barcode, a value and a note. The caller hands over the category with
 * SetBarcodeMappatura before the form is shown and reads it back with GetCategoria. The form runs
 * in one of two modes: new mapping, with a name box and an empty body, or existing mapping, with a
 * combo of heads whose selection binds that mapping's body to the grid. Grid rows are turned into
 * body objects by GetByInterfaccia for row validation and the barcode check. Salva and
 * EliminaMappatura write the list back to the category, and its ValidaMappatureBarcode decides
 * whether they succeed.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Edits the barcode mappings of one category. Work is done on the category's own list, and the
    /// copy taken on opening and after each save or delete is used only to discard changes on close.
    /// </summary>
    public class Frm_MappaturaBarcode : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_MappaturaBarcode";
        /// <summary>
        /// Reads and stores the form's width and height under the current login and the key
        /// "FORM_BARCODE_MAPPATURA", on load and on close.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// True in new-mapping mode and false in existing-mapping mode. VerificaCambiamenti and
        /// Salva choose their checks by it.
        /// </summary>
        private bool bIsNuovaMappatura;
        private bool bIsNuovaCategoria;
        /// <summary>
        /// Stays true until the first pass through btnModificaMappaturaEsistente_Click, which Load
        /// makes. That first pass skips the unsaved-data prompt.
        /// </summary>
        private bool bPrimoAccesso = true;
        /// <summary>
        /// Category code from SetBarcodeMappatura. Salva writes it into the head, GetByInterfaccia
        /// writes it into every body row, and the barcode check receives it.
        /// </summary>
        private int? iCodiceCategoriaSel = 0;
        /// <summary>
        /// Index of the row whose pre-edit values are held in riga. The value -999 means no row, so
        /// the next cell validation on any row takes a fresh snapshot.
        /// </summary>
        private int iRowIndex = -999;
        // Campi di lavoro
        private GridViewRowInfo riga;
        /// <summary>
        /// Mapping shown in the grid. In new mode it is a fresh object with an empty body. After a
        /// combo selection it is a fresh object sharing the head and body collection of the chosen
        /// mapping, so grid edits land in the category's own objects.
        /// </summary>
        private ClsBarcodeMappatura mappaturacorrente;
        private ClsBarcodeMappatura mappaturacorrenteOrigine;
        /// <summary>
        /// Heads of the mappings, bound to the combo. SetBarcodeMappatura, Salva and
        /// EliminaMappatura keep it in step with clsMappaturaBarcode.
        /// </summary>
        private TestaMappaturaBarcode_Collection lst_TestaBarcode = new TestaMappaturaBarcode_Collection();
        /// <summary>
        /// The same list object as the category's BarcodeMappatura, not a copy, so adds and removes
        /// here change the category directly.
        /// </summary>
        private List<ClsBarcodeMappatura> clsMappaturaBarcode;
        private List<ClsBarcodeMappatura> clsMappaturaBarcodeOrigine;
        /// <summary>
        /// The category given by the caller and returned by GetCategoria. Its
        /// ValidaMappatureBarcode decides whether a save or delete is accepted.
        /// </summary>
        private ClsCategoria categoriaCorrente;
        /// <summary>
        /// The category's own fields. They feed the field combo column and let stored field numbers
        /// be matched to a field.
        /// </summary>
        private List<CorpoCategoria> collCorpoCategoria = new List<CorpoCategoria>();

        /// <summary>
        /// Builds the designer controls first, then sets the translated captions on them. A failure
        /// is reported through GestException and not rethrown, so the form may still open partly
        /// built.
        /// </summary>
        public Frm_MappaturaBarcode()
        {
            try
            {
                this.InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        /// <summary>
        /// InitializeDesignComponent
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor covers the message lookups, and the finally block puts it back even
            // when a lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each caption is looked up by key. If one lookup throws, the catch skips the
                // rest, and those keep their designer text.
                this.Text = GetMsg("9ABC0AA4-7AD1-40E0-8206-087E768FC1BC");
                this.btnEliminaMappatura.Text = GetMsg("2276EB5F-74B7-443F-957C-34EF6EFA5686");
                this.btnEliminaRiga.Text = GetMsg("DC881B6D-465D-404A-8D63-62BF52417A89");
                this.btnModificaMappaturaEsistente.Text = GetMsg("9B1DF4D8-A583-49CD-8F9A-8A017A2CE921");
                btnVerificaBarcode.Text = GetMsg("52A49C4F-95A9-4899-BC29-44B47AB1DF50");
                this.lblNuovaTabellaBase.Text = GetMsg("2D79DCC5-3F85-49AF-9B7D-55B0EFBB7A45");
                this.radLabel2.Text = GetMsg("3E8A1A1D-9D90-432B-BDC2-808917774082");
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #region LOAD ZONE
        // CARICO LA COMBO dall'oggetto di business
        private void LoadCombo()
        {
            // Binds the combo to the head list, showing Descrizione and using Codice as the value,
            // then clears every form of selection so no mapping is chosen. When the index actually
            // changes, the selection handler's else branch reloads the grid with no body.
            this.cmbTestaMappatura.Width = 200;
            this.cmbTestaMappatura.DisplayMember = "Descrizione";
            this.cmbTestaMappatura.Text = "Selezionare un valore";
            this.cmbTestaMappatura.ValueMember = "Codice";
            this.cmbTestaMappatura.DataSource = this.lst_TestaBarcode;
            this.cmbTestaMappatura.SelectedItem = null;
            this.cmbTestaMappatura.SelectedValue = null;
            this.mappaturacorrente.CorpoMappaBarcode = null;
            cmbTestaMappatura.SelectedIndex = -1;
        }
        /// <summary>
        /// SetBarcodeMappatura
        /// </summary>
        /// <param name="bIsNuova"></param>
        /// <param name="iCodiceCategoria"></param>
        /// <param name="categoria"></param>
        public void SetBarcodeMappatura(bool bIsNuova, int iCodiceCategoria, ClsCategoria categoria)
        {
            // The form becomes the sender for the category's messages. A missing list is replaced
            // by an empty one, so later Add, Find and Count calls on it work.
            this.categoriaCorrente = categoria;
            this.categoriaCorrente.senderPerGestore = this;
            if (categoria.BarcodeMappatura == null)
            {
                categoria.BarcodeMappatura = new List<ClsBarcodeMappatura>();
            }
            this.clsMappaturaBarcode = categoria.BarcodeMappatura;
            // Copy of the list as it was on opening, holding the same mapping objects; Salva and
            // EliminaMappatura take it again. btnEsci_Click puts it back when changes are discarded.
            this.clsMappaturaBarcodeOrigine = new List<ClsBarcodeMappatura>();
            this.clsMappaturaBarcodeOrigine.AddRange(categoria.BarcodeMappatura);
            // One head per mapping goes into the combo source, in list order. The head objects are
            // shared, not copied.
            foreach (ClsBarcodeMappatura m in categoria.BarcodeMappatura)
            {
                this.lst_TestaBarcode.Add(m.TestaMappaBarcode);
            }
            this.collCorpoCategoria = categoria.CorpoCAT;
            this.bIsNuovaCategoria = bIsNuova;
            if (iCodiceCategoria == 0)
            {
                iCodiceCategoriaSel = 0;
            }
            else
            {
                iCodiceCategoriaSel = iCodiceCategoria;
            }
            // With at least one mapping the form opens on the combo in existing mode. With none it
            // opens in new mode with an empty grid.
            if (this.clsMappaturaBarcode.Count > 0)
            {
                LoadCombo();
                AbilitaModificaMappatureEsistenti(Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes);
            }
            else
            {
                AbilitaInserimentoNuovaMappatura();
            }
        }
        /// <summary>
        /// GetCategoria
        /// </summary>
        /// <returns></returns>
        public ClsCategoria GetCategoria()
        {
            // Returns the object given to SetBarcodeMappatura. Its list is as left by the last
            // save or delete, or as put back by btnEsci_Click.
            return this.categoriaCorrente;
        }
        #endregion
        #region CLICK ZONE
        // CLICK SU PULSANTE
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                // Commits any open cell editor so its value reaches the row before the checks
                // below.
                this.grd.EndEdit();
                if (VerificaCambiamenti())
                {
                    // Leaving the row and coming back makes the grid run RowValidating on it. That
                    // handler fills ErrorText when the row fails, and the save only goes ahead
                    // while ErrorText is empty.
                    ClsWinFormGriglie.MoveCursorToNextRow(grd);
                    ClsWinFormGriglie.MoveCursorToPrevRow(grd);
                    if (string.IsNullOrEmpty(this.grd.CurrentRow.ErrorText))
                    {
                        if (Salva())
                        {
                            // After a successful save the form goes to new-mapping mode, clearing
                            // the name and the grid for the next mapping.
                            AbilitaInserimentoNuovaMappatura();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnSalva_Click");
            }
        }
        /// <summary>
        /// btnNuovo_Click
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                // With the new row placed at the bottom, moving to the last row lands on it, and
                // the first cell opens for typing. With no name in new mode, no selected mapping,
                // or an empty grid, VerificaCambiamenti is false and nothing happens.
                if (this.VerificaCambiamenti())
                {
                    ClsWinFormGriglie.MoveCursorToLastRow(grd);
                    grd.CurrentRow.Cells[0].BeginEdit();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnNuovo_Click");
            }
        }
        /// <summary>
        /// btnRipristina_Click
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.grd.CurrentRow != null)
                {
                    // Index -1 marks the grid's new row, which is not part of Rows. In that case a
                    // data row at the new row's end of the grid is deleted: the last one when the
                    // new row sits at the bottom, otherwise the first.
                    if (grd.SelectedRows.Count > 0 || this.grd.CurrentRow.Index == -1)
                    {
                        if (this.grd.CurrentRow.Index == -1)
                        {
                            if (this.grd.CurrentRow is GridViewNewRowInfo && this.grd.Rows.Count > 0)
                            {
                                if (this.grd.MasterTemplate.AddNewRowPosition == SystemRowPosition.Bottom)
                                {
                                    this.grd.Rows[this.grd.Rows.Count - 1].Delete();
                                }
                                else
                                {
                                    this.grd.Rows[0].Delete();
                                }
                            }
                        }
                        else
                        {
                            // For a data row, the snapshot taken in grd_CellValidating is copied
                            // back cell by cell, matched by column name.
                            if (this.riga != null)
                            {
                                foreach (GridViewCellInfo c in this.riga.Cells)
                                {
                                    this.grd.CurrentRow.Cells[c.ColumnInfo.Name].Value = c.Value;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }
        /// <summary>
        /// btnEliminaRiga_Click
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Deletion needs data to be present, no validation error on the current row, and
            // exactly one selected row, and the user must confirm.
            if (VerificaCambiamenti())
            {
                if (string.IsNullOrEmpty(this.grd.CurrentRow.ErrorText))
                {
                    if (this.grd.SelectedRows.Count == 1)
                    {
                        if (this.grd.CurrentRow != null)
                        {
                            if (ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.SEI_SICURO_DI_VOLER_ELIMINARE_QUESTO_ELEMNETO, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes)
                            {
                                EliminaRiga();
                            }
                        }
                    }
                }
            }
        }
        private void btnNuovaMappatura_Click(object sender, EventArgs e)
        {
            // Switches to new-mapping mode at once, without the prompt used by the
            // existing-mapping button.
            AbilitaInserimentoNuovaMappatura();
        }
        private void btnModificaMappaturaEsistente_Click(object sender, EventArgs e)
        {
            // On the first call, made from Load, it goes straight to existing mode. Later calls
            // with data present ask the user first. Yes rebuilds the combo, while No only clears
            // bIsNuovaMappatura and leaves the controls as they are.
            if (!this.bPrimoAccesso && VerificaCambiamenti())
            {
                // se la mappatura non è stata salvata avverto l'utente della perdita
                Utility.DialogResultBF res = ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ATTENZIONE_VI_E_STATO_DATO_UN_NOME_MA_IL_DATO_NON_E_STATO_SALVATO_MODIFICHE_ANDRANNO_PERSE, Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo);
                AbilitaModificaMappatureEsistenti(res);
            }
            else
            {
                AbilitaModificaMappatureEsistenti(Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes);
                this.bPrimoAccesso = false;
            }
        }
        private void btnEliminaMappatura_Click(object sender, EventArgs e)
        {
            // Only a mapping whose head has a description is offered for deletion, and that
            // description appears in the confirmation text.
            if (this.mappaturacorrente.TestaMappaBarcode.Descrizione != null)
            {
                if (ClsMessaggioCustom.showOptionOKCancel(Lanveren.BusinessObject.Utilities.Utility.enumErrore.SEI_SICURO_DI_VOLER_ELIMINARE_LA_MAPPATURA_DI_NOME_0, this.mappaturacorrente.TestaMappaBarcode.Descrizione) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.OK)
                {
                    EliminaMappatura();
                }
            }
        }
        private void btnEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // With data present the user is asked. Yes puts the saved list back and closes,
                // and No keeps the form open. With no data present the form closes at once.
                if (VerificaCambiamenti())
                {
                    // se la mappatura non è stata salvata avverto l'utente della perdita
                    if (ClsMessaggioCustom.show(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ATTENZIONE_VI_E_STATO_DATO_UN_NOME_MA_IL_DATO_NON_E_STATO_SALVATO_MODIFICHE_ANDRANNO_PERSE,
                    Lanveren.BusinessObject.Utilities.Utility.MessageBoxButtonsBF.YesNo) == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes)
                    {
                        // Yes discards the session: the list as it was on opening, or at the last
                        // save or delete, is put back both here and on the category. That copy holds the same mapping objects, so
                        // it restores which mappings are in the list, while the objects themselves
                        // are the ones edited.
                        this.clsMappaturaBarcode = this.clsMappaturaBarcodeOrigine;
                        this.categoriaCorrente.BarcodeMappatura = this.clsMappaturaBarcodeOrigine;
                        this.Close();
                    }
                }
                else
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnEsci_Click");
            }
        }
        #endregion
        #region FUNZIONI GENERALI
        // VERIFICA se i dati esistenti sono stati modificati, 
        // restituisce true per continuare
        // restituisce false per perdere i dati modificati
        public bool VerificaCambiamenti()
        {
            // Does not compare against saved data. It returns true when the current mode holds
            // something to act on. New mode needs a non-empty name and at least one data row.
            // Existing mode needs a selected mapping and at least one row. For example, new mode
            // with name "X" and an empty grid gives false. An exception gives true.
            try
            {
                if (this.bIsNuovaMappatura)
                {
                    if (this.txtDescrizioneMappaturaBarcode.Text.Equals(string.Empty) || this.grd.Rows.Count <= 0)
                    {
                        return false;
                    }
                }
                else
                {
                    if (this.cmbTestaMappatura.SelectedIndex == -1)
                    {
                        return false;
                    }
                    if ((this.grd.Rows.Count <= 0))
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "VerificaCambiamenti");
                return true;
            }
        }
        /// <summary>
        /// EliminaMappatura
        /// </summary>
        /// <returns></returns>
        public bool EliminaMappatura()
        {
            try
            {
                // The mapping and its head are found by description equal to the current one. With
                // duplicate descriptions only the first of each is removed.
                if (this.VerificaCambiamenti())
                {
                    // rimuovo dalla lista la mappatura corrente
                    ClsBarcodeMappatura clsMB = this.clsMappaturaBarcode.Find(c => c.TestaMappaBarcode.Descrizione.Equals(mappaturacorrente.TestaMappaBarcode.Descrizione));
                    this.clsMappaturaBarcode.Remove(clsMB);
                    TestaMappaturaBarcode t = this.lst_TestaBarcode.Find(c => c.Descrizione.Equals(mappaturacorrente.TestaMappaBarcode.Descrizione));
                    this.lst_TestaBarcode.Remove(t);
                    if (cmbTestaMappatura.SelectedIndex != -1)
                    {
                        // Drops the selected entry from the combo items. LoadCombo rebinds the
                        // combo later when the delete succeeds.
                        this.cmbTestaMappatura.Items.RemoveAt(this.cmbTestaMappatura.SelectedIndex);
                    }
                    // The stored mapping is deleted through the found object only when its head
                    // has both a category code and a code. A head lacking either is only dropped
                    // from the lists.
                    if (this.mappaturacorrente.TestaMappaBarcode.CodCategoria != null)
                    {
                        if (this.mappaturacorrente.TestaMappaBarcode.Codice != null)
                        {
                            clsMB.EliminaMappaturaByCategoria((int)this.mappaturacorrente.TestaMappaBarcode.CodCategoria, (int)this.mappaturacorrente.TestaMappaBarcode.Codice);
                        }
                    }
                    this.categoriaCorrente.BarcodeMappatura = clsMappaturaBarcode;
                    // If the category rejects the list, false is returned. The removals above stay
                    // in the lists, and the origin copy keeps the list from before.
                    if (this.categoriaCorrente.ValidaMappatureBarcode())
                    {
                        // OK
                        this.clsMappaturaBarcodeOrigine = new List<ClsBarcodeMappatura>(this.clsMappaturaBarcode);
                        if (clsMappaturaBarcode.Count > 0)
                        {
                            // Mappings left: back to existing mode. None left: new mode. A success
                            // message follows, then the combo is rebound.
                            AbilitaModificaMappatureEsistenti(Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes);
                        }
                        else
                        {
                            AbilitaInserimentoNuovaMappatura();
                        }
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.SUCCESSO_OPERAZIONE_1, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        LoadCombo();
                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "EliminaMappatura");
                return false;
            }
        }
        /// <summary>
        /// Salva
        /// </summary>
        /// <returns></returns>
        public bool Salva()
        {
            try
            {
                // In new mode the typed name becomes the description. In either mode the head
                // takes the category code.
                if (this.bIsNuovaMappatura)
                {
                    this.mappaturacorrente.TestaMappaBarcode.Descrizione = this.txtDescrizioneMappaturaBarcode.Text;
                }
                this.mappaturacorrente.TestaMappaBarcode.CodCategoria = iCodiceCategoriaSel;
                // Only a new mapping is appended. In existing mode the head and body are already
                // the category's objects, so grid edits are in place without an add.
                if (this.bIsNuovaMappatura)
                {
                    this.lst_TestaBarcode.Add(this.mappaturacorrente.TestaMappaBarcode);
                    this.clsMappaturaBarcode.Add(this.mappaturacorrente);
                }
                this.categoriaCorrente.BarcodeMappatura = this.clsMappaturaBarcode;

                this.categoriaCorrente.senderPerGestore = this;
                // The category validates the whole list. On success the origin copy is retaken, so
                // a later discard on close goes back to this saved state.
                if (categoriaCorrente.ValidaMappatureBarcode())
                {
                    this.clsMappaturaBarcodeOrigine = new List<ClsBarcodeMappatura>(this.clsMappaturaBarcode);
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.SUCCESSO_OPERAZIONE_0, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, new string[] { this.mappaturacorrente.TestaMappaBarcode?.Descrizione });
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Salva");
                return false;
            }
        }
        /// <summary>
        /// GetByInterfaccia
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        private CorpoMappaturaBarcode GetByInterfaccia(GridViewRowInfo riga)
        {
            // Builds a body object from one grid row. The field number comes from the combo cell,
            // where Convert.ToInt32 turns null into 0. Start and length are set only when their
            // cells hold a value. A null note becomes an empty string, while a null value stays
            // null. Category and head codes come from the form, not the row.
            try
            {
                CorpoMappaturaBarcode c = new CorpoMappaturaBarcode(this);
                c.CodCampo = Convert.ToInt32(riga.Cells["cmbCodCampo"].Value);
                if (riga.Cells["cmbTipo"].Value != null)
                {
                    c.TipoDato = riga.Cells["cmbTipo"].Value.ToString();
                }
                
                c.CodCategoria = iCodiceCategoriaSel;
                c.CodiceTestaMappatura = this.mappaturacorrente.TestaMappaBarcode.Codice;
                if (riga.Cells["Inizio"].Value != null)
                {
                    c.Inizio = Convert.ToInt32(riga.Cells["Inizio"].Value);
                }
                if (riga.Cells["Lunghezza"].Value != null)
                {
                    c.Lunghezza = Convert.ToInt32(riga.Cells["Lunghezza"].Value);
                }
                c.Note = riga.Cells["Note"].Value == null ? String.Empty : riga.Cells["Note"].Value.ToString();
                c.Valore = riga.Cells["Valore"].Value == null ? null : riga.Cells["Valore"].Value.ToString();

                // Writes the combo values back into the hidden bound columns, so the row's bound
                // fields match what the combos show. For example, a field combo set to 3 writes
                // CodCampo 3. A null head code is written as 0.
                riga.Cells["CodCategoria"].Value = c.CodCategoria;
                riga.Cells["CodCampo"].Value = c.CodCampo;
                riga.Cells["Tipodato"].Value = c.TipoDato;
                riga.Cells["CodiceTestaMappatura"].Value =Convert.ToInt32(c.CodiceTestaMappatura);
                return c;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByInterfaccia");
                // On any exception it returns null, so the lists built by the callers can contain
                // null entries.
                return null;
            }
        }
        /// <summary>
        /// GetByCls
        /// </summary>
        /// <param name="riga"></param>
        /// <returns></returns>
        private GridViewRowInfo GetByCls(CorpoMappaturaBarcode riga)
        {
            try
            {
                GridViewRowInfo r = new GridViewDataRowInfo(null);
                r.Cells["cmbCodCampo"].Value = riga.CodCampo;
                r.Cells["cmbTipo"].Value = riga.TipoDato;
                r.Cells["Inizio"].Value = riga.Inizio;
                r.Cells["Lunghezza"].Value = riga.Lunghezza;
                r.Cells["Note"].Value = riga.Note;
                r.Cells["Valore"].Value = riga.Valore;
                r.Cells["CodCategoria"].Value = riga.CodCategoria;
                r.Cells["CodCampo"].Value = riga.CodCampo;
                r.Cells["Tipodato"].Value = riga.TipoDato;
                r.Cells["CodiceTestaMappatura"].Value = riga.CodiceTestaMappatura;
                return r;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByCls");
                return null;
            }
        }
        /// <summary>
        /// EliminaRiga
        /// </summary>
        /// <returns></returns>
        private bool EliminaRiga()
        {
            try
            {
                // Deletes the current row only when exactly one row is selected. True means Delete
                // was called on it.
                if (this.grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
                {
                    this.grd.Rows[this.grd.CurrentRow.Index].Delete();
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "EliminaRiga");
                return false;
            }
        }
        /// <summary>
        /// ReloadGrid
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="corpo"></param>
        public void ReloadGrid(RadGridView grid, CorpoMappaturaBarcode_Collection corpo)
        {
            try
            {
                // Binding must come first, because ImpostazioniGriglia looks up the combo columns
                // that ValorizzaDataSource adds.
                this.ValorizzaDataSource(grid, corpo);
                this.ImpostazioniGriglia(grid);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ReloadGrid");
            }
        }
        /// <summary>
        /// ValorizzaDataSource
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="corpo"></param>
        public void ValorizzaDataSource(RadGridView grid, CorpoMappaturaBarcode_Collection corpo)
        {
            try
            {
                // Binding generates a column for each bound property. The three combo columns are
                // removed by name first, so repeated reloads do not stack duplicates. With a null
                // source no combo column is added back.
                grid.DataSource = corpo;
                grid.Columns.Remove("cmbCodCampo");
                grid.Columns.Remove("cmbTipo");
                grid.Columns.Remove("cmbVerificaBarcode");
                if (grid.DataSource != null)
                {
                    // The field combo shows the category fields' Descrizione and stores NumCampo.
                    GridViewComboBoxColumn comboBoxColumn1 = new GridViewComboBoxColumn();
                    comboBoxColumn1.FieldName = "cmbCodCampo";
                    grid.Columns.Add(comboBoxColumn1);
                    comboBoxColumn1.DataSource = this.collCorpoCategoria;
                    comboBoxColumn1.Width = 150;
                    comboBoxColumn1.DisplayMember = "Descrizione";
                    comboBoxColumn1.ValueMember = "NumCampo";

                    // The type combo lists the Key/Value pairs from GetValoriTipoBarcode, showing
                    // the Value and storing the Key.
                    GridViewComboBoxColumn comboBoxColumn2 = new GridViewComboBoxColumn();
                    comboBoxColumn2.FieldName = "cmbTipo";
                    grid.Columns.Add(comboBoxColumn2);
                    comboBoxColumn2.DataSource = ClsBarcodeMappatura.GetValoriTipoBarcode();
                    comboBoxColumn2.Width = 150;
                    comboBoxColumn2.DisplayMember = "Value";
                    comboBoxColumn2.ValueMember = "Key";

                    // Read-only column that btnVerificaBarcode_Click fills with the text cut from
                    // the test barcode for each row.
                    GridViewComboBoxColumn comboBoxColumn3 = new GridViewComboBoxColumn();
                    comboBoxColumn3.FieldName = "cmbVerificaBarcode";
                    comboBoxColumn3.HeaderText = "Dati estratti";
                    grid.Columns.Add(comboBoxColumn3);
                    comboBoxColumn3.Width = 150;
                    comboBoxColumn3.DisplayMember = "Value";
                    comboBoxColumn3.ValueMember = "Key";
                    comboBoxColumn3.ReadOnly = true;

                    // Fills the combos from the bound columns. The type combo copies TipoDato. The
                    // field combo shows the field whose category and number match the row, or 0
                    // when none matches. For example, a row with CodCategoria 7 and CodCampo 3
                    // shows field 3 if the field (7,3) exists, otherwise 0.
                    for (int i = 0; i < grid.Rows.Count; i++)
                    {
                        grid.Rows[i].Cells["cmbTipo"].Value = grid.Rows[i].Cells["TipoDato"].Value;                        
                        var v = this.collCorpoCategoria.Find(c => c.CodCategoria == Convert.ToInt32(grid.Rows[i].Cells["CodCategoria"].Value) && c.NumCampo == Convert.ToInt32(grid.Rows[i].Cells["CodCampo"].Value));
                        if (v != null)
                        {
                            grid.Rows[i].Cells["cmbCodCampo"].Value = v.NumCampo;
                        }
                        else
                        {
                            grid.Rows[i].Cells["cmbCodCampo"].Value = 0;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaDataSource");
            }
        }
        /// <summary>
        /// ImpostazioniGriglia
        /// </summary>
        /// <param name="grid"></param>
        public void ImpostazioniGriglia(RadGridView grid)
        {
            try
            {
                // Runs only when the form's grid has a source. It hides the bound key columns,
                // titles the two combos, sets widths, then sets the Note width to 200.
                if (this.grd.DataSource != null)
                {
                    grid.Columns["CodiceTestaMappatura"].IsVisible = false;
                    grid.Columns["Progressivo"].IsVisible = false;
                    grid.Columns["CodCategoria"].IsVisible = false;
                    grid.Columns["CodCampo"].IsVisible = false;
                    grid.Columns["TipoDato"].IsVisible = false;
                    grid.Columns["cmbCodCampo"].HeaderText = "Campo Categoria";
                    grid.Columns["cmbTipo"].HeaderText = "Tipo Dato";
                    Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(grid);
                    grid.Columns["Note"].Width = 200;
                    // Each move uses the column's current index, so after the six moves Tipo,
                    // Campo, Inizio, Lunghezza, Valore and Note sit at positions 0 to 5, with all
                    // other columns after them.
                    grid.Columns.Move(grid.Columns["cmbTipo"].Index, 0);
                    grid.Columns.Move(grid.Columns["cmbCodCampo"].Index, 1);
                    grid.Columns.Move(grid.Columns["Inizio"].Index, 2);
                    grid.Columns.Move(grid.Columns["Lunghezza"].Index, 3);
                    grid.Columns.Move(grid.Columns["Valore"].Index, 4);
                    grid.Columns.Move(grid.Columns["Note"].Index, 5);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }
        #endregion
        #region PopolaInterfaccia
        /// <summary>
        /// AbilitaInserimentoNuovaMappatura
        /// </summary>
        private void AbilitaInserimentoNuovaMappatura()
        {
            try
            {
                // Shows the name box and hides and unbinds the combo. Both sit at the same spot,
                // so only one is visible at a time. The new mapping's empty body is bound to the
                // grid, so rows typed in go into that body.
                this.bIsNuovaMappatura = true;
                this.txtDescrizioneMappaturaBarcode.Text = string.Empty;
                this.txtDescrizioneMappaturaBarcode.Visible = true;
                this.cmbTestaMappatura.DataSource = null;
                this.cmbTestaMappatura.Visible = false;
                this.mappaturacorrente = null;
                this.mappaturacorrente = new ClsBarcodeMappatura(this);
                this.mappaturacorrente.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                this.ReloadGrid(grd, this.mappaturacorrente.CorpoMappaBarcode);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "AbilitaInserimentoNuovaMappatura");
            }
        }
        /// <summary>
        /// AbilitaModificaMappatureEsistenti
        /// </summary>
        private void AbilitaModificaMappatureEsistenti(Lanveren.BusinessObject.Utilities.Utility.DialogResultBF res)
        {
            try
            {
                // The mode flag is cleared in every case, but the controls are switched and the
                // combo rebuilt only on Yes. LoadCombo leaves nothing selected, so the user must
                // pick a mapping.
                this.bIsNuovaMappatura = false;
                if (res == Lanveren.BusinessObject.Utilities.Utility.DialogResultBF.Yes)
                {
                    this.txtDescrizioneMappaturaBarcode.Text = string.Empty;
                    this.txtDescrizioneMappaturaBarcode.Visible = false;
                    this.cmbTestaMappatura.Visible = true;
                    LoadCombo();
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "AbilitaModificaMappatureEsistenti");
            }
        }
        #endregion

        #region Eventi griglia
        /// <summary>
        /// grd_CellValueChanged
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            try
            {
                // Runs on any cell change of the current row and reacts to its type cell. "C" sets
                // the hidden CodCampo to 0, locks the field combo and empties it. "A" unlocks the
                // field combo and clears Valore. Any other type changes nothing.
                if (this.grd.CurrentRow != null)
                {
                    if (this.grd.CurrentRow.Cells["cmbTipo"].Value != null)
                    {
                        if (this.grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals("C"))
                        {
                            this.grd.CurrentRow.Cells["CodCampo"].Value = 0;
                            this.grd.CurrentRow.Cells["cmbCodCampo"].ReadOnly = true;
                            this.grd.CurrentRow.Cells["cmbCodCampo"].Value = null;
                        }
                        else if (this.grd.CurrentRow.Cells["cmbTipo"].Value.ToString().Equals("A"))
                        {
                            this.grd.CurrentRow.Cells["cmbCodCampo"].ReadOnly = false;
                            this.grd.CurrentRow.Cells["Valore"].Value = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "grd_CellValueChanged");
            }
        }
        /// <summary>
        /// grd_CellValidating
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                // CellValidating fires before the new value is committed, so the copied cells hold
                // the row's old values. The copy is taken only when the row index differs from
                // iRowIndex. For example, editing Inizio from 2 to 4 on row 1 stores Inizio 2, and
                // a later edit on the same row keeps that snapshot.
                if (e.Row != null)
                {
                    if (e.RowIndex != this.iRowIndex)
                    {
                        this.iRowIndex = e.RowIndex;
                        GridViewRowInfo currentRow = new GridViewDataRowInfo(e.Row.ViewInfo);

                        foreach (GridViewCellInfo c in e.Row.Cells)
                        {
                            currentRow.Cells[c.ColumnInfo.Name].Value = c.Value;
                        }
                        this.riga = currentRow;
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "grd_CellValidating");
            }
        }
        /// <summary>
        /// grd_RowValidating
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            try
            {
                // Every data row is converted so Valida can check the current row against the
                // others. The list includes the current row when it is a bound row, but not the
                // grid's new row.
                List<CorpoMappaturaBarcode> collTutteLeRighe = new List<CorpoMappaturaBarcode>();
                foreach (GridViewRowInfo row in this.grd.Rows)
                {
                    collTutteLeRighe.Add(this.GetByInterfaccia(row));
                }

                if (this.grd.CurrentRow != null)
                {
                    // The error is cleared first, so a row that now passes loses an earlier error
                    // message.
                    this.grd.CurrentRow.ErrorText = string.Empty;
                    e.Cancel = false;
                    CorpoMappaturaBarcode riga;
                    // Only a modified row is validated: a bound data row, or the new row before it
                    // is bound. Other rows pass unchecked.
                    if ((!(this.grd.CurrentRow is GridViewNewRowInfo) && this.grd.CurrentRow.DataBoundItem != null && this.grd.CurrentRow.IsModified)
                        || (this.grd.CurrentRow is GridViewNewRowInfo && this.grd.CurrentRow.DataBoundItem == null && this.grd.CurrentRow.IsModified))
                    {
                        riga = this.GetByInterfaccia(this.grd.CurrentRow);
                    }
                    else
                    {
                        riga = null;
                    }
                    if (riga != null)
                    {
                        riga.senderPerGestore = this;
                        if (!riga.Valida(collTutteLeRighe))
                        {
                            // Cancelling keeps the user on the row. The error text set here is
                            // what btnSalva_Click and btnEliminaRiga_Click test.
                            e.Cancel = true;
                            this.grd.CurrentRow.ErrorText = "Errore nella validazione dei dati";
                        }
                        else
                        {
                            // A row that passes releases its snapshot, so the next edited row
                            // takes a fresh one.
                            this.iRowIndex = -999;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "grd_RowValidating");
            }
        }

        /// <summary>
        /// cmbTestaMappatura_SelectedIndexChanged
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cmbTestaMappatura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // The mapping is found by description equal to the combo text, taking the first
                // match. The new current mapping shares that mapping's head and body objects.
                if (this.cmbTestaMappatura.SelectedItems != null && this.cmbTestaMappatura.SelectedIndex != -1)
                {
                    Cursor.Current = Cursors.WaitCursor;

                    // Recupero la mappatura selezionata
                    ClsBarcodeMappatura mappaturaSelezionata = new ClsBarcodeMappatura();
                    mappaturaSelezionata = this.clsMappaturaBarcode.Find(c => c.TestaMappaBarcode.Descrizione.Equals(this.cmbTestaMappatura.Text));

                    this.mappaturacorrente = new ClsBarcodeMappatura(this);
                    this.mappaturacorrente.TestaMappaBarcode = mappaturaSelezionata.TestaMappaBarcode;
                    this.mappaturacorrente.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                    this.mappaturacorrente.CorpoMappaBarcode = mappaturaSelezionata.CorpoMappaBarcode;

                    this.mappaturacorrenteOrigine = new ClsBarcodeMappatura(this);
                    this.mappaturacorrenteOrigine.CorpoMappaBarcode = new CorpoMappaturaBarcode_Collection();
                    if (this.mappaturacorrente.CorpoMappaBarcode != null)
                    {
                        this.mappaturacorrenteOrigine.CorpoMappaBarcode.AddRange(this.mappaturacorrente.CorpoMappaBarcode);
                    }
                    this.mappaturacorrenteOrigine.TestaMappaBarcode = new TestaMappaturaBarcode(this);
                    this.mappaturacorrenteOrigine.TestaMappaBarcode = this.mappaturacorrente.TestaMappaBarcode;
                }
                else
                {
                    // With no selection the body is set to null, so the reload below leaves the
                    // grid without data.
                    this.mappaturacorrente.CorpoMappaBarcode = null;

                }
                this.ReloadGrid(this.grd, this.mappaturacorrente.CorpoMappaBarcode);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "cmbTestaMappatura_SelectedIndexChanged");
            }
        }
        #endregion

        private void Frm_MappaturaBarcode_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stored with the same login and key that Load reads, so the next opening takes
                // back this size.
                rec.SetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_BARCODE_MAPPATURA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Frm_MappaturaBarcode_FormClosed");
            }
        }

        private void Frm_MappaturaBarcode_Load(object sender, EventArgs e)
        {
            try
            {
                int varWidth, varHeight;
                // The saved size is applied, and the form recentred, only when a stored entry
                // exists.
                bool esito = rec.GetRecent(Lanveren.BusinessObject.GestoreFramework.ClsFramework.Login, "FORM_BARCODE_MAPPATURA", out varWidth, out varHeight);
                if (esito)
                {
                    this.Width = varWidth;
                    this.Height = varHeight;
                    CenterToScreen();
                }
                // Opens in existing-mapping mode through the first-access path with no prompt. It
                // relies on the head list filled by SetBarcodeMappatura, which must therefore run
                // before the form is shown.
                btnModificaMappaturaEsistente_Click(this, new EventArgs());
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Frm_MappaturaBarcode_Load");
                return;
            }
        }

        private void btnVerificaBarcode_Click(object sender, EventArgs e)
        {
            // The document code is given the form as its sender, both on the instance and
            // statically.
            ClsDocumento d = new ClsDocumento(this);
            ClsDocumento.senderStatico = this;
            CorpoMappaturaBarcode_Collection clsCorpo = new CorpoMappaturaBarcode_Collection();
            foreach (GridViewRowInfo riga in grd.Rows)
            {
                clsCorpo.Add(GetByInterfaccia(riga));
            }
            // Checks the grid's rows, converted in grid order, against the typed barcode. It
            // passes the category code and the selected head code, where Convert.ToInt32 turns a
            // null selection into 0.
            if (ClsDocumento.VerificaMappaturaBarcode(Convert.ToInt32(iCodiceCategoriaSel), Convert.ToInt32(cmbTestaMappatura.SelectedValue), clsCorpo, txtVerificaBarcode.Text))
            {
                foreach (CorpoMappaturaBarcode corpo in clsCorpo)
                {
                    string Testo;
                    try
                    {
                        // Cuts the barcode from Inizio for Lunghezza characters, with null giving
                        // 0. For example, "ABCDEFGH" with start 2 and length 3 gives "CDE". The
                        // index in the converted list is the row's index, because both follow grid
                        // order.
                        Testo = this.txtVerificaBarcode.Text.Substring(Convert.ToInt32(corpo.Inizio), Convert.ToInt32(corpo.Lunghezza));
                        int indice = clsCorpo.IndexOf(corpo);
                        this.grd.Rows[indice].Cells["cmbVerificaBarcode"].Value = Testo;
                    }
                    catch
                    {
                        // A slice past the end of the barcode throws. The length is reported, and
                        // the loop stops, leaving earlier rows filled. The success message below
                        // is still shown.
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.LUNGHEZZA_0_MAGGIORE_LUNGHEZZA_BARCODE, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, new string[] { corpo.Lunghezza.ToString() });
                        break;
                    }
                }
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.SUCCESSO_OPERAZIONE_2, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
            }
        }

        #region Windows Form Designer generated code

        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnRipristina;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        /// <summary>
        /// Shares its location with cmbTestaMappatura, and the mode methods keep only one of the
        /// two visible.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtDescrizioneMappaturaBarcode;
        private Telerik.WinControls.UI.RadLabel lblNuovaTabellaBase;
        /// <summary>
        /// The new row is placed at the bottom, which btnNuovo_Click and btnRipristina_Click rely
        /// on when they look for it.
        /// </summary>
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Telerik.WinControls.UI.RadPanel pnl;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaRiga;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovo;
        private Telerik.WinControls.UI.RadDropDownList cmbTestaMappatura;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnNuovaMappatura;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnModificaMappaturaEsistente;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnEliminaMappatura;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        /// <summary>
        /// Barcode text that btnVerificaBarcode_Click checks and cuts into slices.
        /// </summary>
        private Telerik.WinControls.UI.RadMaskedEditBox txtVerificaBarcode;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnVerificaBarcode;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;

        /// <summary>
        /// Disposes the designer's component container before the base form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out a top menu (save, new row, restore row, delete row, a tools submenu for mapping
        /// actions and the barcode check, close), a panel holding the name box, combo and barcode
        /// box, and the grid filling the rest. It also wires the handlers: close runs
        /// btnEsci_Click, and the grid raises RowValidating, CellValidating and CellValueChanged.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_MappaturaBarcode));
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.pnl = new Telerik.WinControls.UI.RadPanel();
            this.cmbTestaMappatura = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtVerificaBarcode = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.lblNuovaTabellaBase = new Telerik.WinControls.UI.RadLabel();
            this.txtDescrizioneMappaturaBarcode = new Telerik.WinControls.UI.RadTextBox();
            this.btnEliminaRiga = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovo = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnNuovaMappatura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnModificaMappaturaEsistente = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnEliminaMappatura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnVerificaBarcode = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).BeginInit();
            this.pnl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestaMappatura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVerificaBarcode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneMappaturaBarcode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Title = "SELEZIONA CARTELLA";
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Ripristina riga";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina riga";
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 133);
            // 
            // 
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 234);
            this.grd.TabIndex = 21;
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidating += new Telerik.WinControls.UI.CellValidatingEventHandler(this.grd_CellValidating);
            this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
            // 
            // pnl
            // 
            this.pnl.Controls.Add(this.cmbTestaMappatura);
            this.pnl.Controls.Add(this.radLabel2);
            this.pnl.Controls.Add(this.txtVerificaBarcode);
            this.pnl.Controls.Add(this.lblNuovaTabellaBase);
            this.pnl.Controls.Add(this.txtDescrizioneMappaturaBarcode);
            this.pnl.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnl.Location = new System.Drawing.Point(0, 53);
            this.pnl.Name = "pnl";
            this.pnl.Size = new System.Drawing.Size(692, 80);
            this.pnl.TabIndex = 12;
            // 
            // cmbTestaMappatura
            // 
            this.cmbTestaMappatura.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTestaMappatura.Location = new System.Drawing.Point(138, 11);
            this.cmbTestaMappatura.Name = "cmbTestaMappatura";
            this.cmbTestaMappatura.Size = new System.Drawing.Size(280, 23);
            this.cmbTestaMappatura.TabIndex = 16;
            this.cmbTestaMappatura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTestaMappatura_SelectedIndexChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.AccessibleDescription = "Barcode da verificare";
            this.radLabel2.AccessibleName = "Barcode da verificare";
            this.radLabel2.Location = new System.Drawing.Point(12, 44);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(120, 19);
            this.radLabel2.TabIndex = 9;
            this.radLabel2.Tag = "Barcode da verificare";
            this.radLabel2.Text = "Barcode da verificare";
            // 
            // txtVerificaBarcode
            // 
            this.txtVerificaBarcode.Location = new System.Drawing.Point(138, 40);
            this.txtVerificaBarcode.Name = "txtVerificaBarcode";
            this.txtVerificaBarcode.Size = new System.Drawing.Size(280, 23);
            this.txtVerificaBarcode.TabIndex = 36;
            this.txtVerificaBarcode.TabStop = false;
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.AccessibleDescription = "Nome mappatura";
            this.lblNuovaTabellaBase.AccessibleName = "Nome mappatura";
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 15);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(103, 19);
            this.lblNuovaTabellaBase.TabIndex = 8;
            this.lblNuovaTabellaBase.Tag = "Nome mappatura";
            this.lblNuovaTabellaBase.Text = "Nome mappatura";
            // 
            // txtDescrizioneMappaturaBarcode
            // 
            this.txtDescrizioneMappaturaBarcode.Location = new System.Drawing.Point(138, 11);
            this.txtDescrizioneMappaturaBarcode.Name = "txtDescrizioneMappaturaBarcode";
            this.txtDescrizioneMappaturaBarcode.Size = new System.Drawing.Size(261, 23);
            this.txtDescrizioneMappaturaBarcode.TabIndex = 10;
            this.txtDescrizioneMappaturaBarcode.TabStop = false;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnNuovo
            // 
            this.btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovo.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovo.Image")));
            this.btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovo.Name = "btnNuovo";
            this.btnNuovo.Tag = "Nuova riga";
            this.btnNuovo.Text = "Nuova riga";
            this.btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnNuovo.ToolTipText = "Nuova riga";
            this.btnNuovo.Click += new System.EventHandler(this.btnNuovo_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaMappatura,
            this.radMenuSeparatorItem1,
            this.btnModificaMappaturaEsistente,
            this.btnEliminaMappatura,
            this.radMenuSeparatorItem2,
            this.btnVerificaBarcode});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnNuovaMappatura
            // 
            this.btnNuovaMappatura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaMappatura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaMappatura.Image = null;
            this.btnNuovaMappatura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnNuovaMappatura.Name = "btnNuovaMappatura";
            this.btnNuovaMappatura.Tag = "Nuova  mappatura";
            this.btnNuovaMappatura.Text = "Nuova  mappatura";
            this.btnNuovaMappatura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnNuovaMappatura.ToolTipText = "Nuova  mappatura";
            this.btnNuovaMappatura.Click += new System.EventHandler(this.btnNuovaMappatura_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnModificaMappaturaEsistente
            // 
            this.btnModificaMappaturaEsistente.BorderHighlightColor = System.Drawing.Color.White;
            this.btnModificaMappaturaEsistente.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnModificaMappaturaEsistente.Image = null;
            this.btnModificaMappaturaEsistente.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnModificaMappaturaEsistente.Name = "btnModificaMappaturaEsistente";
            this.btnModificaMappaturaEsistente.Tag = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.Text = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnModificaMappaturaEsistente.ToolTipText = "Modifica mappatura esistente";
            this.btnModificaMappaturaEsistente.Click += new System.EventHandler(this.btnModificaMappaturaEsistente_Click);
            // 
            // btnEliminaMappatura
            // 
            this.btnEliminaMappatura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnEliminaMappatura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnEliminaMappatura.Image = null;
            this.btnEliminaMappatura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnEliminaMappatura.Name = "btnEliminaMappatura";
            this.btnEliminaMappatura.Tag = "Elimina mappatura";
            this.btnEliminaMappatura.Text = "Elimina mappatura";
            this.btnEliminaMappatura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnEliminaMappatura.ToolTipText = "Elimina mappatura";
            this.btnEliminaMappatura.Click += new System.EventHandler(this.btnEliminaMappatura_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnVerificaBarcode
            // 
            this.btnVerificaBarcode.BorderHighlightColor = System.Drawing.Color.White;
            this.btnVerificaBarcode.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnVerificaBarcode.Image = null;
            this.btnVerificaBarcode.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnVerificaBarcode.Name = "btnVerificaBarcode";
            this.btnVerificaBarcode.Tag = "Verifica Barcode";
            this.btnVerificaBarcode.Text = "Verifica Barcode";
            this.btnVerificaBarcode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnVerificaBarcode.ToolTipText = "Verifica Barcode";
            this.btnVerificaBarcode.Click += new System.EventHandler(this.btnVerificaBarcode_Click);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnNuovo,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 53);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // Frm_MappaturaBarcode
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.pnl);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_MappaturaBarcode";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Mappatura barcode";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_MappaturaBarcode_FormClosed);
            this.Load += new System.EventHandler(this.Frm_MappaturaBarcode_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnl)).EndInit();
            this.pnl.ResumeLayout(false);
            this.pnl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTestaMappatura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVerificaBarcode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblNuovaTabellaBase)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizioneMappaturaBarcode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
