/*
 * A Windows Forms editor for workflow tasks. A drop-down lists the tasks, and opening one loads
 * its body entries and their category rows into a manager object, which two-way bindings then
 * expose to the detail fields and the category grid. All data access goes through m_WF_MManage,
 * and the form only moves that object's lists into BindingSource objects and switches between a
 * browse state and an edit state with Status. A selection change, a key press in the task list and
 * the Modifica button all lead to VisualizzaTask, which asks before discarding pending changes and
 * then opens the task. The bLoadForm flag must be raised around any programmatic change of the
 * task list's data or index, or that change would open a task, and the window size is stored per
 * login on close and restored on load.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using Telerik.WinControls;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class FrmWF_TaskGestione : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_WF_TaskGestione";
        /// <summary>
        /// Holds the body entries (ocol_Corpo), their category lists and the isNew/isChange flags
        /// the handlers test. It is created on Load, set to null on close, and recreated by
        /// btnModifica_Click when found null.
        /// </summary>
        private clsWF_MManage m_WF_MManage = null;
        /// <summary>
        /// While true, VisualizzaTask and btnModifica_Click return without opening a task. It is
        /// set during Load and around every rebinding or index change of cbTask, since those raise
        /// its selection events.
        /// </summary>
        private bool bLoadForm = false;
        private System.ComponentModel.IContainer components;
        private RadPanel pnMain;
        private Telerik.WinControls.UI.Docking.DocumentContainer documentContainer1;
        /// <summary>
        /// bCorpo feeds the detail fields, bCorpoCateg feeds the category grid with the categories
        /// of one body entry, and BindingModelli feeds the task drop-down.
        /// </summary>
        private System.Windows.Forms.BindingSource bCorpo;
        private System.Windows.Forms.BindingSource bCorpoCateg;
        private System.Windows.Forms.BindingSource BindingModelli;
        private Telerik.WinControls.UI.RadGroupBox groupDettaglio;
        private Telerik.WinControls.UI.RadCheckBox ckAbilAnnullRiapertTask;
        private Telerik.WinControls.UI.RadCheckBox ckAbilitaNote;
        private Telerik.WinControls.UI.RadCheckBox ckAggArticoloDocFull;
        private Telerik.WinControls.UI.RadTextBox txtGGStima;
        private Telerik.WinControls.UI.RadLabel lbGGStima;
        private Telerik.WinControls.UI.RadLabel lbGruppo;
        private Telerik.WinControls.UI.RadLabel lbMail;
        private Telerik.WinControls.UI.RadLabel lbDescAtt;
        private Telerik.WinControls.UI.RadLabel lbNome;
        private Telerik.WinControls.UI.RadCheckBox ckChiusura;
        private Telerik.WinControls.UI.RadDropDownList cbGruppoUtenti;
        private Telerik.WinControls.UI.RadTextBox txtMail;
        private Telerik.WinControls.UI.RadTextBox txtDescAtt;
        private Telerik.WinControls.UI.RadTextBox txtNome;
        private Telerik.WinControls.UI.RadLabel lbTask;
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnModifica;
        private VELTADEX_RadMenuItem btnNuovo;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadDropDownList cbTask;
        private Telerik.WinControls.UI.RadLabel lbTipoMail;
        private Telerik.WinControls.UI.RadDropDownList cbTipoMail;
        private Telerik.WinControls.UI.RadCheckBox ckDisabilita;
        private VELTADEX_RadMenuItem radMenuCatCampoElimina;
        private VELTADEX_RadMenuItem radMenuCatCampoDesel;
        private VELTADEX_RadMenuItem radMenuCatCampoSelAll;
        private VELTADEX_RadMenuItem btnVisibilita;
        private VELTADEX_RadGridView gridCorpoCatego;
        private VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;
        private VELTADEX_RadMenuItem btnStrumenti2;
        private Telerik.WinControls.UI.RadMenu radMenuCategorieCampo;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem2;
        private VELTADEX_RadDropDownList cbStoreProcedure;
        private Telerik.WinControls.UI.RadLabel lblNomeSp;
        private Telerik.WinControls.UI.RadTextBox txtGGScosData2;
        private Telerik.WinControls.UI.RadLabel lblGGScosData2;
        private Telerik.WinControls.UI.RadTextBox txtGGScosData1;
        private Telerik.WinControls.UI.RadLabel lblGGScosData1;

        /// <summary>
        /// Keeps the window size per login under the key FORM_WF_TASK. It is read on Load and
        /// written on FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();


        private ClsMetadato metadatoNull = new ClsMetadato();
        /// <summary>
        /// InitializeComponent must run first, because the localized texts are written into
        /// controls it creates. A failure is only reported at INFORMAZIONE level, and the form is
        /// still returned.
        /// </summary>
        public FrmWF_TaskGestione()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, ".ctor");
            }
        }

        public void InitializeDesignComponent()
        {

            // Shows the wait cursor for the lookups, and the finally block restores it even when a
            // lookup fails.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // All lookups share one try, so if a GetMsg call throws, that control and every
                // later one keep their designer text.
                Text = GetMsg("F5E1BCCB-E039-4965-8C12-96827F02182A");
                btnVisibilita.Text = GetMsg("E7770CFD-1815-4F2D-9E0D-96667FE0FF07");
                cbTask.Text = GetMsg("DD6B8324-D216-4E78-9296-E94C4E10E518");
                ckAbilAnnullRiapertTask.Text = GetMsg("C8C8239C-22BD-4510-9990-B7CD6736009B");
                ckAbilitaNote.Text = GetMsg("4372773E-3EFC-43FA-93D2-B25B2F8FF9E8");
                ckAggArticoloDocFull.Text = GetMsg("B6B04A26-04B3-45EB-B11C-538974546FFB");
                ckChiusura.Text = GetMsg("D9E10FA1-9D82-45C7-BD1B-B96A0CB72FA5");
                ckDisabilita.Text = GetMsg("4C8922F8-3B58-43CD-8B6A-EC47F3E6B8CD");
                groupDettaglio.Text = GetMsg("07152EA5-638E-4920-BCC9-CAFFA73D60C2");
                lbDescAtt.Text = GetMsg("C68C5883-7907-480E-8B23-81038DE3B1EB");
                lbGGStima.Text = GetMsg("EB075E3F-7FA2-42CA-BE52-D4A21909E4DA");
                lbGruppo.Text = GetMsg("0700186E-C963-4BE7-ADED-0B9EFD49C621");
                lbMail.Text = GetMsg("22628135-B554-45A7-AD8F-1B22D883B62B");
                lbNome.Text = GetMsg("C0DE98A1-0EC0-4066-B16D-11C11942E399");
                lbTask.Text = GetMsg("6A235154-37D0-4A38-9E45-48E335CD2A42");
                lbTipoMail.Text = GetMsg("5863CBDF-CAB0-4065-8D8E-3CC8C445A00B");
                radMenuCatCampoElimina.Text = GetMsg("85CBD9E0-6442-4230-8B4D-E80706D66795");
                radMenuCatCampoSelAll.Text = GetMsg("14F50864-C611-4EA1-A9CC-B6263DB2F79C");
                lblGGScosData1.Text = GetMsg("B057AF83-FC52-4A9B-AA8A-FA1502B931DA");
                lblGGScosData2.Text = GetMsg("338F8554-4A5A-4F02-ABB1-9C041D0F6479");
                lblNomeSp.Text = GetMsg("C1C95D76-8765-4543-9F39-F3244F8794C3");

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void FrmWF_TaskGestione_Load(object sender, EventArgs e)
        {
            // Raised first because InitDataControl binds cbTask and Status(0) sets its index, and
            // both raise its selection event. With the flag up, VisualizzaTask stops before
            // opening a task.
            bLoadForm = true;
            try
            {
                m_WF_MManage = new clsWF_MManage();
                m_WF_MManage.Init();
                // The stored size is applied and the form re-centred only when GetRecent returns
                // true. Otherwise the designer size stays, and a stored size below MinimumSize is
                // clamped to 700x700 by the form.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_TASK", out int formWidth, out int formHeight))
                {
                    this.Width = formWidth;
                    this.Height = formHeight;
                    CenterToScreen();
                }
                // InitDataControl needs the initialized manager for its lists, and Status(0) then
                // selects index 0 in the list it has just bound.
                InitDataControl();
                  Status(0);
                bLoadForm = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_TaskGestione_Load");
            }
        }
        /// <summary>
        /// Chiusura della maschera: salva le dimensioni
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FrmWF_TaskGestione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                m_WF_MManage = null;

                // Stores the size as it is at close, including any resizing done by the user, for
                // the next Load.
                rec.SetRecent(ClsFramework.Login, "FORM_WF_TASK", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_TaskGestione_FormClosed");
            }
        }

        private void btnModifica_Click(object sender, EventArgs e)
        {
            try
            {

                // Programmatic selection changes reach this method through VisualizzaTask, and
                // this flag stops them while loading or rebinding.
                if (bLoadForm) return;

                if (m_WF_MManage == null)
                {
                    m_WF_MManage = new clsWF_MManage();
                }

                // Init is called before every open, as it is on Load and in Status(0).
                m_WF_MManage.Init();

                // Convert.ToInt32 turns a null SelectedValue into 0, so nothing is opened when
                // nothing is selected. The cast on the next line needs SelectedValue to be a boxed
                // int, and any other type throws and is reported by the catch.
                if (Convert.ToInt32(cbTask.SelectedValue) != 0)
                {
                    if (m_WF_MManage.ApriTask(
                        (int)cbTask.SelectedValue))
                    {
                        // Status(1) unlocks the detail fields and disables cbTask, so the
                        // selection cannot move while a task is being edited.
                        Status(1);

                        bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                        // The grid shows the categories of the first body entry, so a successful
                        // ApriTask must leave ocol_Corpo non-empty. Otherwise the index throws and
                        // only an informational message appears.
                        bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                    }
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "btnModifica_Click");
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Moving focus away from the edited control validates it. That is when bindings in the
            // default OnValidation mode push the typed value into the bound object, so without
            // this step the last edit may not be there when the flags are read and SalvaTask runs.
            radMenuMetadato.Focus();
            // With nothing pending, the form goes straight back to the browse state without
            // asking.
            if (!m_WF_MManage.isNew && !m_WF_MManage.isChange)
            {
                Status(0);
                return;
            }

            if (ClsMessaggioCustom.show(enumErrore.ERR39a2bf8c_8fd0_450f_9c61_ddc59a132331,
                MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
            {
                // Calls the save routine with false, whereas btnElimina_Click calls the same
                // method with true.
                if (m_WF_MManage.SalvaTask(false))
                {
                    // Rebinding the list raises cbTask's selection events, and the flag keeps them
                    // from reopening a task before Status(0) resets the view.
                    bLoadForm = true;
                    BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();
                    cbTask.DataSource = BindingModelli;
                    bLoadForm = false;
                    Status(0);
                }
                else
                {
                    // Status is not called on failure, so the form stays in the edit state with
                    // the values still in the fields.
                    ClsException.GestException(enumErrore.ERRb751bc9d_62f0_4607_a2c1_f50af58b8357, enumErrorType.ERRORE);
                }
            }
        }






        /// <summary>
        /// Imposta lo stato dell'interfaccia grafica
        /// </summary>
        /// <param name="i">Attiva/ripristina</param>
        private void Status(int i)
        {
            // Any value other than 0 selects the edit state. State 0 disables every detail field
            // and the category grid, hides the detail group and enables cbTask, and the edit state
            // does the reverse. ckDisabilita is enabled or disabled in neither branch.
            if (i == 0)
            {
                m_WF_MManage.Init();
                txtNome.Enabled = false;
                txtDescAtt.Enabled = false;
                txtMail.Enabled = false;
                cbGruppoUtenti.Enabled = false;
                cbTipoMail.Enabled = false;
                txtGGStima.Enabled = false;
                ckChiusura.Enabled = false;
                ckAggArticoloDocFull.Enabled = false;
                ckAbilAnnullRiapertTask.Enabled = false;
                ckAbilitaNote.Enabled = false;

                gridCorpoCatego.Enabled = false;
                radMenuCategorieCampo.Enabled = false;

                lbNome.Enabled = false;
                lbDescAtt.Enabled = false;
                lbMail.Enabled = false;
                lbGruppo.Enabled = false;
                lbGGStima.Enabled = false;
                groupDettaglio.Visible = false;

                cbTask.Enabled = true;

                // Setting the index can raise SelectedIndexChanged and reach VisualizzaTask. Only
                // bLoadForm keeps that from opening the first task, which is why the flag is set
                // around the index change here.
                bool bPrevLoad = bLoadForm;
                bLoadForm = true;
                cbTask.SelectedIndex = 0;
                bLoadForm = bPrevLoad;

                lblNomeSp.Enabled = false;
                cbStoreProcedure.Enabled = false;
                lblGGScosData1.Enabled = false;
                txtGGScosData1.Enabled = false;
                lblGGScosData2.Enabled = false;
                txtGGScosData2.Enabled = false;
            }
            else
            {
                txtNome.Enabled = true;
                txtDescAtt.Enabled = true;
                txtMail.Enabled = true;
                cbGruppoUtenti.Enabled = true;
                txtGGStima.Enabled = true;
                cbTipoMail.Enabled = true;
                ckChiusura.Enabled = true;
                ckAggArticoloDocFull.Enabled = true;
                ckAbilAnnullRiapertTask.Enabled = true;
                ckAbilitaNote.Enabled = true;

                gridCorpoCatego.Enabled = true;
                radMenuCategorieCampo.Enabled = true;

                lbNome.Enabled = true;
                lbDescAtt.Enabled = true;
                lbMail.Enabled = true;
                lbGruppo.Enabled = true;
                lbGGStima.Enabled = true;
                groupDettaglio.Visible = true;

                cbTask.Enabled = false;

                lblNomeSp.Enabled = true;
                cbStoreProcedure.Enabled = true;
                lblGGScosData1.Enabled = true;
                txtGGScosData1.Enabled = true;
                lblGGScosData2.Enabled = true;
                txtGGScosData2.Enabled = true;
            }
        }

        /// <summary>
        /// Aggiorna i dati corpo-categoria
        /// </summary>
        private void BindingDataControls()
        {
            // bCorpoCateg is cleared, so the grid shows no categories until a task is opened or
            // created, while the detail fields follow the current body list.
            bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
            bCorpoCateg.DataSource = null;
            gridCorpoCatego.DataSource = bCorpoCateg;
            gridCorpoCatego.Refresh();
        }

        /// <summary>
        /// Inizializza i data control
        /// </summary>
        private void InitDataControl()
        {
            try
            {
                // DisplayMember and ValueMember are set before DataSource, so each list binds with
                // the right fields from the start.
                cbTipoMail.DisplayMember = "wfe_CodiceEmail";
                cbTipoMail.ValueMember = "wfe_CodiceEmail";
                cbTipoMail.DataSource = m_WF_MManage.GetAllWfEmail();

                cbGruppoUtenti.DisplayMember = "DescrizioneEstesa";
                cbGruppoUtenti.ValueMember = "CodGruppo";

                

                cbGruppoUtenti.DataSource = m_WF_MManage.GetAllGruppi();

                

                cbStoreProcedure.DisplayMember = "name";
                cbStoreProcedure.ValueMember = "name";
                cbStoreProcedure.DataSource = m_WF_MManage.GetAllWfStoreProcedure();



                // A null task list stops the setup after an error. In that case cbTask stays
                // unbound, and neither the grid columns nor any of the field bindings below are
                // created.
                BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();

                if (BindingModelli.DataSource == null)
                {
                    ClsException.GestException(enumErrore.ERR_d9d8d470_2ad6_45a7_b5c6_f9c06f79081f, enumErrorType.ERRORE);
                    return;
                }



                cbTask.DisplayMember = "nome";
                cbTask.ValueMember = "codice";
                // Binding cbTask raises its selection event. This runs under bLoadForm from Load,
                // so no task is opened.
                cbTask.DataSource = BindingModelli;

                // The grid columns are built before BindingDataControls gives the grid its source.
                InitializeGridCorpoCat();
                BindingDataControls();

                // Each field binds two-way to a property of bCorpo's current item, so changing
                // bCorpo's list or position updates all fields together. Adding a second binding
                // for the same control property throws, so this method can run only once per form.
                txtNome.DataBindings.Add("Text", bCorpo, "nome");
                txtDescAtt.DataBindings.Add("Text", bCorpo, "descrAtt");
                txtMail.DataBindings.Add("Text", bCorpo, "email");
                cbGruppoUtenti.DataBindings.Add("SelectedValue", bCorpo, "codGruppo");
                cbTipoMail.DataBindings.Add("SelectedValue", bCorpo, "wmc_CodiceEmail");
                
                txtGGStima.DataBindings.Add("Text", bCorpo, "ggStima");
                ckChiusura.DataBindings.Add("IsChecked", bCorpo, "flgChiusura");
                ckAggArticoloDocFull.DataBindings.Add("IsChecked", bCorpo, "flgDocuFull");
                ckAbilAnnullRiapertTask.DataBindings.Add("IsChecked", bCorpo, "flgCancPrevTask");
                ckAbilitaNote.DataBindings.Add("IsChecked", bCorpo, "flgAbiliNote");
                ckDisabilita.DataBindings.Add("IsChecked", bCorpo, "flgDistattivo");
                
                txtGGScosData1.DataBindings.Add("Text", bCorpo, "ggScosData1");
                txtGGScosData2.DataBindings.Add("Text", bCorpo, "ggScosData2");
                cbStoreProcedure.DataBindings.Add("SelectedValue", bCorpo, "nomeStoreProcedure");
 
                

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "InitDataControl");
            }
        }

        /// <summary>
        /// Inizializza colonne griglia Corpocatego
        /// </summary>
        private void InitializeGridCorpoCat()
        {
            // The grid is unbound first so the columns below go into an empty grid.
            // AutoGenerateColumns stays on, so other properties of the category objects may also
            // produce columns once a source is attached.
            gridCorpoCatego.DataSource = null;
            gridCorpoCatego.ShowGroupPanel = false;
            gridCorpoCatego.EnableGrouping = false;
            gridCorpoCatego.MasterTemplate.AutoGenerateColumns = true;
            GridViewDataColumn c = null;

            // The category column stores the CodiceTp value and displays the Descrizione of the
            // category whose Codice matches it.
            c = new GridViewComboBoxColumn();
            c.FieldName = "CodiceTp";
            ((GridViewComboBoxColumn)c).DisplayMember = "Descrizione";
            ((GridViewComboBoxColumn)c).ValueMember = "Codice";
            c.HeaderText = "Categoria";
            ((GridViewComboBoxColumn)c).DataSource = m_WF_MManage.GetAllCategorie();
            c.Width = 220;
            gridCorpoCatego.Columns.Add(c);

            // This check column is bound to flgObblig, the same flag that SelDeseCorpoCategorie
            // sets for every row.
            c = new GridViewCheckBoxColumn();
            c.Width = 45;
            c.FieldName = "flgObblig";
            c.HeaderText = "Obblig.";
            gridCorpoCatego.Columns.Add(c);

            if (gridCorpoCatego.Rows.Count > 0)
            {
                gridCorpoCatego.CurrentRow = gridCorpoCatego.Rows[0];
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Only pending changes lead to a prompt. No keeps the form open, and Yes rolls back
            // the row at bCorpo.Position through RipristinaRiga before closing.
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.ERR54066f18_0a84_48e3_a518_fe6543caf5ca,
                    MessageBoxButtonsBF.YesNo) == DialogResultBF.No) return;

                m_WF_MManage.RipristinaRiga(bCorpo.Position);
            }

            this.Close();
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            try
            {
                // Pending changes are confirmed first, then rolled back with RipristinaTask, and
                // the view returns to the browse state. Answering No cancels the new task
                // entirely.
                if (m_WF_MManage.isChange || m_WF_MManage.isNew)
                {
                    if (ClsMessaggioCustom.show(enumErrore.ERR54066f18_0a84_48e3_a518_fe6543caf5ca,
                        MessageBoxButtonsBF.YesNo) == DialogResultBF.No) return;
                    
                    m_WF_MManage.RipristinaTask(bCorpo.Position);
                    bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                    bCorpo.MoveFirst();
                    Status(0);
                }

                m_WF_MManage.Init();
                bCorpo.DataSource = m_WF_MManage.ocol_Corpo;
                // AddNew appends an item to the list bound to bCorpo and makes it current, so both
                // Count - 1 and bCorpo.Position point at the new entry.
                bCorpo.AddNew();
                bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].oCorpo_Cat;

                m_WF_MManage.NuovoTask();
                m_WF_MManage.ocol_Corpo[m_WF_MManage.ocol_Corpo.Count - 1].corpoCategoria_Nuovo();
                // bCorpoCateg is bound again after NuovoTask and corpoCategoria_Nuovo, so the grid
                // shows the category list of the current entry as those calls leave it.
                bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat;
                gridCorpoCatego.DataSource = bCorpoCateg;
                gridCorpoCatego.Refresh();
                // Status(1) must come before the focus call, because a disabled text box cannot
                // take focus.
                Status(1);
                txtNome.TextBoxElement.TextBoxItem.HostedControl.Focus();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "btnNuovo_Click");
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Moving focus commits the edit in progress before the flags are tested.
            radMenuMetadato.Focus();
            if (m_WF_MManage.isNew || m_WF_MManage.isChange)
            {
                if (ClsMessaggioCustom.show(enumErrore.ERR54066f18_0a84_48e3_a518_fe6543caf5ca,
                    MessageBoxButtonsBF.YesNo) == DialogResultBF.No) return;

                // After the rollback, the first entry becomes current and the grid shows its
                // categories. With an empty list, the grid keeps its previous source.
                m_WF_MManage.RipristinaTask(bCorpo.Position);
                bCorpo.MoveFirst();
                if (m_WF_MManage.ocol_Corpo.Count > 0)
                {
                    bCorpoCateg.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                }
                if (m_WF_MManage.ocol_Corpo.Count > 0)
                {
                    gridCorpoCatego.DataSource = m_WF_MManage.ocol_Corpo[0].oCorpo_Cat;
                    gridCorpoCatego.Refresh();
                }
            }
            // Also reached when nothing was pending; only a No answer skips it.
            Status(0);
        }

        private void btnCancella_Click(object sender, EventArgs e)
        {
            // After confirmation, removes the body entry at bCorpo.Position, unless another entry
            // names it as parent through padreId. In that case an error is shown and nothing
            // changes.
            if (ClsMessaggioCustom.show(enumErrore.ERR28443b23_fedc_42e1_afe6_0876282412b3,
                MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
            {
                int i = 0;
                // The loop counts up to the current position. For example, with Position 2 the
                // third entry is checked, and if any entry's padreId equals its codice the method
                // returns; otherwise EliminaRiga runs and the break ends the loop.
                foreach (clsWF_MCorpo r in m_WF_MManage.ocol_Corpo)
                {
                    if (i == bCorpo.Position)
                    {
                        if (m_WF_MManage.ocol_Corpo.Exists(x => x.padreId == m_WF_MManage.ocol_Corpo[i].codice))
                        {
                            ClsException.GestException(enumErrore.ERR_TaskConFigli, enumErrorType.ERRORE);
                            return;
                        }
                        m_WF_MManage.EliminaRiga(r);
                        break;
                    }
                    i++;
                }

                Status(0);
            }
        }

        private void ntsNavi1_click(object sender, EventArgs e)
        {
            // The sender's codice picks the body entry with the same codice. Its categories go to
            // the grid, bCorpo moves to its index, and EditRiga is called for that index.
            // Status(1) runs even when no entry matches.
            NTSNavi ctl = (NTSNavi)sender;
            int cnt = 0;
            foreach (clsWF_MCorpo l in m_WF_MManage.ocol_Corpo)
            {
                if (l.codice == ctl.codice)
                {
                    bCorpoCateg.DataSource = l.oCorpo_Cat;
                    gridCorpoCatego.DataSource = bCorpoCateg;
                    gridCorpoCatego.Refresh();
                    bCorpo.Position = cnt;
                    m_WF_MManage.EditRiga(bCorpo.Position);
                    break;
                }
                cnt++;
            }

            Status(1);
        }

        private void cbModelli_SelectedValueChanged(object sender, EventArgs e)
        {
            // This is also the Click handler of btnModifica, so the button goes through the
            // pending-change prompt too.
            VisualizzaTask();
        }

        private void VisualizzaTask()
        {
            // The prompt comes before the bLoadForm check, so even a guarded programmatic change
            // asks when the manager reports pending changes. Answering No leaves the current edit
            // as it is.
            if (m_WF_MManage.isChange || m_WF_MManage.isNew)
            {
                if (ClsMessaggioCustom.show(enumErrore.ERR54066f18_0a84_48e3_a518_fe6543caf5ca, MessageBoxButtonsBF.YesNo) == DialogResultBF.No) return;
            }

            if (bLoadForm) return;

            // A null or empty selection opens nothing. Otherwise btnModifica_Click opens the task,
            // called with null sender and arguments, which it does not read.
            if (!string.IsNullOrEmpty(Convert.ToString(cbTask.SelectedValue)))
            {
                btnModifica_Click(null, null);
            }
        }

        /// <summary>
        /// Any key pressed in cbTask runs the open again. The EventArgs parameter lets this method
        /// serve as a KeyDown handler through delegate parameter variance.
        /// </summary>
        private void cbModelli_KeyDown(object sender, EventArgs e)
        {
            cbModelli_SelectedValueChanged(null, null);
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                if (ClsMessaggioCustom.show(enumErrore.ERR39bbdca6_abfa_4a0b_af2b_71b3a8f36031,
                    MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    // The save routine is called with true. On success the task list is reloaded
                    // under bLoadForm and the form returns to the browse state, while a false
                    // result leaves the form as it was without a message.
                    if (m_WF_MManage.SalvaTask(true))
                    {
                        bLoadForm = true;
                        BindingModelli.DataSource = m_WF_MManage.GetAllWF_Task();

                        cbTask.DataSource = BindingModelli;

                        bLoadForm = false;
                        Status(0);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "btnElimina_Click");
            }
        }

        private void gridCorpoCatego_RowValidated(object sender, RowValidatedEventArgs e)
        {
            // A null row calls DeleteCorpoCategoTask. A validated row calls NuovaRigaTask only
            // when it was modified and at least one body entry exists.
            if (e.Row == null)
            {
                m_WF_MManage.DeleteCorpoCategoTask();
                return;
            }

            if (m_WF_MManage.ocol_Corpo.Count > 0 && e.Row.IsModified == true)
            {
                m_WF_MManage.NuovaRigaTask();
            }
        }

        private void cbTask_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            VisualizzaTask();
        }

        private void SelDeseCorpoCategorie(bool bSele)
        {
            try
            {
                // Works on the categories of bCorpo's current entry. With no entries, Position is
                // -1, the indexer throws, and the empty catch turns the click into a no-op.
                foreach (clsWF_MCorpo_Categorie l in m_WF_MManage.ocol_Corpo[bCorpo.Position].oCorpo_Cat)
                {
                    l.flgObblig = bSele;
                }

                // The flags were changed on the objects rather than through the grid, so the
                // template is refreshed to redraw them.
                gridCorpoCatego.MasterTemplate.Refresh();
            }
            catch (Exception)
            {

            }
        }

        private void radMenuCatCampoSelAll_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(true);
        }

        private void radMenuCatCampoDesel_Click(object sender, EventArgs e)
        {
            SelDeseCorpoCategorie(false);
        }

        private void radMenuCatCampoElimina_Click(object sender, EventArgs e)
        {
            // The Count guard keeps RemoveAt from getting Position -1. RemoveAt on the
            // BindingSource removes the current category from the bound list itself, and
            // EliminaTestataCategoria is called afterwards.
            if (bCorpoCateg.Count > 0)
            {
                bCorpoCateg.RemoveAt(bCorpoCateg.Position);
                m_WF_MManage.EliminaTestataCategoria();
            }
        }

        private void btnViibilita_Click(object sender, EventArgs e)
        {
            try
            {
                // Unboxing a null SelectedValue throws, and the empty catch turns the click into a
                // no-op. Codes of 0 or less open nothing. The dialog is modal and is disposed as
                // soon as it closes.
                int codiceTask = (int)cbTask.SelectedValue;
                if (codiceTask > 0)
                {
                    Frm_WF_PermessiAttivitaGruppi f = new Frm_WF_PermessiAttivitaGruppi(codiceTask);
                    f.ShowDialog();
                    f.Dispose();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// components owns the three BindingSource objects created with it, so they are disposed
        /// along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Besides layout, this wires the events the logic relies on: Load, FormClosed, cbTask's
        /// SelectedIndexChanged and KeyDown, the grid's RowValidated, and the menu items. Chiudi
        /// goes to btnEsci_Click, and Modifica goes to cbModelli_SelectedValueChanged rather than
        /// to btnModifica_Click.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_TaskGestione));
            pnMain = new Telerik.WinControls.UI.RadPanel();
            cbTask = new Telerik.WinControls.UI.RadDropDownList();
            groupDettaglio = new Telerik.WinControls.UI.RadGroupBox();
            cbStoreProcedure = new VELTADEX_RadDropDownList();
            lblNomeSp = new Telerik.WinControls.UI.RadLabel();
            txtGGScosData2 = new Telerik.WinControls.UI.RadTextBox();
            lblGGScosData2 = new Telerik.WinControls.UI.RadLabel();
            txtGGScosData1 = new Telerik.WinControls.UI.RadTextBox();
            lblGGScosData1 = new Telerik.WinControls.UI.RadLabel();
            radPanel1 = new Telerik.WinControls.UI.RadPanel();
            gridCorpoCatego = new VELTADEX_RadGridView();
            radMenuCategorieCampo = new Telerik.WinControls.UI.RadMenu();
            btnStrumenti2 = new VELTADEX_RadMenuItem();
            radMenuCatCampoSelAll = new VELTADEX_RadMenuItem();
            radMenuCatCampoDesel = new VELTADEX_RadMenuItem();
            radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            radMenuCatCampoElimina = new VELTADEX_RadMenuItem();
            ckDisabilita = new Telerik.WinControls.UI.RadCheckBox();
            lbTipoMail = new Telerik.WinControls.UI.RadLabel();
            cbTipoMail = new Telerik.WinControls.UI.RadDropDownList();
            ckAbilAnnullRiapertTask = new Telerik.WinControls.UI.RadCheckBox();
            ckAbilitaNote = new Telerik.WinControls.UI.RadCheckBox();
            ckAggArticoloDocFull = new Telerik.WinControls.UI.RadCheckBox();
            txtGGStima = new Telerik.WinControls.UI.RadTextBox();
            lbGGStima = new Telerik.WinControls.UI.RadLabel();
            lbGruppo = new Telerik.WinControls.UI.RadLabel();
            lbMail = new Telerik.WinControls.UI.RadLabel();
            lbDescAtt = new Telerik.WinControls.UI.RadLabel();
            lbNome = new Telerik.WinControls.UI.RadLabel();
            ckChiusura = new Telerik.WinControls.UI.RadCheckBox();
            cbGruppoUtenti = new Telerik.WinControls.UI.RadDropDownList();
            txtMail = new Telerik.WinControls.UI.RadTextBox();
            txtDescAtt = new Telerik.WinControls.UI.RadTextBox();
            txtNome = new Telerik.WinControls.UI.RadTextBox();
            lbTask = new Telerik.WinControls.UI.RadLabel();
            radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            btnNuovo = new VELTADEX_RadMenuItem();
            btnSalva = new VELTADEX_RadMenuItem();
            btnModifica = new VELTADEX_RadMenuItem();
            btnRipristina = new VELTADEX_RadMenuItem();
            btnStrumenti = new VELTADEX_RadMenuItem();
            btnVisibilita = new VELTADEX_RadMenuItem();
            radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            btnElimina = new VELTADEX_RadMenuItem();
            btnChiudi = new VELTADEX_RadMenuItem();
            documentContainer1 = new Telerik.WinControls.UI.Docking.DocumentContainer();
            bCorpo = new System.Windows.Forms.BindingSource(components);
            bCorpoCateg = new System.Windows.Forms.BindingSource(components);
            BindingModelli = new System.Windows.Forms.BindingSource(components);
            ((System.ComponentModel.ISupportInitialize)pnMain).BeginInit();
            pnMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cbTask).BeginInit();
            ((System.ComponentModel.ISupportInitialize)groupDettaglio).BeginInit();
            groupDettaglio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cbStoreProcedure).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lblNomeSp).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtGGScosData2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lblGGScosData2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtGGScosData1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lblGGScosData1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radPanel1).BeginInit();
            radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)gridCorpoCatego).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gridCorpoCatego.MasterTemplate).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radMenuCategorieCampo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ckDisabilita).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbTipoMail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cbTipoMail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ckAbilAnnullRiapertTask).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ckAbilitaNote).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ckAggArticoloDocFull).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtGGStima).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbGGStima).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbGruppo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbMail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbDescAtt).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbNome).BeginInit();
            ((System.ComponentModel.ISupportInitialize)ckChiusura).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cbGruppoUtenti).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtMail).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtDescAtt).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtNome).BeginInit();
            ((System.ComponentModel.ISupportInitialize)lbTask).BeginInit();
            ((System.ComponentModel.ISupportInitialize)radMenuMetadato).BeginInit();
            ((System.ComponentModel.ISupportInitialize)documentContainer1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)bCorpo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)bCorpoCateg).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BindingModelli).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            SuspendLayout();
            // 
            // pnMain
            // 
            pnMain.Controls.Add(cbTask);
            pnMain.Controls.Add(groupDettaglio);
            pnMain.Controls.Add(lbTask);
            pnMain.Dock = System.Windows.Forms.DockStyle.Fill;
            pnMain.Location = new System.Drawing.Point(0, 50);
            pnMain.Name = "pnMain";
            pnMain.Size = new System.Drawing.Size(692, 617);
            pnMain.TabIndex = 1;
            // 
            // cbTask
            // 
            cbTask.Location = new System.Drawing.Point(57, 11);
            cbTask.Name = "cbTask";
            cbTask.Size = new System.Drawing.Size(320, 23);
            cbTask.TabIndex = 34;
            cbTask.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cbTask_SelectedIndexChanged);
            // 
            // groupDettaglio
            // 
            groupDettaglio.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            groupDettaglio.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            groupDettaglio.Controls.Add(cbStoreProcedure);
            groupDettaglio.Controls.Add(lblNomeSp);
            groupDettaglio.Controls.Add(txtGGScosData2);
            groupDettaglio.Controls.Add(lblGGScosData2);
            groupDettaglio.Controls.Add(txtGGScosData1);
            groupDettaglio.Controls.Add(lblGGScosData1);
            groupDettaglio.Controls.Add(radPanel1);
            groupDettaglio.Controls.Add(ckDisabilita);
            groupDettaglio.Controls.Add(lbTipoMail);
            groupDettaglio.Controls.Add(cbTipoMail);
            groupDettaglio.Controls.Add(ckAbilAnnullRiapertTask);
            groupDettaglio.Controls.Add(ckAbilitaNote);
            groupDettaglio.Controls.Add(ckAggArticoloDocFull);
            groupDettaglio.Controls.Add(txtGGStima);
            groupDettaglio.Controls.Add(lbGGStima);
            groupDettaglio.Controls.Add(lbGruppo);
            groupDettaglio.Controls.Add(lbMail);
            groupDettaglio.Controls.Add(lbDescAtt);
            groupDettaglio.Controls.Add(lbNome);
            groupDettaglio.Controls.Add(ckChiusura);
            groupDettaglio.Controls.Add(cbGruppoUtenti);
            groupDettaglio.Controls.Add(txtMail);
            groupDettaglio.Controls.Add(txtDescAtt);
            groupDettaglio.Controls.Add(txtNome);
            groupDettaglio.GroupBoxStyle = Telerik.WinControls.UI.RadGroupBoxStyle.Office;
            groupDettaglio.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center;
            groupDettaglio.HeaderMargin = new System.Windows.Forms.Padding(1);
            groupDettaglio.HeaderText = "Elenco Task";
            groupDettaglio.Location = new System.Drawing.Point(8, 49);
            groupDettaglio.Name = "groupDettaglio";
            groupDettaglio.Size = new System.Drawing.Size(673, 556);
            groupDettaglio.TabIndex = 33;
            groupDettaglio.Text = "Elenco Task";
            // 
            // cbStoreProcedure
            // 
            cbStoreProcedure.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            cbStoreProcedure.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            cbStoreProcedure.Location = new System.Drawing.Point(132, 310);
            cbStoreProcedure.Name = "cbStoreProcedure";
            cbStoreProcedure.Size = new System.Drawing.Size(390, 23);
            cbStoreProcedure.TabIndex = 23;
            // 
            // lblNomeSp
            // 
            lblNomeSp.Location = new System.Drawing.Point(17, 314);
            lblNomeSp.Name = "lblNomeSp";
            lblNomeSp.Size = new System.Drawing.Size(106, 19);
            lblNomeSp.TabIndex = 74;
            lblNomeSp.Text = "Store Proc. (POST)";
            // 
            // txtGGScosData2
            // 
            txtGGScosData2.Location = new System.Drawing.Point(132, 281);
            txtGGScosData2.Name = "txtGGScosData2";
            txtGGScosData2.Size = new System.Drawing.Size(66, 23);
            txtGGScosData2.TabIndex = 22;
            // 
            // lblGGScosData2
            // 
            lblGGScosData2.Location = new System.Drawing.Point(17, 285);
            lblGGScosData2.Name = "lblGGScosData2";
            lblGGScosData2.Size = new System.Drawing.Size(71, 19);
            lblGGScosData2.TabIndex = 73;
            lblGGScosData2.Text = "GG. Scost. 2";
            // 
            // txtGGScosData1
            // 
            txtGGScosData1.Location = new System.Drawing.Point(132, 252);
            txtGGScosData1.Name = "txtGGScosData1";
            txtGGScosData1.Size = new System.Drawing.Size(66, 23);
            txtGGScosData1.TabIndex = 21;
            // 
            // lblGGScosData1
            // 
            lblGGScosData1.Location = new System.Drawing.Point(17, 256);
            lblGGScosData1.Name = "lblGGScosData1";
            lblGGScosData1.Size = new System.Drawing.Size(71, 19);
            lblGGScosData1.TabIndex = 72;
            lblGGScosData1.Text = "GG. Scost. 1";
            // 
            // radPanel1
            // 
            radPanel1.AutoScroll = true;
            radPanel1.Controls.Add(gridCorpoCatego);
            radPanel1.Controls.Add(radMenuCategorieCampo);
            radPanel1.Dock = System.Windows.Forms.DockStyle.Bottom;
            radPanel1.Location = new System.Drawing.Point(2, 346);
            radPanel1.Name = "radPanel1";
            radPanel1.Size = new System.Drawing.Size(669, 208);
            radPanel1.TabIndex = 61;
            // 
            // gridCorpoCatego
            // 
            gridCorpoCatego.Dock = System.Windows.Forms.DockStyle.Fill;
            gridCorpoCatego.Location = new System.Drawing.Point(0, 50);
            gridCorpoCatego.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            gridCorpoCatego.MasterTemplate.AllowCellContextMenu = false;
            gridCorpoCatego.MasterTemplate.AllowDeleteRow = false;
            gridCorpoCatego.MasterTemplate.AllowRowHeaderContextMenu = false;
            gridCorpoCatego.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridCorpoCatego.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridCorpoCatego.MasterTemplate.EnableFiltering = true;
            gridCorpoCatego.MasterTemplate.EnableGrouping = false;
            gridCorpoCatego.MasterTemplate.ShowFilteringRow = false;
            gridCorpoCatego.MasterTemplate.ShowHeaderCellButtons = true;
            gridCorpoCatego.MasterTemplate.ViewDefinition = tableViewDefinition1;
            gridCorpoCatego.Name = "gridCorpoCatego";
            gridCorpoCatego.ShowHeaderCellButtons = true;
            gridCorpoCatego.Size = new System.Drawing.Size(669, 158);
            gridCorpoCatego.TabIndex = 24;
            // 
            // radMenuCategorieCampo
            // 
            radMenuCategorieCampo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            btnStrumenti2});
            radMenuCategorieCampo.Location = new System.Drawing.Point(0, 0);
            radMenuCategorieCampo.Name = "radMenuCategorieCampo";
            radMenuCategorieCampo.Size = new System.Drawing.Size(669, 50);
            radMenuCategorieCampo.TabIndex = 60;
            // 
            // btnStrumenti2
            // 
            btnStrumenti2.BorderHighlightColor = System.Drawing.Color.White;
            btnStrumenti2.Image = (System.Drawing.Image)resources.GetObject("btnStrumenti2.Image");
            btnStrumenti2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnStrumenti2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            radMenuCatCampoSelAll,
            radMenuCatCampoDesel,
            radMenuSeparatorItem2,
            radMenuCatCampoElimina});
            btnStrumenti2.Name = "btnStrumenti2";
            btnStrumenti2.Text = "Strumenti";
            btnStrumenti2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnStrumenti2.ToolTipText = "Strumenti";
            // 
            // radMenuCatCampoSelAll
            // 
            radMenuCatCampoSelAll.BorderHighlightColor = System.Drawing.Color.White;
            radMenuCatCampoSelAll.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            radMenuCatCampoSelAll.Image = null;
            radMenuCatCampoSelAll.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            radMenuCatCampoSelAll.Name = "radMenuCatCampoSelAll";
            radMenuCatCampoSelAll.Tag = "Ripristina";
            radMenuCatCampoSelAll.Text = "Seleziona tutti";
            radMenuCatCampoSelAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            radMenuCatCampoSelAll.ToolTipText = "Seleziona tutti";
            radMenuCatCampoSelAll.Click += new System.EventHandler(radMenuCatCampoSelAll_Click);
            // 
            // radMenuCatCampoDesel
            // 
            radMenuCatCampoDesel.BorderHighlightColor = System.Drawing.Color.White;
            radMenuCatCampoDesel.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            radMenuCatCampoDesel.Image = null;
            radMenuCatCampoDesel.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            radMenuCatCampoDesel.Name = "radMenuCatCampoDesel";
            radMenuCatCampoDesel.Text = "Deseleziona tutti";
            radMenuCatCampoDesel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            radMenuCatCampoDesel.ToolTipText = "Deseleziona tutti";
            radMenuCatCampoDesel.Click += new System.EventHandler(radMenuCatCampoDesel_Click);
            // 
            // radMenuSeparatorItem2
            // 
            radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // radMenuCatCampoElimina
            // 
            radMenuCatCampoElimina.BorderHighlightColor = System.Drawing.Color.White;
            radMenuCatCampoElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            radMenuCatCampoElimina.Image = (System.Drawing.Image)resources.GetObject("radMenuCatCampoElimina.Image");
            radMenuCatCampoElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            radMenuCatCampoElimina.Name = "radMenuCatCampoElimina";
            radMenuCatCampoElimina.Text = "Elimina";
            radMenuCatCampoElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            radMenuCatCampoElimina.ToolTipText = "Elimina";
            radMenuCatCampoElimina.Click += new System.EventHandler(radMenuCatCampoElimina_Click);
            // 
            // ckDisabilita
            // 
            ckDisabilita.Location = new System.Drawing.Point(410, 199);
            ckDisabilita.Name = "ckDisabilita";
            ckDisabilita.Size = new System.Drawing.Size(73, 18);
            ckDisabilita.TabIndex = 19;
            ckDisabilita.Text = "Disabilita";
            // 
            // lbTipoMail
            // 
            lbTipoMail.Location = new System.Drawing.Point(18, 174);
            lbTipoMail.Name = "lbTipoMail";
            lbTipoMail.Size = new System.Drawing.Size(57, 19);
            lbTipoMail.TabIndex = 15;
            lbTipoMail.Text = "Tipo mail";
            // 
            // cbTipoMail
            // 
            cbTipoMail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            cbTipoMail.Location = new System.Drawing.Point(132, 170);
            cbTipoMail.Name = "cbTipoMail";
            cbTipoMail.Size = new System.Drawing.Size(208, 23);
            cbTipoMail.TabIndex = 16;
            // 
            // ckAbilAnnullRiapertTask
            // 
            ckAbilAnnullRiapertTask.Location = new System.Drawing.Point(132, 199);
            ckAbilAnnullRiapertTask.Name = "ckAbilAnnullRiapertTask";
            ckAbilAnnullRiapertTask.Size = new System.Drawing.Size(131, 18);
            ckAbilAnnullRiapertTask.TabIndex = 17;
            ckAbilAnnullRiapertTask.Text = "Abilita respinta task";
            // 
            // ckAbilitaNote
            // 
            ckAbilitaNote.Location = new System.Drawing.Point(270, 199);
            ckAbilitaNote.Name = "ckAbilitaNote";
            ckAbilitaNote.Size = new System.Drawing.Size(134, 18);
            ckAbilitaNote.TabIndex = 18;
            ckAbilitaNote.Text = "Obbliga note utente";
            // 
            // ckAggArticoloDocFull
            // 
            ckAggArticoloDocFull.Location = new System.Drawing.Point(248, 55);
            ckAggArticoloDocFull.Name = "ckAggArticoloDocFull";
            ckAggArticoloDocFull.Size = new System.Drawing.Size(177, 18);
            ckAggArticoloDocFull.TabIndex = 18;
            ckAggArticoloDocFull.Text = "Agg. Articolo doc. Completa";
            ckAggArticoloDocFull.Visible = false;
            // 
            // txtGGStima
            // 
            txtGGStima.Location = new System.Drawing.Point(132, 223);
            txtGGStima.Name = "txtGGStima";
            txtGGStima.Size = new System.Drawing.Size(66, 23);
            txtGGStima.TabIndex = 20;
            txtGGStima.TabStop = false;
            // 
            // lbGGStima
            // 
            lbGGStima.Location = new System.Drawing.Point(18, 227);
            lbGGStima.Name = "lbGGStima";
            lbGGStima.Size = new System.Drawing.Size(60, 19);
            lbGGStima.TabIndex = 21;
            lbGGStima.Text = "GG. Stima";
            // 
            // lbGruppo
            // 
            lbGruppo.Location = new System.Drawing.Point(18, 145);
            lbGruppo.Name = "lbGruppo";
            lbGruppo.Size = new System.Drawing.Size(83, 19);
            lbGruppo.TabIndex = 13;
            lbGruppo.Text = "Gruppo utenti";
            // 
            // lbMail
            // 
            lbMail.Location = new System.Drawing.Point(18, 116);
            lbMail.Name = "lbMail";
            lbMail.Size = new System.Drawing.Size(41, 19);
            lbMail.TabIndex = 11;
            lbMail.Text = "E-mail";
            // 
            // lbDescAtt
            // 
            lbDescAtt.Location = new System.Drawing.Point(18, 87);
            lbDescAtt.Name = "lbDescAtt";
            lbDescAtt.Size = new System.Drawing.Size(82, 19);
            lbDescAtt.TabIndex = 9;
            lbDescAtt.Text = "Descr. Attività";
            // 
            // lbNome
            // 
            lbNome.Location = new System.Drawing.Point(18, 30);
            lbNome.Name = "lbNome";
            lbNome.Size = new System.Drawing.Size(81, 19);
            lbNome.TabIndex = 7;
            lbNome.Text = "Nome attività";
            // 
            // ckChiusura
            // 
            ckChiusura.Location = new System.Drawing.Point(132, 55);
            ckChiusura.Name = "ckChiusura";
            ckChiusura.Size = new System.Drawing.Size(110, 18);
            ckChiusura.TabIndex = 17;
            ckChiusura.Text = "Task di chiusura";
            ckChiusura.Visible = false;
            // 
            // cbGruppoUtenti
            // 
            cbGruppoUtenti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            cbGruppoUtenti.Location = new System.Drawing.Point(132, 141);
            cbGruppoUtenti.Name = "cbGruppoUtenti";
            cbGruppoUtenti.Size = new System.Drawing.Size(208, 23);
            cbGruppoUtenti.TabIndex = 14;
            // 
            // txtMail
            // 
            txtMail.Location = new System.Drawing.Point(132, 112);
            txtMail.Name = "txtMail";
            txtMail.Size = new System.Drawing.Size(390, 23);
            txtMail.TabIndex = 12;
            txtMail.TabStop = false;
            // 
            // txtDescAtt
            // 
            txtDescAtt.Location = new System.Drawing.Point(132, 83);
            txtDescAtt.Name = "txtDescAtt";
            txtDescAtt.Size = new System.Drawing.Size(390, 23);
            txtDescAtt.TabIndex = 10;
            txtDescAtt.TabStop = false;
            // 
            // txtNome
            // 
            txtNome.Location = new System.Drawing.Point(132, 26);
            txtNome.Name = "txtNome";
            txtNome.Size = new System.Drawing.Size(390, 23);
            txtNome.TabIndex = 8;
            txtNome.TabStop = false;
            // 
            // lbTask
            // 
            lbTask.Location = new System.Drawing.Point(8, 15);
            lbTask.Name = "lbTask";
            lbTask.Size = new System.Drawing.Size(31, 19);
            lbTask.TabIndex = 0;
            lbTask.Text = "Task";
            // 
            // radMenuMetadato
            // 
            radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            btnNuovo,
            btnSalva,
            btnModifica,
            btnRipristina,
            btnStrumenti,
            btnChiudi});
            radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            radMenuMetadato.Name = "radMenuMetadato";
            radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            radMenuMetadato.TabIndex = 23;
            // 
            // btnNuovo
            // 
            btnNuovo.BorderHighlightColor = System.Drawing.Color.White;
            btnNuovo.Image = (System.Drawing.Image)resources.GetObject("btnNuovo.Image");
            btnNuovo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnNuovo.Name = "btnNuovo";
            btnNuovo.Tag = "Nuovo";
            btnNuovo.Text = "Nuovo";
            btnNuovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnNuovo.ToolTipText = "Nuovo";
            btnNuovo.Click += new System.EventHandler(btnNuovo_Click);
            // 
            // btnSalva
            // 
            btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnSalva.Image = (System.Drawing.Image)resources.GetObject("btnSalva.Image");
            btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnSalva.Name = "btnSalva";
            btnSalva.Text = "Salva";
            btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnSalva.ToolTipText = "Salva";
            btnSalva.Click += new System.EventHandler(btnSalva_Click);
            // 
            // btnModifica
            // 
            btnModifica.BorderHighlightColor = System.Drawing.Color.White;
            btnModifica.Image = (System.Drawing.Image)resources.GetObject("btnModifica.Image");
            btnModifica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnModifica.Name = "btnModifica";
            btnModifica.Tag = "Modifica task";
            btnModifica.Text = "Modifica";
            btnModifica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnModifica.ToolTipText = "Modifica";
            btnModifica.Click += new System.EventHandler(cbModelli_SelectedValueChanged);
            // 
            // btnRipristina
            // 
            btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            btnRipristina.Image = (System.Drawing.Image)resources.GetObject("btnRipristina.Image");
            btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnRipristina.Name = "btnRipristina";
            btnRipristina.Tag = "Ripristina";
            btnRipristina.Text = "Annulla";
            btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnRipristina.ToolTipText = "Annulla";
            btnRipristina.Click += new System.EventHandler(btnRipristina_Click);
            // 
            // btnStrumenti
            // 
            btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            btnStrumenti.Image = (System.Drawing.Image)resources.GetObject("btnStrumenti.Image");
            btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            btnVisibilita,
            radMenuSeparatorItem1,
            btnElimina});
            btnStrumenti.Name = "btnStrumenti";
            btnStrumenti.Text = "Strumenti";
            btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnVisibilita
            // 
            btnVisibilita.BorderHighlightColor = System.Drawing.Color.White;
            btnVisibilita.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnVisibilita.Image = null;
            btnVisibilita.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnVisibilita.Name = "btnVisibilita";
            btnVisibilita.Text = "Visibilità";
            btnVisibilita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            btnVisibilita.ToolTipText = "Visibilità";
            btnVisibilita.Click += new System.EventHandler(btnViibilita_Click);
            // 
            // radMenuSeparatorItem1
            // 
            radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnElimina
            // 
            btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnElimina.Image = (System.Drawing.Image)resources.GetObject("btnElimina.Image");
            btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnElimina.Name = "btnElimina";
            btnElimina.Tag = "Elimina";
            btnElimina.Text = "Elimina";
            btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            btnElimina.ToolTipText = "Elimina";
            btnElimina.Click += new System.EventHandler(btnElimina_Click);
            // 
            // btnChiudi
            // 
            btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            btnChiudi.Image = (System.Drawing.Image)resources.GetObject("btnChiudi.Image");
            btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            btnChiudi.Name = "btnChiudi";
            btnChiudi.Tag = "Chiudi";
            btnChiudi.Text = "Chiudi";
            btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            btnChiudi.ToolTipText = "Chiudi";
            btnChiudi.Click += new System.EventHandler(btnEsci_Click);
            // 
            // documentContainer1
            // 
            documentContainer1.Name = "documentContainer1";
            documentContainer1.Padding = new System.Windows.Forms.Padding(0);
            documentContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            documentContainer1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Fill;
            // 
            // FrmWF_TaskGestione
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(692, 667);
            Controls.Add(pnMain);
            Controls.Add(radMenuMetadato);
            MinimumSize = new System.Drawing.Size(700, 700);
            Name = "FrmWF_TaskGestione";
            RootElement.ApplyShapeToControl = true;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Gestione task workflow";
            FormClosed += new System.Windows.Forms.FormClosedEventHandler(FrmWF_TaskGestione_FormClosed);
            Load += new System.EventHandler(FrmWF_TaskGestione_Load);
            ((System.ComponentModel.ISupportInitialize)pnMain).EndInit();
            pnMain.ResumeLayout(false);
            pnMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cbTask).EndInit();
            ((System.ComponentModel.ISupportInitialize)groupDettaglio).EndInit();
            groupDettaglio.ResumeLayout(false);
            groupDettaglio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cbStoreProcedure).EndInit();
            ((System.ComponentModel.ISupportInitialize)lblNomeSp).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtGGScosData2).EndInit();
            ((System.ComponentModel.ISupportInitialize)lblGGScosData2).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtGGScosData1).EndInit();
            ((System.ComponentModel.ISupportInitialize)lblGGScosData1).EndInit();
            ((System.ComponentModel.ISupportInitialize)radPanel1).EndInit();
            radPanel1.ResumeLayout(false);
            radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)gridCorpoCatego.MasterTemplate).EndInit();
            ((System.ComponentModel.ISupportInitialize)gridCorpoCatego).EndInit();
            ((System.ComponentModel.ISupportInitialize)radMenuCategorieCampo).EndInit();
            ((System.ComponentModel.ISupportInitialize)ckDisabilita).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbTipoMail).EndInit();
            ((System.ComponentModel.ISupportInitialize)cbTipoMail).EndInit();
            ((System.ComponentModel.ISupportInitialize)ckAbilAnnullRiapertTask).EndInit();
            ((System.ComponentModel.ISupportInitialize)ckAbilitaNote).EndInit();
            ((System.ComponentModel.ISupportInitialize)ckAggArticoloDocFull).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtGGStima).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbGGStima).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbGruppo).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbMail).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbDescAtt).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbNome).EndInit();
            ((System.ComponentModel.ISupportInitialize)ckChiusura).EndInit();
            ((System.ComponentModel.ISupportInitialize)cbGruppoUtenti).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtMail).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtDescAtt).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtNome).EndInit();
            ((System.ComponentModel.ISupportInitialize)lbTask).EndInit();
            ((System.ComponentModel.ISupportInitialize)radMenuMetadato).EndInit();
            ((System.ComponentModel.ISupportInitialize)documentContainer1).EndInit();
            ((System.ComponentModel.ISupportInitialize)bCorpo).EndInit();
            ((System.ComponentModel.ISupportInitialize)bCorpoCateg).EndInit();
            ((System.ComponentModel.ISupportInitialize)BindingModelli).EndInit();
            ((System.ComponentModel.ISupportInitialize)this).EndInit();
            ResumeLayout(false);
            PerformLayout();
            this.gridCorpoCatego.RowValidated += this.gridCorpoCatego_RowValidated;
            this.cbTask.KeyDown += this.cbModelli_KeyDown;
        }
    }
}
