/*
 * Shows and edits parameter-value rows (ClsElencoParametriValori) in a Telerik grid, filtered by
 * three drop-downs for ditta, utente and parametro. On Load, LoadCombo binds the filters while the
 * bLoadGriglia guard is off. LoadGriglia then fills the grid's combo columns and binds the grid to
 * the rows that GetAllByFiltri returns. Any later filter change reloads the grid, first offering
 * to save if CellValidating has set bEffettuateModifiche. Salva writes every grid row through
 * SalvaRiga and collects the per-row errors, and EliminaRiga removes one row. The window size is
 * stored through rec on close and restored on the next load.
 */
namespace TelerikWinFormGriglie
{
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Reflection;
    using System.Windows.Forms;
    using Telerik.WinControls;
    using Telerik.WinControls.UI;
    using Telerik.WinControls.UI.Data;

    public class FrmPersonalizzazioniParametri : VELTADEX_RadForm
    {
        /// <summary>
        /// Width and height are read in the Load handler and written in FormClosed under the same
        /// login and the same "FORM_PERSONALIZZAZIONI_PARAMETRI" key, so the two keys must stay
        /// identical.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Unsaved-edit flag: CellValidating and a failed Salva set it, while LoadGriglia and a
        /// successful Salva clear it. ddlFiltro_SelectedIndexChanged reads it to decide whether to
        /// ask about saving.
        /// </summary>
        private bool bEffettuateModifiche;
        /// <summary>
        /// While false, ddlFiltro_SelectedIndexChanged returns at once, so a selection change
        /// raised while LoadCombo is binding the filters cannot reload the grid with half-filled
        /// filters.
        /// </summary>
        private bool bLoadGriglia = true;
        private IContainer components;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnNuovaRiga;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadLabel lblNuovaTabellaBase;
        private RadDropDownList ddlDitta;
        private RadLabel radLabel2;
        private RadDropDownList ddlParametro;
        private RadLabel radLabel1;
        private RadDropDownList ddlUtente;
        private VELTADEX_RadGridView grd;
        /// <summary>
        /// Replaced by each LoadGriglia and bound as the grid's DataSource; each grid row's
        /// DataBoundItem is cast to ClsElencoParametriValori when saving, deleting and building
        /// tooltips.
        /// </summary>
        private ClsElencoParametriValori_Collection objCorrente = new ClsElencoParametriValori_Collection();
        private SplitPanel splitPanel4;
        private RadPanel splitPanel3;
        private RadMenu radMenu;

        public FrmPersonalizzazioniParametri()
        {
            try
            {
                // InitializeComponent must run first: InitializeDesignComponent sets Text on
                // labels that only exist after it. Any exception is reported and the form is still
                // constructed.
                this.InitializeComponent();
                this.InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void InitializeDesignComponent()
        {
            // The finally block restores the default cursor even when a GetMsg lookup throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Text = this.GetMsg("78AF7F2C-7CB8-4068-8A0B-C9C9B5F120EF");
                this.lblNuovaTabellaBase.Text = this.GetMsg("14720B01-C9E1-415F-95D0-1D1FE25C53EA");
                this.radLabel1.Text = this.GetMsg("AD8548C0-9496-43E6-940F-AE21894A222A");
                this.radLabel2.Text = this.GetMsg("A1551713-821E-4919-871C-18C734A24B21");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void LoadCombo()
        {
            this.bLoadGriglia = false;

            // Carica elenco Utenti
            List<ClsUtenti> elencoUtenti = new List<ClsUtenti>();
            ClsUtenti.GetUtenti(out elencoUtenti);
            ClsUtenti nuovoUtentiAll0 = new ClsUtenti();
            nuovoUtentiAll0.Login = "*";
            elencoUtenti.Add(nuovoUtentiAll0);
            ClsUtenti nuovoUtenti = new ClsUtenti();
            nuovoUtenti.Login = "";
            elencoUtenti.Add(nuovoUtenti);
            this.ddlUtente.ValueMember = "login";
            this.ddlUtente.DisplayMember = "login";
            this.ddlUtente.DataSource = elencoUtenti;
            this.ddlUtente.SelectedValue = "";

            // Carica elenco ditte
            List<ClsDitte> elencoDitte = new List<ClsDitte>();
            ClsDitte ditte = new ClsDitte();
            ditte.GetDitte(out elencoDitte);
            ClsDitte nuovaDitta0 = new ClsDitte();
            nuovaDitta0.Codice = "*";
            nuovaDitta0.Descrizione = "*";
            elencoDitte.Add(nuovaDitta0);
            ClsDitte nuovaDitta = new ClsDitte();
            nuovaDitta.Codice = "";
            nuovaDitta.Descrizione = "";
            elencoDitte.Add(nuovaDitta);
            this.ddlDitta.ValueMember = "Codice";
            this.ddlDitta.DisplayMember = "Descrizione";
            this.ddlDitta.DataSource = elencoDitte;
            this.ddlDitta.SelectedValue = "";

            // Carica elenco parametri
            List<ClsElencoParametri> elencoParametriAll0 = ClsElencoParametri.GetAll();
            ClsElencoParametri nuovoParametro = new ClsElencoParametri();
            nuovoParametro.DescrizioneParametro = "";
            nuovoParametro.IdParametro = 0;
            elencoParametriAll0.Add(nuovoParametro);
            this.ddlParametro.DisplayMember = "DescrizioneParametro";
            this.ddlParametro.ValueMember = "IdParametro";
            this.ddlParametro.DataSource = elencoParametriAll0;
            this.ddlParametro.SelectedValue = 0;

            this.bLoadGriglia = true;

            // Mostro o meno filtri e utenti
            this.ddlUtente.Enabled = true;
            this.grd.Enabled = true;
            // Non-administrators keep only the ditta and parametro filters. The utente filter and
            // the whole grid are disabled, so they cannot edit rows.
            if (!ClsFramework.IsAmministratore)
            {
              this.ddlUtente.Enabled = false;
              this.grd.Enabled = false;
            }
        }

        private void FrmPersonalizzazioniParametri_Load(object sender, EventArgs e)
        {
            try
            {
                // LoadCombo must come first, because LoadGriglia calls ToString on each filter's
                // SelectedValue, and an unbound drop-down would make that throw.
                this.LoadCombo();
                this.LoadGriglia();

                int iLarghezzaPrecedente;
                int iAltezzaPrecedente;
                // The size is applied only when GetRecent returns true, and the form is re-centred
                // because its size has just changed.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_PERSONALIZZAZIONI_PARAMETRI", out iLarghezzaPrecedente, out iAltezzaPrecedente))
                {
                    this.Width = iLarghezzaPrecedente;
                    this.Height = iAltezzaPrecedente;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FrmPersonalizzazioniParametri_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                this.rec.SetRecent(ClsFramework.Login, "FORM_PERSONALIZZAZIONI_PARAMETRI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                // A failure to store the size is reported at ATTENZIONE level only; the form
                // closes anyway.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                // Values are compared as trimmed strings, so editing "10 " to "10" is not a
                // change. A null old value with a non-null new one counts as a change, but
                // clearing a value (non-null to null) does not set the flag. Exceptions here are
                // swallowed silently.
                if ((e.OldValue != null) && (e.Value != null))
                {
                    if (e.OldValue.ToString().Trim() != e.Value.ToString().Trim())
                    {
                        this.bEffettuateModifiche = true;
                    }
                }
                else
                {
                    if ((e.OldValue == null) && (e.Value != null))
                    {
                        this.bEffettuateModifiche = true;
                    }
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Closing here asks nothing about unsaved edits; FormClosed still stores the window size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            this.Salva();
        }

        private bool Salva()
        {
            // Focus moves to the menu before the rows are read, taking it off the grid where a
            // cell may still be in edit.
            this.radMenu.Focus();
            
            try
            {
                string strErrore = string.Empty;
                bool bErrori = false;
                string erroriRighe = "";
                // Every row is saved, changed or not, and the loop continues after a failure. Rows
                // already written stay written. A failing row adds "Riga n: message" with n
                // one-based, so grid index 2 gives "Riga 3: ...".
                foreach (GridViewRowInfo row in grd.MasterView.Rows)
                {
                    if (!this.SalvaRiga(row, out strErrore))
                    {
                        erroriRighe += ("Riga " + (row.Index + 1).ToString() + ": " + strErrore + Environment.NewLine);
                        bErrori = true;
                    }
                }
                if (bErrori)
                {
                    // Keeping the flag set after a failure makes the next filter change ask about
                    // saving again.
                    this.bEffettuateModifiche = true;
                    ClsException.GestException(erroriRighe, enumErrorType.ATTENZIONE, MethodBase.GetCurrentMethod().Name);
                    return false;
                }
                else
                {
                    this.bEffettuateModifiche = false;
                    // Success is also shown through GestException, at ATTENZIONE level.
                    ClsException.GestException("Salvataggio effettuato.", enumErrorType.ATTENZIONE, MethodBase.GetCurrentMethod().Name);
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Returns true only when Valida passes and Insert or Update succeeds. When Valida fails,
        /// its message stays in strErrore and the method falls through to return false. A failed
        /// Insert returns false with whatever strErrore Valida left.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;

            try
            {
                if (row != null)
                {
                    ClsElencoParametriValori oggettoCorrente = new ClsElencoParametriValori(this);
                    // A DataBoundItem of another type throws InvalidCastException here, which the
                    // catch turns into strErrore.
                    oggettoCorrente = (ClsElencoParametriValori)row.DataBoundItem;
                    if (oggettoCorrente == null)
                    {
                        strErrore = this.GetMsg("2AE38A6B-89B0-4385-8E35-E1E12039F623");
                        return false;
                    }
                    if (oggettoCorrente.Valida(out strErrore))
                    {
                        if (oggettoCorrente.IsNew)
                        {
                            if (oggettoCorrente.Insert())
                            {
                                // Clearing IsNew after a successful insert makes the next Salva
                                // call Update for this row instead of inserting it again.
                                oggettoCorrente.IsNew = false;
                                return true;
                            }
                            else
                            {
                                return false;
                            }
                        }
                        else
                        {
                            return oggettoCorrente.Update();
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // The form closes only when every row saved without error.
                if (this.Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // Editing then starts on the ddlUtente cell of whatever row is current. With no
                // current row, CurrentRow is null and the exception is reported below.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);
                this.grd.CurrentRow.Cells["ddlUtente"].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Answering No keeps the edits; otherwise LoadGriglia rebinds the grid from the data
            // source, which drops unsaved edits.
            if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ME753) == Utility.DialogResultBF.No)
            {
                return;
            }

            this.LoadGriglia();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                // Non-administrators get no message, and nothing is deleted.
                if (!ClsFramework.IsAmministratore)
                {
                    return;
                }
                string strErrore = string.Empty;
                if (!this.EliminaRiga(this.grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsException.GestException("Cancellazione non effettuata - " + strErrore, enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                    return;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs on every LoadGriglia, so the column lists are queried again on each reload. The
        /// user column gets only "*" appended, not the "" entry the filter has. The company column
        /// gets "*". The parameter column gets no extra entry.
        /// </summary>
        private void LoadColonne()
        {
            GridViewComboBoxColumn cbUser = this.grd.Columns["ddlUtente"] as GridViewComboBoxColumn;
            List<ClsUtenti> elencoUtenti = new List<ClsUtenti>();
            ClsUtenti.GetUtenti(out elencoUtenti);
            ClsUtenti nuovoUtenti = new ClsUtenti();
            nuovoUtenti.Login = "*";
            elencoUtenti.Add(nuovoUtenti);
            cbUser.DataSource = elencoUtenti;

            GridViewComboBoxColumn cbDitte = this.grd.Columns["ddlDitta"] as GridViewComboBoxColumn;
            List<ClsDitte> elencoDitte = new List<ClsDitte>();
            ClsDitte ditte = new ClsDitte();
            ditte.GetDitte(out elencoDitte);
            ClsDitte nuovaDitta0 = new ClsDitte();
            nuovaDitta0.Codice = "*";
            nuovaDitta0.Descrizione = "*";
            elencoDitte.Add(nuovaDitta0);
            cbDitte.DataSource = elencoDitte;

            GridViewComboBoxColumn cbParametri = this.grd.Columns["ddlParametro"] as GridViewComboBoxColumn;
            cbParametri.DataSource = ClsElencoParametri.GetAll();
        }

        private void LoadGriglia()
        {
            this.bEffettuateModifiche = false;
            this.LoadColonne();
            int IdParametro = 0;
            // A non-numeric value leaves IdParametro at 0. A null SelectedValue throws at ToString
            // and the exception goes to the caller.
            int.TryParse(this.ddlParametro.SelectedValue.ToString(), out IdParametro);
            // Recupera i dati
            this.objCorrente = ClsElencoParametriValori.GetAllByFiltri(this.ddlDitta.SelectedValue.ToString(), this.ddlUtente.SelectedValue.ToString(), IdParametro);
            this.grd.DataSource = objCorrente;
        }

        private bool EliminaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;

            try
            {
                if (row != null)
                {
                    ClsElencoParametriValori oggettoCorrente = new ClsElencoParametriValori(this);
                    oggettoCorrente = (ClsElencoParametriValori)row.DataBoundItem;
                    if (oggettoCorrente != null)
                    {
                        // IdParametriValori 0 marks a row that was never stored, so it is only
                        // removed from the grid. A stored row is removed from the grid only when
                        // Delete does not return -1. The method returns true in both cases; only
                        // an exception yields false.
                        if (oggettoCorrente.IdParametriValori == 0)
                        {
                            row.Delete();
                        }
                        else
                        {
                            if (oggettoCorrente.Delete() != -1)
                            {
                                row.Delete();
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        private void ddlFiltro_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            if (!this.bLoadGriglia)
            {
                return;
            }

            // Yes saves first, and the reload is abandoned when Salva fails, so the edits stay on
            // screen. No, or no pending edits, reloads directly and discards them.
            if (this.bEffettuateModifiche)
            {
                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.ME833) == Utility.DialogResultBF.Yes)
                {
                    if (!this.Salva())
                    {
                        return;
                    }
                }
            }

            this.LoadGriglia();
        }

        /// <summary>
        /// Only cells of the ddlParametro column get a tooltip. Each request loads the parameter by
        /// IdParametro and shows its Note. The object is disposed by the using block. A failed
        /// lookup is reported and no tooltip is set.
        /// </summary>
        private void grd_ToolTipTextNeeded(object sender, ToolTipTextNeededEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                GridDataCellElement element = sender as GridDataCellElement;
                if ((element != null) && (element.ColumnInfo.Name == "ddlParametro"))
                {
                    ClsElencoParametriValori item = (ClsElencoParametriValori)element.RowInfo.DataBoundItem;
                    {
                        if (item != null)
                        {
                            using (ClsElencoParametri param = ClsElencoParametri.GetByPk(item.IdParametro))
                            {
                                e.ToolTipText = param.Note;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// components is null unless the designer created container-owned components; the controls
        /// are released by base.Dispose.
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
        /// Builds the menu, filter panel and grid. The grid columns ddlUtente, ddlDitta and
        /// ddlParametro are found by these Names in LoadColonne, btnNuovaRiga_Click and the tooltip
        /// handler. Their FieldName values bind to Utente, Ditta and IdParametro, with
        /// IdParametriValori hidden and ValoreParametro shown. AllowDeleteRow is false, so rows are
        /// deleted only through btnElimina. All three filter drop-downs share
        /// ddlFiltro_SelectedIndexChanged, and CellValidating is hooked after EndInit.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(FrmPersonalizzazioniParametri));
            GridViewDecimalColumn gridViewDecimalColumn1 = new GridViewDecimalColumn();
            GridViewComboBoxColumn cbUser = new GridViewComboBoxColumn();
            GridViewComboBoxColumn cbDitte = new GridViewComboBoxColumn();
            GridViewComboBoxColumn cbParametri = new GridViewComboBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn1 = new GridViewTextBoxColumn();
            TableViewDefinition tableViewDefinition1 = new TableViewDefinition();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnNuovaRiga = new VELTADEX_RadMenuItem();
            this.btnRipristina = new VELTADEX_RadMenuItem();
            this.btnElimina = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radLabel2 = new RadLabel();
            this.lblNuovaTabellaBase = new RadLabel();
            this.ddlParametro = new RadDropDownList();
            this.ddlDitta = new RadDropDownList();
            this.radLabel1 = new RadLabel();
            this.ddlUtente = new RadDropDownList();
            this.grd = new VELTADEX_RadGridView();
            this.splitPanel4 = new SplitPanel();
            this.splitPanel3 = new RadPanel();
            this.radMenu = new RadMenu();
            this.radLabel2.BeginInit();
            this.lblNuovaTabellaBase.BeginInit();
            this.ddlParametro.BeginInit();
            this.ddlDitta.BeginInit();
            this.radLabel1.BeginInit();
            this.ddlUtente.BeginInit();
            this.grd.BeginInit();
            this.grd.MasterTemplate.BeginInit();
            this.splitPanel4.BeginInit();
            this.splitPanel3.BeginInit();
            this.splitPanel3.SuspendLayout();
            this.radMenu.BeginInit();
            this.BeginInit();
            this.SuspendLayout();
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.BorderHighlightColor = System.Drawing.Color.White;
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Click += new EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Click += new EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Click += new EventHandler(this.btnElimina_Click);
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
            this.btnChiudi.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new EventHandler(this.btnEsci_Click);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 81);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(63, 19);
            this.radLabel2.TabIndex = 4;
            this.radLabel2.Text = "Parametro";
            // 
            // lblNuovaTabellaBase
            // 
            this.lblNuovaTabellaBase.Location = new System.Drawing.Point(12, 23);
            this.lblNuovaTabellaBase.Name = "lblNuovaTabellaBase";
            this.lblNuovaTabellaBase.Size = new System.Drawing.Size(33, 19);
            this.lblNuovaTabellaBase.TabIndex = 0;
            this.lblNuovaTabellaBase.Text = "Ditta";
            // 
            // ddlParametro
            // 
            this.ddlParametro.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.ddlParametro.AutoSize = false;
            this.ddlParametro.Location = new System.Drawing.Point(81, 77);
            this.ddlParametro.Name = "ddlParametro";
            this.ddlParametro.Size = new System.Drawing.Size(400, 23);
            this.ddlParametro.TabIndex = 5;
            this.ddlParametro.SelectedIndexChanged += new PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // ddlDitta
            // 
            this.ddlDitta.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.ddlDitta.AutoSize = false;
            this.ddlDitta.Location = new System.Drawing.Point(81, 19);
            this.ddlDitta.Name = "ddlDitta";
            this.ddlDitta.Size = new System.Drawing.Size(215, 23);
            this.ddlDitta.TabIndex = 1;
            this.ddlDitta.SelectedIndexChanged += new PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 52);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(43, 19);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Utente";
            // 
            // ddlUtente
            // 
            this.ddlUtente.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.ddlUtente.AutoSize = false;
            this.ddlUtente.Location = new System.Drawing.Point(81, 48);
            this.ddlUtente.Name = "ddlUtente";
            this.ddlUtente.Size = new System.Drawing.Size(215, 23);
            this.ddlUtente.TabIndex = 3;
            this.ddlUtente.SelectedIndexChanged += new PositionChangedEventHandler(this.ddlFiltro_SelectedIndexChanged);
            // 
            // grd
            // 
            this.grd.ColumnChooserSortOrder = RadSortOrder.Descending;
            this.grd.Cursor = Cursors.Default;
            this.grd.Dock = DockStyle.Fill;
            this.grd.ImeMode = ImeMode.NoControl;
            this.grd.Location = new System.Drawing.Point(0, 170);
            this.grd.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.EnableExpressionEditor = false;
            gridViewDecimalColumn1.FieldName = "IdParametriValori";
            gridViewDecimalColumn1.HeaderText = "IdParametriValori";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "IdParametriValori";
            gridViewDecimalColumn1.Width = 249;

            cbUser.DisplayMember = "Login";
            cbUser.DisplayMemberSort = true;
            cbUser.EnableExpressionEditor = false;
            cbUser.FieldName = "Utente";
            cbUser.HeaderText = "Utente";
            cbUser.Name = "ddlUtente";
            cbUser.ValueMember = "Login";
            cbUser.Width = 70;

            cbDitte.DisplayMember = "Descrizione";
            cbDitte.EnableExpressionEditor = false;
            cbDitte.FieldName = "Ditta";
            cbDitte.HeaderText = "Ditta";
            cbDitte.Name = "ddlDitta";
            cbDitte.ValueMember = "codice";
            cbDitte.Width = 59;

            cbParametri.DisplayMember = "DescrizioneParametro";
            cbParametri.EnableExpressionEditor = false;
            cbParametri.FieldName = "IdParametro";
            cbParametri.HeaderText = "Parametro";
            cbParametri.Name = "ddlParametro";
            cbParametri.ValueMember = "IdParametro";
            cbParametri.Width = 92;

            gridViewTextBoxColumn1.EnableExpressionEditor = false;
            gridViewTextBoxColumn1.FieldName = "ValoreParametro";
            gridViewTextBoxColumn1.HeaderText = "Valore parametro";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "ValoreParametro";
            gridViewTextBoxColumn1.Width = 441;
            this.grd.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] {
            gridViewDecimalColumn1,
            cbUser,
            cbDitte,
            cbParametri,
            gridViewTextBoxColumn1});
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.RightToLeft = RightToLeft.No;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 197);
            this.grd.TabIndex = 6;
            this.grd.ToolTipTextNeeded += new ToolTipTextNeededEventHandler(this.grd_ToolTipTextNeeded);
            // 
            // splitPanel4
            // 
            this.splitPanel4.Location = new System.Drawing.Point(0, 244);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(1091, 424);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3933991F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 256);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.radLabel2);
            this.splitPanel3.Controls.Add(this.lblNuovaTabellaBase);
            this.splitPanel3.Controls.Add(this.ddlParametro);
            this.splitPanel3.Controls.Add(this.ddlDitta);
            this.splitPanel3.Controls.Add(this.radLabel1);
            this.splitPanel3.Controls.Add(this.ddlUtente);
            this.splitPanel3.Dock = DockStyle.Top;
            this.splitPanel3.Location = new System.Drawing.Point(0, 50);
            this.splitPanel3.MinimumSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(692, 120);
            this.splitPanel3.TabIndex = 1;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new RadItem[] {
            this.btnSalva,
            this.btnNuovaRiga,
            this.btnRipristina,
            this.btnElimina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 20;
            // 
            // FrmPersonalizzazioniParametri
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.splitPanel3);
            this.Controls.Add(this.radMenu);
            this.Name = "FrmPersonalizzazioniParametri";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Parametri personalizzati";
            this.FormClosed += new FormClosedEventHandler(this.FrmPersonalizzazioniParametri_FormClosed);
            this.Load += new EventHandler(this.FrmPersonalizzazioniParametri_Load);
            this.radLabel2.EndInit();
            this.lblNuovaTabellaBase.EndInit();
            this.ddlParametro.EndInit();
            this.ddlDitta.EndInit();
            this.radLabel1.EndInit();
            this.ddlUtente.EndInit();
            this.grd.MasterTemplate.EndInit();
            this.grd.EndInit();
            this.splitPanel4.EndInit();
            this.splitPanel3.EndInit();
            this.splitPanel3.ResumeLayout(false);
            this.splitPanel3.PerformLayout();
            this.radMenu.EndInit();
            this.EndInit();
            this.grd.CellValidating += this.grd_CellValidating;
            this.ResumeLayout(false);
            this.PerformLayout();
            
        }
    }
}
