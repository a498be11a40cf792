/*
 * Edits workflow models: a combo lists the saved models, and opening one loads its header, header
 * categories and tasks from m_WF_MManage into the binding sources behind the fields and grids.
 * BuildSchema draws the tasks as boxes in a table layout, placing each child below its parent and
 * each sibling one column to the right, and TLPanel_Paint joins each child to its parent with a
 * line. Clicking a box makes that task current in bCorpo and unlocks its detail fields for
 * editing. Status switches between selecting a model and editing one. StatusRiga locks or unlocks
 * the task fields. bLoadForm and bCancelAddNewRow are shared flags that keep event handlers from
 * reacting while the code itself is changing bindings or cancelling grid rows.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_ModGestione : VELTADEX_RadForm
    {
        /// <summary>
        /// Holds the model being edited: the ocol_Testa, ocol_T_Cat and ocol_Corpo collections,
        /// plus the isNew/isChange flags that decide whether a discard confirmation is shown. It is
        /// created in Load, recreated by btnModifica_Click if it is null, and set to null on close.
        /// </summary>
        private clsWF_MManage m_WF_MManage;
        /// <summary>
        /// Stores the form's width and height for each login under the key "FORM_WF_MODELLI". The
        /// size is read in Load and written in FormClosed.
        /// </summary>
        ClsRecent rec = new ClsRecent();

        ClsMetadato metadatoNull = new ClsMetadato();

        /// <summary>
        /// True while the model list is being bound or rebound. Visualizza and btnModifica_Click
        /// return early while it is set, so the selection events raised by assigning a DataSource
        /// do not open a model.
        /// </summary>
        bool bLoadForm;
        /// <summary>
        /// Set to true around each CancelAddNewRow call. The RowValidating handlers can fire during
        /// the cancel, and this flag makes them skip their empty-category check instead of warning
        /// and cancelling a second time.
        /// </summary>
        bool bCancelAddNewRow;

        #region " INIZIALIZZAZIONE "

        public FrmWF_ModGestione()
        {
            try
            {
                // InitializeComponent must run first, because InitializeDesignComponent sets the
                // text of the controls it creates. Any exception is reported through ClsException
                // and not rethrown, so the form is still constructed.
                InitializeComponent();
                InitializeDesignComponent();              
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        public void InitializeDesignComponent() {

            // The wait cursor is restored in the finally block on both the success path and the
            // error path.
            Cursor.Current = Cursors.WaitCursor;
            try
            {

                // Both combos get their empty-selection text from the same message key. Captions
                // below replace the designer text with messages looked up by key through
                // base.GetMsg.
                cbModelli.NullText = base.GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
                cbStoreProcedure.NullText = base.GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
                this.Text = base.GetMsg("0F0C1A6B-A6A8-43CC-B3C0-47F0C99089CF");
                this.btnDuplica.Text = base.GetMsg("894C704B-C0D6-4296-ACF3-79A18CEC5939");
                this.chkBloccaMod.Text = base.GetMsg("2D40F725-76FE-44CF-81FF-ED26B7173FDB");
                this.chkDisableControlloCategoria.Text = base.GetMsg("E1210624-EBA8-4F5F-A828-78D95C07114D");
                this.ckAbilAnnullRiapertTask.Text = base.GetMsg("1998B9FA-66F9-4B83-B4C3-9BEBBA714CAE");
                this.ckAbilitaAttPers.Text = base.GetMsg("46D7FF43-8CBA-48AF-9A63-9DA74426F41E");
                this.ckAbilitaNote.Text = base.GetMsg("7646B8A9-BB1A-40CF-A4F2-4129798494D1");
                this.ckAggArticoloDocFull.Text = base.GetMsg("B8CCD045-9CE7-4F43-AD5A-A3D1B3F84617");
                this.ckChiusura.Text = base.GetMsg("25C0C5BD-0049-4D75-A947-E6FCF7772BA0");
                this.groupCat.Text = base.GetMsg("0A582FA0-5B57-4FFD-AAFB-2E8D9456CAF3");
                this.groupDettaglio.Text = base.GetMsg("461617BD-5AA5-49AC-BF36-7038AC28F4D6");
                this.groupTask.Text = base.GetMsg("4AC629A4-A07B-4096-915F-120A31F2D7B3");
                this.lbDescAtt.Text = base.GetMsg("3E0BC665-9EA1-43F9-8CAF-3311F334016A");
                this.lbGGStima.Text = base.GetMsg("1CC22D44-869A-47EE-B65C-B3FFA99C7AE0");
                this.lbGruppo.Text = base.GetMsg("ECD9B3E9-EFD8-4E99-9EE5-BEA89F2A5682");
                this.lbMail.Text = base.GetMsg("D1AAAC80-4E20-4243-B559-9F458A8E2828");
                this.lbModelli.Text = base.GetMsg("50FE9896-DB66-4B22-B69F-9EB8DD5D51C5");
                this.lbNome.Text = base.GetMsg("82E6334C-A183-4456-91DF-E10EB4014AD5");
                this.lbPadre.Text = base.GetMsg("B35D8C69-A0D5-4B40-BCE3-4A8ACB225841");
                this.lbTipoMail.Text = base.GetMsg("9C2397F8-A10F-45A1-9854-9BA1BA912F4F");
                this.lblGGScosData1.Text = base.GetMsg("B057AF83-FC52-4A9B-AA8A-FA1502B931DA");
                this.lblGGScosData2.Text = base.GetMsg("338F8554-4A5A-4F02-ABB1-9C041D0F6479");
                this.lblNomeSp.Text = base.GetMsg("C1C95D76-8765-4543-9F39-F3244F8794C3");
                return;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
                return;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }
        private void FrmWF_ModGestione_Load(object sender, EventArgs e)
        {
            // Raised before any binding, so the SelectedIndexChanged that cbModelli fires when its
            // DataSource is assigned does not try to open a model.
            bLoadForm = true;
            try
            {
                // The manager must exist and be initialised before loadCombo and InitDataControl,
                // because both read their lists from it.
                m_WF_MManage = new clsWF_MManage();
                m_WF_MManage.Init();

                // The saved size is applied only when GetRecent finds an entry. Otherwise the
                // designer size and the CenterScreen start position are kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_MODELLI", out int iW, out int iH))
                {
                    this.Width = iW; this.Height = iH; this.CenterToScreen();
                }
                loadCombo();
                InitDataControl();

                // Starts in selection mode: the edit groups are hidden and only the model combo is
                // shown.
                Status(0);

                bLoadForm = false;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_ModGestione_Load");
            }
        }
        private void FrmWF_ModGestione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                m_WF_MManage = null;
                // Saves the current size so the next Load restores it.
                rec.SetRecent(ClsFramework.Login, "FORM_WF_MODELLI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_ModGestione_FormClosed");
            }
        }
        private void btnModifica_Click(object sender, EventArgs e)
        {
            try
            {
                if (bLoadForm) return;
                int iCodice = 0;
                // If the selected value does not parse, iCodice stays 0 and the following check
                // returns without opening anything.
                int.TryParse(cbModelli.SelectedValue.ToString(), out iCodice);
                if (iCodice <= 0) return;

                if (m_WF_MManage == null) 
                    m_WF_MManage = new clsWF_MManage();
                // Init is called before every Apri, including when the manager already exists.
                m_WF_MManage.Init();

                if (m_WF_MManage.Apri((int)cbModelli.SelectedValue))
                {
                    // Edit mode is shown before the schema is drawn and the sources are bound, so
                    // the groups that receive the data are already visible.
                    Status(1);

                    BuildSchema();

                    bTesta.DataSource = m_WF_MManage.ocol_Testa;
                    bTestaCateg.DataSource = m_WF_MManage.ocol_T_Cat;

                    // The header categories grid is re-pointed at its binding source after that
                    // source gets the new collection.
                    gridTestaCatego.DataSource = this.bTestaCateg;

                    bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                    
                    // Moves to the first task so the detail fields and the category grid, which is
                    // bound to ocol_Corpo[0] below, show the same task.
                    bCorpo.MoveFirst();
                    if (m_WF_MManage.ocol_Corpo.Count > 0)
                    {
                        // A task without a category list gets an empty one, so the grid has a
                        // source it can add rows to.
                        if (m_WF_MManage.ocol_Corpo[0].oCorpo_Cat == null)
                            m_WF_MManage.ocol_Corpo[0].oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
                        bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                        gridCorpoCatego.DataSource = this.bCorpoCateg;
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnModifica_Click");
            }
        }
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Moving focus to the menu makes the control being edited push its value into the
            // binding before the change flags are read.
            radMenuMetadato.Focus();
            // A confirmation and a save happen only when there is something new or changed.
            // Otherwise the button just returns to selection mode.
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.Conferma_Procedere, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    //SE LA RIGA E' IN EDIT LA SALVO IN MEMORIA
                    if (txtGGStima.Enabled)
                        if (!SalvaRigaInMemoria())
                            return;


                    // Salva(false) saves the model. btnElimina_Click calls Salva(true) for
                    // deletion. The task-row check just above treats an enabled txtGGStima as the
                    // sign that a task is open in the detail panel, and aborts the save if storing
                    // that row fails its check.
                    if (m_WF_MManage.Salva(false))
                    {
                        // The model list is rebound under bLoadForm so the combo's selection
                        // events do not reopen a model while the list is refreshed.
                        bLoadForm = true;
                        BindingModelli.DataSource = m_WF_MManage.GetAllWF_MTesta();
                        cbModelli.DataSource = BindingModelli;
                        bLoadForm = false;

                        Status(0);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.Errore_Salvataggio, enumErrorType.ERRORE);
                    }
                }
            }
            else
            {
                Status(0);
            }
        }
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            // Answering No keeps the pending changes and leaves the form untouched.
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                    return;
            }

            // Status(0) runs before AddNew because it reinitialises the manager and rebinds bTesta
            // to ocol_Testa. The new header row is then added to that fresh collection.
            Status(0);

            bTesta.AddNew();
            Status(1);
            m_WF_MManage.Nuovo();

            // The header categories grid is bound to the collection prepared by Nuovo, and an
            // empty category row is started so the user can add one straight away.
            bTestaCateg.DataSource = m_WF_MManage.ocol_T_Cat;

            gridTestaCatego.DataSource = this.bTestaCateg;
            bTestaCateg.AddNew();

            // Focus goes to the hosted inner TextBox so the caret lands in the description field.
            txtDescModello.TextBoxElement.TextBoxItem.HostedControl.Focus();
        }
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                if (m_WF_MManage.isNew || m_WF_MManage.isChange)
                {
                    if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                        return;
                }

                // Ripristina discards the pending changes in the manager.
                m_WF_MManage.Ripristina();

                // The handler is detached while the selection is reset to 0, so Visualizza does
                // not run and try to open a model. It is reattached immediately after.
                cbModelli.SelectedIndexChanged -= cbModelli_SelectedIndexChanged;
                cbModelli.SelectedValue = 0;
                cbModelli.SelectedIndexChanged += cbModelli_SelectedIndexChanged;

                Status(0);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }
        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                if (ClsMessaggioCustom.show(enumErrore.Conferma_Eliminazione, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    // Salva(true) deletes the model. Only on success is the model list reloaded
                    // and the form returned to selection mode.
                    if (m_WF_MManage.Salva(true))
                    {
                        BindingModelli.DataSource = m_WF_MManage.GetAllWF_MTesta();
                        cbModelli.DataSource = BindingModelli;
                        Status(0);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnElimina_Click");
            }
        }

        private void BindingDataControls()
        {
            // The header and task lists are bound, while both category sources are emptied. The
            // category grids stay blank until a model or task is chosen.
            this.bTesta.DataSource = m_WF_MManage.ocol_Testa;

            this.bTestaCateg.DataSource = null;
            this.gridTestaCatego.DataSource = this.bTestaCateg;
            this.gridTestaCatego.Refresh();

            this.bCorpo.DataSource = m_WF_MManage.ocol_Corpo;

            this.bCorpoCateg.DataSource = null;
            this.gridCorpoCatego.DataSource = this.bCorpoCateg;
            this.gridCorpoCatego.Refresh();
        }

        private void InitDataControl()
        {
            try
            {
                // A null list shows an empty-list warning and returns early. In that case the
                // grids are not configured and no field bindings are created.
                BindingModelli.DataSource = m_WF_MManage.GetAllWF_MTesta();
                if (BindingModelli.DataSource == null)
                {
                    ClsException.GestException(enumErrore.Lista_vuota, enumErrorType.ATTENZIONE);
                    return;

                }
                // DisplayMember and ValueMember are set before the DataSource. The combo shows
                // Descrizione and its SelectedValue is the model's Codice, which btnModifica_Click
                // parses.
                cbModelli.DisplayMember = "Descrizione";
                cbModelli.ValueMember = "Codice";
                cbModelli.DataSource = BindingModelli;

                // The columns are defined before BindingDataControls attaches the sources.
                InitializeGridTestaCat();
                InitializeGridCorpoCat();

                BindingDataControls();

                // WinForms refuses a second binding to the same control property, so this block
                // must run only once. Load is its only caller. Header fields follow bTesta.
                txtCodModello.DataBindings.Add("Text", this.bTesta, "Codice");
                txtDescModello.DataBindings.Add("Text", this.bTesta, "Descrizione");
                chkDisableControlloCategoria.DataBindings.Add("IsChecked", this.bTesta, "flgBloccoFascCat");
                chkBloccaMod.DataBindings.Add("IsChecked", this.bTesta, "flgBloccoDoc");
                ckAbilitaAttPers.DataBindings.Add("IsChecked", this.bTesta, "flgAbiliAttPer");

                // Task fields are bound to bCorpo, so they always show the task at
                // bCorpo.Position. Setting that position, as ntsNavi1_click does, is what changes
                // the task being edited.
                txtNome.DataBindings.Add("Text", this.bCorpo, "nome");
                txtDescAtt.DataBindings.Add("Text", this.bCorpo, "descrAtt");
                txtMail.DataBindings.Add("Text", this.bCorpo, "email");
                cbGruppoUtenti.DataBindings.Add("SelectedValue", this.bCorpo, "codGruppo");
                cbTipoMail.DataBindings.Add("SelectedValue", this.bCorpo, "wmc_CodiceEmail");
                txtGGStima.DataBindings.Add("Text", this.bCorpo, "ggStima");
                cbPadre.DataBindings.Add("SelectedValue", this.bCorpo, "padreId");
                ckChiusura.DataBindings.Add("IsChecked", this.bCorpo, "flgChiusura");
                ckAggArticoloDocFull.DataBindings.Add("IsChecked", this.bCorpo, "flgDocuFull");
                ckAbilAnnullRiapertTask.DataBindings.Add("IsChecked", this.bCorpo, "flgCancPrevTask");
                ckAbilitaNote.DataBindings.Add("IsChecked", this.bCorpo, "flgAbiliNote");

                txtGGScosData1.DataBindings.Add("Text", this.bCorpo, "ggScosData1");
                txtGGScosData2.DataBindings.Add("Text", this.bCorpo, "ggScosData2");
                cbStoreProcedure.DataBindings.Add("SelectedValue", this.bCorpo, "nomeStoreProcedure");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitDataControl");
            }
        }
        private void loadCombo()
        {
            // The email type uses the same field for display and value, so the task's
            // wmc_CodiceEmail is shown as is.
            cbTipoMail.DisplayMember = "wfe_CodiceEmail";// "wfe_CodiceEmail";
            cbTipoMail.ValueMember = "wfe_CodiceEmail"; //"wfe_CodiceEmail";
            // These lists are filled before InitDataControl binds SelectedValue to the task
            // fields.
            cbTipoMail.DataSource = m_WF_MManage.GetAllWfEmail();

            cbGruppoUtenti.DisplayMember = "DescrizioneEstesa";
            cbGruppoUtenti.ValueMember = "CodGruppo"; 
            cbGruppoUtenti.DataSource = m_WF_MManage.GetAllGruppi();

            // Stored procedures are listed and stored by name. The task field nomeStoreProcedure
            // holds that name.
            cbStoreProcedure.DisplayMember = "name";
            cbStoreProcedure.ValueMember = "name";
            cbStoreProcedure.DataSource = m_WF_MManage.GetAllWfStoreProcedure();

        }
        private void InitializeGridTestaCat()
        {
            // The DataSource is cleared first. AutoGenerateColumns stays on, so other public
            // fields of the bound items can still add columns next to the two defined here.
            this.gridTestaCatego.DataSource = null;
            this.gridTestaCatego.ShowGroupPanel = false;
            this.gridTestaCatego.EnableGrouping = false;
            this.gridTestaCatego.MasterTemplate.AutoGenerateColumns = true;

            //Dichiarazione delle colonne
            GridViewDataColumn colDataSource = null;

            // The category column stores the category's Codice in the item's CodiceTp field and
            // shows its Descrizione. The RowValidating handlers check this cell to reject rows
            // without a category.
            colDataSource = new GridViewComboBoxColumn();
            colDataSource.FieldName = "CodiceTp"; //"CodiceTp";
            GridViewComboBoxColumn col = (GridViewComboBoxColumn)colDataSource;
            col.DisplayMember = "Descrizione"; //"Descrizione";
            col.ValueMember = "Codice"; //"Codice";
            colDataSource.HeaderText = "Categoria";
            col.DataSource = m_WF_MManage.GetAllCategorie();
            colDataSource.Width = 220;
            this.gridTestaCatego.Columns.Add(colDataSource);

            // The required flag is the field that the select-all and deselect-all menu items set
            // in bulk.
            colDataSource = new GridViewCheckBoxColumn();
            colDataSource.Width = 50;
            colDataSource.FieldName = "flgObblig";
            colDataSource.HeaderText = "Obblig.";
            this.gridTestaCatego.Columns.Add(colDataSource);

            if (this.gridTestaCatego.Rows.Count != 0)
                this.gridTestaCatego.CurrentRow = this.gridTestaCatego.Rows[0];
        }
        private void InitializeGridCorpoCat()
        {
            // Same column layout as the header categories grid, applied to the categories of the
            // current task. It loads its own copy of the category list from the manager.
            this.gridCorpoCatego.DataSource = null;
            this.gridCorpoCatego.ShowGroupPanel = false;
            this.gridCorpoCatego.EnableGrouping = false;
            this.gridCorpoCatego.MasterTemplate.AutoGenerateColumns = true;

            //Dichiarazione delle colonne
            GridViewDataColumn colDataSource = null;

            colDataSource = new GridViewComboBoxColumn();
            colDataSource.FieldName = "CodiceTp";
            GridViewComboBoxColumn col = (GridViewComboBoxColumn)colDataSource;
            col.DisplayMember = "Descrizione";
            col.ValueMember = "Codice";
            colDataSource.HeaderText = "Categoria";
            col.DataSource = m_WF_MManage.GetAllCategorie();
            colDataSource.Width = 220;
            this.gridCorpoCatego.Columns.Add(colDataSource);

            colDataSource = new GridViewCheckBoxColumn();
            colDataSource.Width = 50;
            colDataSource.FieldName = "flgObblig";
            colDataSource.HeaderText = "Obblig.";
            this.gridCorpoCatego.Columns.Add(colDataSource);

            if (this.gridCorpoCatego.Rows.Count != 0)
                this.gridCorpoCatego.CurrentRow = this.gridCorpoCatego.Rows[0];


        }
        private void Status(int i)
        {
            // Mode 0 is model selection. The manager is reinitialised, the sources are rebound to
            // its collections, the current task's categories are cleared, the schema is redrawn,
            // and everything except the model combo is hidden.
            if (i == 0)
            {
                m_WF_MManage.Init();
                bCorpoCateg.DataSource = null; 
                bTesta.DataSource = m_WF_MManage.ocol_Testa;
                this.bTestaCateg.DataSource = m_WF_MManage.ocol_T_Cat;
                this.gridTestaCatego.DataSource = this.bTestaCateg;
                this.gridCorpoCatego.DataSource = this.bCorpoCateg;
                BuildSchema();
                this.groupDettaglio.Visible = false;
                this.groupCat.Visible = false;
                this.groupTask.Visible = false;
                this.txtCodModello.Visible = false;
                this.txtDescModello.Visible = false;
                this.chkDisableControlloCategoria.Visible = false;
                this.chkBloccaMod.Visible = false;
                this.ckAbilitaAttPers.Visible = false;
                this.cbModelli.Visible = true;
                this.gridTestaCatego.Visible = false;
                radMenuTestaCategoria.Visible = false;
            }
            else
            {
                // Any other value is edit mode. Hiding cbModelli here matters: Visualizza treats a
                // hidden combo as being in edit mode and routes to btnRipristina_Click.
                this.groupDettaglio.Visible = true;
                this.groupCat.Visible = true;
                this.groupTask.Visible = true;
                this.txtCodModello.Visible = true;
                this.txtDescModello.Visible = true;
                this.chkDisableControlloCategoria.Visible = true;
                this.chkBloccaMod.Visible = true;
                this.ckAbilitaAttPers.Visible = true;
                this.cbModelli.Visible = false;
                this.gridTestaCatego.Visible = true;
                radMenuTestaCategoria.Visible = true;
            }
            // Task fields are locked after every mode change. They are unlocked only by choosing
            // or adding a task.
            StatusRiga(0);

        }
        private void StatusRiga(int i)
        {
            // Mode 0 disables every task detail control, including the task categories grid and
            // its menu. Any other value enables them all. btnSalva_Click reads txtGGStima.Enabled
            // to know whether a task is open, so it must stay in both lists.
            if (i == 0)
            {
                this.txtNome.Enabled = false;
                this.txtDescAtt.Enabled = false;
                this.txtMail.Enabled = false;
                this.cbGruppoUtenti.Enabled = false;
                this.cbTipoMail.Enabled = false;
                this.txtGGStima.Enabled = false;
                this.cbPadre.Enabled = false;
                this.ckChiusura.Enabled = false;
                this.ckAggArticoloDocFull.Enabled = false;
                this.ckAbilAnnullRiapertTask.Enabled = false;
                this.ckAbilitaNote.Enabled = false;
                this.gridCorpoCatego.Enabled = false;
                this.radMenuCategorieCampo.Enabled = false;
                this.lbNome.Enabled = false;
                this.lbDescAtt.Enabled = false;
                this.lbMail.Enabled = false;
                this.lbGruppo.Enabled = false;
                this.lbTipoMail.Enabled = false;
                this.lbGGStima.Enabled = false;
                this.lbPadre.Enabled = false;
                this.lblNomeSp.Enabled = false;
                this.cbStoreProcedure.Enabled = false;
                this.lblGGScosData1.Enabled = false;
                this.txtGGScosData1.Enabled = false;
                this.lblGGScosData2.Enabled = false;
                this.txtGGScosData2.Enabled = false;

            }
            else
            {
                this.txtNome.Enabled = true;
                this.txtDescAtt.Enabled = true;
                this.txtMail.Enabled = true;
                this.cbGruppoUtenti.Enabled = true;
                this.cbTipoMail.Enabled = true;
                this.txtGGStima.Enabled = true;
                this.cbPadre.Enabled = true;
                this.ckChiusura.Enabled = true;
                this.ckAggArticoloDocFull.Enabled = true;
                this.ckAbilAnnullRiapertTask.Enabled = true;
                this.ckAbilitaNote.Enabled = true;
                this.gridCorpoCatego.Enabled = true;
                this.radMenuCategorieCampo.Enabled = true;
                this.lbNome.Enabled = true;
                this.lbDescAtt.Enabled = true;
                this.lbMail.Enabled = true;
                this.lbGruppo.Enabled = true;
                this.lbTipoMail.Enabled = true;
                this.lbGGStima.Enabled = true;
                this.lbPadre.Enabled = true;
                this.lblNomeSp.Enabled = true;
                this.cbStoreProcedure.Enabled = true;
                this.lblGGScosData1.Enabled = true;
                this.txtGGScosData1.Enabled = true;
                this.lblGGScosData2.Enabled = true;
                this.txtGGScosData2.Enabled = true;


            }

        }
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Answering No cancels the close. Otherwise FormClosed also saves the window size.
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                    return;
            }
            this.Close();
        }

        ///CORPO MODELLO
        private void btnNuovoRiga_Click(object sender, EventArgs e)
        {

            try
            {
                // Focus moves to the menu so the field being edited commits its value before the
                // task list is inspected.
                radMenu.Focus();
                // A pending new task sits at the end of ocol_Corpo with created set. Pressing New
                // again offers to drop it instead of adding a second one, so at most one new task
                // is pending at a time.
                if (m_WF_MManage.ocol_Corpo.Count > 0 && m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].created)
                {
                    if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                        return;

                    m_WF_MManage.ocol_Corpo.RemoveAt(m_WF_MManage.ocol_Corpo.Count - 1);
                    this.bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                    bCorpo.MoveFirst();
                    StatusRiga(0);
                    return;
                }

                // The category source is emptied before AddNew so the grid does not show the
                // previous task's categories against the new row.
                bCorpoCateg.DataSource = null;
                this.bCorpo.DataSource = m_WF_MManage.ocol_Corpo;

                // AddNew appends a task to ocol_Corpo and moves bCorpo.Position to it.
                // loadComboPadri therefore excludes the new task from its own list of possible
                // parents.
                this.bCorpo.AddNew();
                loadComboPadri(true);
                m_WF_MManage.NuovoRiga();
                // The manager's hooks for a new task run on the last element, which is the one
                // AddNew appended.
                m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].corpoCategoria_Nuovo();

                // The category grid is bound to the list of the task at the current position,
                // which is created empty if missing.
                if (m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat == null)
                    m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
                bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat;
                gridCorpoCatego.DataSource = this.bCorpoCateg;
                this.gridCorpoCatego.Refresh();

                StatusRiga(1);
                txtNome.TextBoxElement.TextBoxItem.HostedControl.Focus();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNuovoRiga_Click");
            }
        }
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            // The true/false result is not used here. On a failed check the row simply stays open.
            this.SalvaRigaInMemoria();
        }
        private void btnRipristinaRiga_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            // Without pending changes this only locks the fields. With changes, answering No
            // leaves the row open and editable.
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                    return;

                // Records whether the last task was a new, unsaved one before RipristinaRiga runs.
                // If it was, the current position pointed at a task that has now been removed, so
                // the source moves back to the first task.
                bool bFirst = m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].created;

                m_WF_MManage.RipristinaRiga(bCorpo.Position);
                // A new task that is still pending after the restore is removed from the list.
                if (m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].created)
                    m_WF_MManage.ocol_Corpo.RemoveAt(m_WF_MManage.ocol_Corpo.Count - 1);

                if (bFirst)
                    bCorpo.MoveFirst();
            }
            StatusRiga(0);
        }
        private void btnCancellaRiga_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            if (ClsMessaggioCustom.show(enumErrore.Msg_Cancellare, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
            {
                int i = 0;
                foreach (var oMCorpo in m_WF_MManage.ocol_Corpo)
                {
                    // The loop walks ocol_Corpo to find the task at bCorpo.Position. For example,
                    // with task A (codice 1, padreId 0) and task B (codice 2, padreId 1), deleting
                    // A is refused because B names it as parent, while deleting B is allowed.
                    if (i == bCorpo.Position)
                    {
                        if (!m_WF_MManage.ocol_Corpo.Exists(x => x.padreId == m_WF_MManage.ocol_Corpo[i].codice))
                        {
                            m_WF_MManage.EliminaRiga(oMCorpo);
                            // The loop stops right after EliminaRiga, so enumeration does not
                            // continue over the collection that was just changed.
                            break;
                        }
                        else
                        {
                            // The delete is refused with an integrity error, and the method
                            // returns without redrawing or locking the fields.
                            ClsException.GestException(enumErrore.CANCELLAZIONE_CHE_ROMPE_INTEGRITA, enumErrorType.ERRORE);
                            return;
                        }

                    }
                    i++;
                }
                // The redraw takes deletions into account, because BuildSchema skips tasks marked
                // deleted.
                BuildSchema();
                StatusRiga(0);
            }



        }
        private void btnRefreshRiga_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            // Only redraws the diagram from the tasks in memory. The field bindings are left as
            // they are.
            BuildSchema();
        }

        private void btnDuplica_Click(object sender, EventArgs e)
        {
            // Duplication is offered only for a model that already has a positive Codice, meaning
            // a header loaded from storage.
            if (m_WF_MManage.ocol_Testa.Count > 0 && m_WF_MManage.ocol_Testa[0].Codice > 0)
            {
                if (m_WF_MManage.isNew && m_WF_MManage.isChange)
                    btnSalva_Click(null, null);

                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.Msg_DuplicaFasc, txtDescModello.Text) == DialogResultBF.Yes)
                {
                    // The new name is asked through an input box placed near the middle of the
                    // form. Only OK applies it as the header description before Duplica runs.
                    InputBoxResult retVal = InputBox.Show("Inserire nome nuovo modello", "Business File", "<Nuovo nome>", this.Width / 2 - 100, this.Top + this.Height / 2);
                    if (retVal.ReturnCode == DialogResult.OK)
                    {
                        m_WF_MManage.ocol_Testa[0].Descrizione = retVal.Text;
                        m_WF_MManage.Duplica();
                    }
                }
            }
        }

        private void cbModelli_SelectedValueChanged(object sender, EventArgs e)
        {
            // The designer also wires this handler to the Modifica button, so that button goes
            // through Visualizza with its discard check.
            Visualizza();
        }
        private void cbModelli_KeyDown(object sender, EventArgs e)
        {
            cbModelli_SelectedValueChanged(null, null);

        }
        private void cbModelli_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Changing the combo selection opens the chosen model through Visualizza.
            Visualizza();
        }
        private void cbModelli_KeyDown(object sender, KeyEventArgs e)
        {
            // Any key pressed in the model combo reruns Visualizza for the current selection.
            cbModelli_SelectedValueChanged(null, null);
        }

        
        #endregion

        #region " DRAW SCHEMA MODELLO "

        private void BuildSchema() {


            NTSNavi ntsNavi1 = null;
            int vRighe = 0;
            int vColonna = 0;
            // The diagram is rebuilt from scratch. The old panel is removed and the TLPanel field
            // is replaced, so ntsNavi1_click's loop over TLPanel.Controls always sees the boxes
            // drawn last.
            this.radScrollablePanel1.PanelContainer.Controls.Clear();
            
            TLPanel = new System.Windows.Forms.TableLayoutPanel();
            // The grid is N by N cells, where N is the number of tasks, deleted ones included.
            // That leaves room for one branch per row or column.
            TLPanel.RowCount = m_WF_MManage.ocol_Corpo.Count;
            TLPanel.ColumnCount = m_WF_MManage.ocol_Corpo.Count;

            this.TLPanel.Location = new System.Drawing.Point(29, 63);
            this.TLPanel.Name = "TLPanel";
            for (int i = 0; i < TLPanel.ColumnCount; i++)
            {
                this.TLPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 240F));
            }

            for (int u = 0; u < TLPanel.RowCount; u++)
            {
                this.TLPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120F));
            }
            this.radScrollablePanel1.PanelContainer.Controls.Add(this.TLPanel);

            // Each cell is 240 by 120. For example, 3 tasks give a 720 by 360 panel inside the
            // scrollable container.
            this.TLPanel.Size = new System.Drawing.Size(m_WF_MManage.ocol_Corpo.Count*240, m_WF_MManage.ocol_Corpo.Count*120);
            this.TLPanel.TabIndex = 0;

            // The handler has to be attached again because the panel is a new object. It draws the
            // parent-child lines.
            this.TLPanel.Paint += new System.Windows.Forms.PaintEventHandler(this.TLPanel_Paint);


            List<NTSNavi> lstControl= new List<NTSNavi>();
            IOrderedEnumerable<clsWF_MCorpo> values = null;
            // The drawing order decides the placement, since a child can only be placed under a
            // parent already in lstControl. Saved models are ordered by padreId, and new ones by
            // padreidOrder.
            if (m_WF_MManage.isNew==false)
                values = from p in m_WF_MManage.ocol_Corpo orderby p.padreId select p;
            else
                // L'ordinamento deve corrispondere alla modalità di salvataggio
                // secondo padreidOrder
                values = from p in m_WF_MManage.ocol_Corpo orderby p.padreidOrder select p;
                

            foreach (var oMCorpo in values)
            {
                if (!oMCorpo.deleted)
                {
                    ntsNavi1 = new NTSNavi();

                    // The first box drawn keeps column 0, row 0. Later boxes are placed relative
                    // to the boxes already in lstControl.
                    if (lstControl.Count > 0)
                    {
                        var oNaviPadre2 = from p in lstControl where p.padreId == oMCorpo.padreId select p;
                        // No sibling yet: the task goes in column 0, or in its parent's column one
                        // row below it. For example, with A (codice 1, padreId 0) at (0,0), task B
                        // with padreId 1 goes to column 0, row 1.
                        if (oNaviPadre2.Count() == 0)
                        {
                            vColonna = 0;
                            var oNaviPadre = from p in lstControl where p.codice == oMCorpo.padreId select p;
                            if (oNaviPadre.Count() > 0)
                            {
                                foreach (var naviPadre in oNaviPadre)
                                {
                                    vColonna = naviPadre.col;
                                    vRighe = naviPadre.row;
                                }
                            }
                            else
                            {
                                // A parent that is not drawn yet pushes the box down to the row
                                // after the count of boxes drawn so far.
                                if (oMCorpo.padreId != 0)
                                    vRighe = lstControl.Count;
                            }

                            vRighe = vRighe + 1;

                        }
                        else
                        {
                            // A sibling already exists: the task goes one column right of the
                            // rightmost sibling, on the row of the last sibling found. For
                            // example, C with padreId 1 after B at (0,1) goes to column 1, row 1.
                            int maxy = 0;
                            int colx = 0;
                            foreach (var item in oNaviPadre2)
                            {
                                if (colx < item.col)
                                {
                                    colx = item.col;
                                }
                                maxy = item.row;
                            }
                            vColonna = colx + 1;
                            vRighe = maxy;

                        }
                    }

                    // The label shows the task description, the group caption shows its name, and
                    // the box text is the email type and the address. padreId, codice and nRiga
                    // are stored for the paint and click handlers.
                    ntsNavi1.txtLabel.Text = oMCorpo.descrAtt;
                    ntsNavi1.radGroupBox1.Text = oMCorpo.nome;
                    ntsNavi1.Text = oMCorpo.wmc_CodiceEmail + " " + oMCorpo.email;                    
                    ntsNavi1.padreId = oMCorpo.padreId;
                    ntsNavi1.codice = oMCorpo.codice;
                    ntsNavi1.nRiga = oMCorpo.nRiga;
                    
                    ntsNavi1.click += new EventHandler(this.ntsNavi1_click);
                    ntsNavi1.Name = oMCorpo.nome;
                    lstControl.Add(ntsNavi1);
                    
                    // The cell is kept on the box because later iterations read col and row back
                    // to place the next siblings and children.
                    ntsNavi1.col = vColonna;
                    ntsNavi1.row = vRighe;
                    this.TLPanel.Controls.Add(ntsNavi1, vColonna, vRighe);    
                }
            }

        }
        private void loadComboPadri(bool newRow)
        {
            // The source is cleared and the members are set before the new list is assigned, so
            // the combo rebinds to the fresh list.
            this.cbPadre.DataSource = null;  
            this.cbPadre.DisplayMember = "nome";
            this.cbPadre.ValueMember = "codice";

            List<clsWF_MCorpo> lstCorpo = new List<clsWF_MCorpo>();
            // The placeholder has codice 0, which BuildSchema and TLPanel_Paint treat as a task
            // with no parent.
            clsWF_MCorpo oCorpo = new clsWF_MCorpo();
            oCorpo.codice = 0; oCorpo.nome = "<Seleziona elemento>"; 
            lstCorpo.Add(oCorpo);

            for (int i = 0; i < m_WF_MManage.ocol_Corpo.Count; i++)
            {
                // The task at bCorpo.Position is left out so it cannot be chosen as its own
                // parent, as are tasks marked deleted. Callers must therefore set the position
                // before calling.
                if (i != bCorpo.Position)
                {
                    if (!m_WF_MManage.ocol_Corpo[i].deleted)
                        lstCorpo.Add(m_WF_MManage.ocol_Corpo[i]);
                }
            }
            this.cbPadre.DataSource = lstCorpo;
            cbPadre.Rebind();

            // An existing task shows its current parent. A new task starts with no group selected.
            if (!newRow)
                cbPadre.SelectedValue = m_WF_MManage.ocol_Corpo[bCorpo.Position].padreId;

            if (newRow)
                cbGruppoUtenti.SelectedIndex = -1; 
        }

        private bool SalvaRigaInMemoria()
        {
            // Focus moves to the menu so the field being edited commits before the current task is
            // checked by testPreSalvaRiga. A failed check returns false and changes nothing.
            radMenu.Focus();
            if (!m_WF_MManage.testPreSalvaRiga(m_WF_MManage.ocol_Corpo[bCorpo.Position]))
                return false;

            // Clearing oCorpoCopy keeps the edits: ntsNavi1_click restores a task from its copy
            // only while oCorpoCopy is set.
            m_WF_MManage.isChangeAttivita = false;
            m_WF_MManage.oCorpoCopy = null;

            // oCorpo_CatClone is rebuilt from the current category list, and NuovaTestataCategoria
            // is called once for each category.
            m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_CatClone.Clear();

            foreach (var itemcat in m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat)
            {
                m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_CatClone.Add(itemcat);
                m_WF_MManage.NuovaTestataCategoria();          

            }

            // After storing, the fields are locked and the diagram and parent combo are refreshed,
            // so a renamed or new task appears in both.
            StatusRiga(0);
            BuildSchema();
            cbPadre.Rebind();
            return true;
        }

        private void ntsNavi1_click(object sender, EventArgs e)
        {
            try
            {               

                // If the last task is new and unsaved, clicking a box offers to drop it. Answering
                // No leaves the current task as it is.
                if (m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].created)
                {
                    if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                        return;

                    m_WF_MManage.ocol_Corpo.RemoveAt(m_WF_MManage.ocol_Corpo.Count - 1);

                    bCorpo.DataSource = m_WF_MManage.ocol_Corpo;

                    StatusRiga(0);
                }
                else
                {
                    // When another task was being edited and a copy of it exists, that task is
                    // restored before switching. Switching boxes therefore discards unsaved field
                    // edits without asking.
                    if (m_WF_MManage.isChange == true && m_WF_MManage.oCorpoCopy!=null)
                    {
                        m_WF_MManage.RipristinaRiga(bCorpo.Position);
                    }

                }

                NTSNavi mcontrol = (NTSNavi)sender;

                // Every box is reset to transparent and then the clicked one is highlighted. This
                // assumes the panel contains only NTSNavi boxes.
                foreach (var item in TLPanel.Controls)
                {
                    ((NTSNavi)item).BackColor = System.Drawing.Color.Transparent;
                }

                mcontrol.BackColor = System.Drawing.Color.Blue;

                int i = 0;
                foreach (clsWF_MCorpo item in m_WF_MManage.ocol_Corpo)
                {
                    // The task is matched to the box by codice. Its categories are bound,
                    // bCorpo.Position moves to it so the bound fields follow, and then the parent
                    // list is rebuilt without that task.
                    if (item.codice == mcontrol.codice)
                    {
                        if (item.oCorpo_Cat == null)
                            item.oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
                        bCorpoCateg.DataSource = item.oCorpo_Cat;
                        gridCorpoCatego.DataSource = this.bCorpoCateg;
                        this.gridCorpoCatego.Refresh();
                        bCorpo.Position = i;
                        loadComboPadri(false);
                        m_WF_MManage.EditRiga(bCorpo.Position);
                        break;
                    }

                    i++;
                }
                // The fields are unlocked even when no task matched the box's codice.
                StatusRiga(1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ntsNavi1_click");
            }
        }


        private void TLPanel_Paint(object sender, PaintEventArgs e)
        {
            int fromdX = 0;
            int fromdY = 0;
            int todX = 0;
            int todY = 0;


            Pen blackPen = new Pen(Color.Black, 2);

            var myTabLayoutpanel = (TableLayoutPanel)sender;
            // With fewer than two boxes there is no pair to connect.
            if (myTabLayoutpanel.Controls.Count < 2)
                return;


            Point start = new Point();
            Point final = new Point();
            // Boxes are visited in descending nRiga. If several boxes share the parent's codice,
            // the one found last in that order is used.
            var values = from n in myTabLayoutpanel.Controls.Cast<NTSNavi>()
                                        .Where(n => (n != null))
                         orderby n.nRiga descending
                         select n;

            foreach (NTSNavi oNaviFiglio in values)
            {
                if (oNaviFiglio.padreId != 0)
                {
                    var valuesPadri = from p in values.Where(p => p.codice == oNaviFiglio.padreId) select p;
                    NTSNavi oNaviPadre = null;

                    if (valuesPadri.Count() > 0)
                    {
                        foreach (var item in valuesPadri)
                        {
                            oNaviPadre = item;
                        }

                        // The line runs from the top centre of the child to the bottom centre of
                        // the parent. For example, a child at Left 240, Width 200, Top 120 and a
                        // parent at Left 0, Width 200, Top 0, Height 100 give a line from
                        // (340,120) to (100,100).
                        fromdX = oNaviFiglio.Left + oNaviFiglio.Width / 2;
                        fromdY = oNaviFiglio.Top;
                        todX = oNaviPadre.Left + oNaviPadre.Width / 2;
                        todY = oNaviPadre.Top + oNaviPadre.Height;
                        
                        // The line is redrawn on every paint, so it follows the boxes when the
                        // layout changes or the panel scrolls.
                        e.Graphics.DrawLine(new Pen(Color.Red, 1), final = new Point(todX, todY), start = new Point(fromdX, fromdY));
                    }
                }
            }
        }

        private void Visualizza()
        {
            // A hidden combo means a model is open. Instead of opening another one, the form asks
            // to discard changes and goes back to selection mode.
            if (cbModelli.Visible == false)
            {
                this.btnRipristina_Click(null, null);
                return;
            }

            if (m_WF_MManage.isChange || m_WF_MManage.isNew)
            {
                if (ClsMessaggioCustom.show(enumErrore.Msg_Ripristinare, MessageBoxButtonsBF.YesNo) == DialogResultBF.No)
                    return;
            }
            // The discard question comes first. The load guard then stops the actual open while
            // bindings are being set up.
            if (bLoadForm) return;

            // A non-empty selected value opens that model through btnModifica_Click.
            if (string.IsNullOrEmpty(Convert.ToString(this.cbModelli.SelectedValue)) == false)
                this.btnModifica_Click(null, null);
        }

        private void grid_RowValidated(object sender, Telerik.WinControls.UI.RowValidatedEventArgs e)
        {
            // The designer wires this handler to the header categories grid only. A null row calls
            // DeleteCorpoCategoTask, and a modified row calls EditCategorie, but only when the
            // model has at least one task.
            if (e.Row == null)
            {
                m_WF_MManage.DeleteCorpoCategoTask();
                return;
            }
           
            if (m_WF_MManage.ocol_Corpo.Count>0)
                if (e.Row.IsModified)
                    m_WF_MManage.EditCategorie();
        }
        private void gridCorpoCatego_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            // A row with no category value is refused with a warning and the pending new row is
            // cancelled. The flag stops the cancel from triggering this check again.
            if (e.Row == null)
                return;
            if (bCancelAddNewRow==false)
                if (e.Row.Cells["codiceTp"].Value == null)
                {
                    ClsException.GestException("Categoria non impostata", enumErrorType.ATTENZIONE, "gridCorpoCatego_RowValidating");
                    this.bCancelAddNewRow = true;
                    this.gridCorpoCatego.MasterView.TableAddNewRow.CancelAddNewRow();
                    this.bCancelAddNewRow = false;
                }
        }

        private void gridTestaCatego_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            // Same rule as the task categories grid: a header category row needs a category value,
            // otherwise the new row is dropped.
            if (e.Row == null)
                return;
            if (this.bCancelAddNewRow==false)
                if (e.Row.Cells["codiceTp"].Value == null)
                {
                    ClsException.GestException("Categoria non impostata", enumErrorType.ATTENZIONE, "gridTestaCatego_RowValidating");
                    this.bCancelAddNewRow = true;
                    gridTestaCatego.MasterView.TableAddNewRow.CancelAddNewRow();
                    this.bCancelAddNewRow = false;
                }
        }

       private void radMenuSelezionaTutteCategorieTesta_Click(object sender, EventArgs e)
        {
            SelDesCategoriaTesta(true);
        }

        private void SelDesCategoriaTesta(bool bSele)
        {
            try
            {
                // Sets the required flag directly on every header category object. The refresh
                // then makes the grid show the new values.
                foreach (var item in m_WF_MManage.ocol_T_Cat)
                {
                    item.flgObblig = bSele;
                }
                this.gridTestaCatego.MasterTemplate.Refresh();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SelDesCategoriaTesta");
            }
        }

        private void radMenuDeselezionaCategorie_Click(object sender, EventArgs e)
        {
            SelDesCategoriaTesta(false);
        }

        private void radMenuCancella_Click(object sender, EventArgs e)
        {
            try
            {
                // Nothing is removed while the category drop-down editor is open in the grid.
                if (this.gridTestaCatego.ActiveEditor is RadDropDownListEditor)
                {
                    return;
                }

                // Position is -1 when the list is empty. Otherwise the current item is removed
                // through the binding source, and then the manager is told.
                if (bTestaCateg.Position > -1)
                {
                    bTestaCateg.RemoveAt(bTestaCateg.Position);
                    m_WF_MManage.EliminaTestataCategoria();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "radMenuCancella_Click");
            }
        }
        private void radMenuCatCampoSelAll_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(true);
        }


        private void radMenuCatCampoElimina_Click(object sender, EventArgs e)
        {
            try
            {
                // Same guard as for header categories: no delete while the category editor is
                // open.
                if (this.gridCorpoCatego.ActiveEditor is RadDropDownListEditor)
                {
                    return;
                }

                // Removes the current category of the current task and calls the same manager
                // method used when deleting header categories.
                if (bCorpoCateg.Position > -1)
                {
                    bCorpoCateg.RemoveAt(bCorpoCateg.Position);
                    m_WF_MManage.EliminaTestataCategoria();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "radMenuCatCampoElimina_Click");
            }
        }


        private void radMenuCatCampoDesel_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(false);
        }

        private void radMenuCatRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                // Cancels a pending new row in the task categories grid. The flag is raised first
                // so RowValidating does not warn during the cancel, and the finally block lowers
                // it even if the cancel throws.
                this.bCancelAddNewRow = true;
                this.gridCorpoCatego.MasterView.TableAddNewRow.CancelAddNewRow();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "radMenuCatRipristina_Click");
            }
            finally
            {
                this.bCancelAddNewRow = false;
            }
        }
        private void radMenuTestaCatRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                // Same as above for the header categories grid.
                this.bCancelAddNewRow = true;
                this.gridTestaCatego.MasterView.TableAddNewRow.CancelAddNewRow();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "radMenuTestaCatRipristina_Click");
            }
            finally
            {
                this.bCancelAddNewRow = false;
            }
        }
        private void SelDeseCorpoCategorie(bool bSele)
        {
            try
            {
                // Focus moves off the grid so an open editor commits first. The change applies
                // only to the categories of the task at bCorpo.Position.
                this.radMenu.Focus();
                foreach (var item in m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat)
                {
                    item.flgObblig = bSele;
                }
                this.gridCorpoCatego.MasterTemplate.Refresh();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ERRORE, "SelDeseCorpoCategorie");
            }
        }

        #endregion

    }
}
