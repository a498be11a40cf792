/*
 * Edits a list of scheduling records in a form: each record names a company, a business object
 * type, a code or date range, transfer direction flags and a chosen subset of internal codes. On
 * load, the records are fetched into BindingSource1, the combos are filled and every control is
 * bound to the current record. Each change of current record runs LoadOggetto, which makes
 * m_objDiffSched point at that record, rebuilds the two code lists and clears its change flag.
 * Edits set isChange, and navigation, exit and save all go through btnSalva_Click, which asks for
 * confirmation and then persists. m_objDiffSched is shared by almost every handler, both as the
 * current record and as the object used to load, create, save and delete records.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace TorroTia
{
    public partial class Frm_Schedula : VELTADEX_RadForm
    {
        /// <summary>
        /// Reads the form size last stored for the logged-in user, which is applied at the end of
        /// the load handler.
        /// </summary>
        private ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Starts as an empty instance used only to run the first query. LoadOggetto then replaces
        /// it with the current bound record, so later handlers read and flag that record.
        /// </summary>
        clsDIFF_Schedulazione m_objDiffSched = new clsDIFF_Schedulazione();
        private VELTADEX_RadMenuItem btnNuovo;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnEsci;
        private VELTADEX_RadMenuItem btnPrimaRiga;
        private VELTADEX_RadMenuItem btnRigaPrec;
        private VELTADEX_RadMenuItem btnRigaSucc;
        private VELTADEX_RadMenuItem btnUltimaRiga;
        private RadMenu radMenuNavigazione;
        private RadMenu radMenuMetadato;
        BindingSource BindingSource1;
        private BindingNavigator BindingNavigator1;
        private System.ComponentModel.IContainer components;
        private RadPanel radPanel;
        private RadLabel lblGruppo_CodDitta;
        private VELTADEX_RadMenuItem radMenuItem1;
        private VELTADEX_RadMenuItem radMenuItem2;
        private VELTADEX_RadMenuItem AbilitaFiltri;
        private VELTADEX_RadMenuItem DisabilitaFiltri;
        private RadLabel radLabel3;
        private RadLabel lbDatFine;
        private RadLabel lbDatini;
        private RadLabel radLabel2;
        private RadTextBox txtUtente;
        private RadTextBox txtid;
        private RadLabel radLabel5;
        private RadListControl lstCodOggettiInterna;
        private RadListControl lstCodOggettiInternaadd;
        private RadButton btnRemove;
        private RadButton btnAdd;
        private RadDropDownList cmbDitteBusiness;
        private RadLabel lblDitte;
        private RadDropDownList cmbOggettiBusiness;
        private RadLabel lbcodFine;
        private RadLabel lbCodIni;
        private RadTextBox radTextBox1;
        private RadTextBox txtcodfine;
        private RadCheckBox ckAssocMultipla;
        private RadTextBox txtcodini;
        private VELTADEX_RadDateTimePicker DatFine;
        private VELTADEX_RadDateTimePicker DatIni;
        /// <summary>
        /// Companies shown in cmbDitteBusiness, replaced by LoadComboDitte only when the lookup
        /// succeeds.
        /// </summary>
        private List<ClsDitte> lstDitte = new List<ClsDitte>();
        /// <summary>
        /// Last list of ledger reasons loaded for the PRIMA_NOTA object type.
        /// </summary>
        private List<ClsTabcauc> lstCauc = new List<ClsTabcauc>();
        /// <summary>
        /// Last list of internal codes loaded for any other object type.
        /// </summary>
        private List<ClsBus_CodificaInternaOggetti> lst = new List<ClsBus_CodificaInternaOggetti>();
        private RadCheckBox chkBusToBF;
        private RadLabel lblGiorniRecupero;
        private RadTextBox txtGiorniRecupero;
        private RadCheckBox chkBFtoBus;
        

        /// <summary>
        /// Runs the designer setup before InitializeDesignComponent, because the latter sets
        /// properties on controls the designer creates. Any exception is passed to ClsException
        /// instead of stopping construction.
        /// </summary>
        public Frm_Schedula()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Inizializza il menu.
        /// </summary>
        public void InitializeDesignComponent()
        {
            // Shows the wait cursor while icons and texts load; the finally block puts it back
            // even if loading throws.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // BeginInit and EndInit bracket the changes so the menu can apply them as one
                // batch.
                this.radMenuMetadato.BeginInit();
                this.btnPrimaRiga.Image = ClsUtilityTelerik.GetResourceIcon("icon_vai_primo");
                this.btnRigaPrec.Image = ClsUtilityTelerik.GetResourceIcon("icon_indietro_di_uno");
                this.btnRigaSucc.Image = ClsUtilityTelerik.GetResourceIcon("icon_avanti_di_uno");
                this.btnUltimaRiga.Image = ClsUtilityTelerik.GetResourceIcon("icon_vai_ultimo");
                // Texts for the two direction checkboxes and the recovery-days label come from
                // GetMsg, looked up by fixed keys.
                this.chkBFtoBus.Text = GetMsg("3BD9DE11-6BB3-4C7B-A0C6-CDCFF0399F23");
                this.chkBusToBF.Text = GetMsg("469D0D85-0E40-48D6-93AE-D1B8D3E0C120");
                this.lblGiorniRecupero.Text = GetMsg("7651649C-33B7-4638-A96F-50BC07B1679E");

                this.radMenuMetadato.EndInit();


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Load order matters. The data source and its event hooks come first, then the combos are
        /// filled, and only then are the bindings added so that SelectedValue bindings have items
        /// to match. Last come the code lists, the enabled state and the stored size.
        /// </summary>
        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            try
            {
               
                BindingSource1 = new BindingSource();
                BindingSource1.DataSource = m_objDiffSched.GetDIFF_Schedulazione();

                // AddingNew lets bindingSource1_AddingNew build each new record. CurrentChanged
                // reloads the code lists whenever the position changes.
                BindingSource1.AddingNew += new AddingNewEventHandler(bindingSource1_AddingNew);
                BindingSource1.CurrentChanged += BindingSource1_CurrentChanged;

                // The navigator wraps the source, but the menu buttons move the position by
                // calling BindingSource1 directly.
                BindingNavigator1 = new BindingNavigator(BindingSource1);
                LoadComboOggetti();

                LoadComboDitte();

                txtid.DataBindings.Add("Text", BindingSource1, "Id");
                txtUtente.DataBindings.Add("Text", BindingSource1, "Login");
                // The handler is detached while the SelectedValue binding is added and then
                // reattached. Without this, setting up the binding could fire it and write DittaBF
                // before any record is current.
                cmbDitteBusiness.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDitteBusiness_SelectedIndexChanged);
                cmbDitteBusiness.DataBindings.Add("SelectedValue", BindingSource1, "DittaBF");
                cmbDitteBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDitteBusiness_SelectedIndexChanged);
                // Date bindings use formatting and OnPropertyChanged, so each picker change
                // reaches the record at once and not only when the control is validated.
                DatIni.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.BindingSource1, "DataIni", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
                DatFine.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.BindingSource1, "DataFine", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
                // Same detach and reattach as for the company combo. The handler here also reloads
                // both code lists.
                cmbOggettiBusiness.SelectedIndexChanged -= new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
                cmbOggettiBusiness.DataBindings.Add("SelectedValue", BindingSource1, "OggettoBusiness");
                cmbOggettiBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggettiBusiness_SelectedIndexChanged);
                txtcodini.DataBindings.Add("Text", BindingSource1, "CodIni");
                txtcodfine.DataBindings.Add("Text", BindingSource1, "CodFine");
                // The checkboxes bind IsChecked to the boolean fields of the record.
                // txtGiorniRecupero binds Text to GiorniBefore, which goes through the usual text
                // conversion.
                ckAssocMultipla.DataBindings.Add("IsChecked", BindingSource1, "assMultipla");
                chkBFtoBus.DataBindings.Add("IsChecked", BindingSource1, "BF_To_Bus");
                chkBusToBF.DataBindings.Add("IsChecked", BindingSource1, "Bus_To_BF");
                txtGiorniRecupero.DataBindings.Add("Text", BindingSource1, "GiorniBefore");

                LoadOggetto();

                SetStatus();

            
                
                

                // When a size was stored for this user and form key, it is applied and the form is
                // centred. Otherwise the designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_SCHEDULA", out int intframeworkFrmW, out int intframeworkFrmH))
                {
                    this.Width = intframeworkFrmW;
                    this.Height = intframeworkFrmH;
                    this.CenterToScreen();
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Keeps the two code lists and m_objDiffSched in step with the record the binding source
        /// now points at.
        /// </summary>
        private void BindingSource1_CurrentChanged(object sender, EventArgs e)
        {
            LoadOggetto();
        }

        /// <summary>
        /// Enables the editing controls only when there is at least one record. btnNuovo is not
        /// touched here, so a new record can always be started from an empty list. The direction
        /// checkboxes and the recovery-days box are also left as they are.
        /// </summary>
        private void SetStatus()
        {

            bool isActive = BindingSource1.Count > 0;


            this.ckAssocMultipla.Enabled = isActive;
            this.cmbDitteBusiness.Enabled = isActive;
            this.cmbOggettiBusiness.Enabled = isActive;
            this.btnPrimaRiga.Enabled = isActive;
            this.btnRemove.Enabled = isActive;
            this.btnRigaPrec.Enabled = isActive;
            this.btnRigaSucc.Enabled = isActive;
            this.btnUltimaRiga.Enabled = isActive;
            this.btnElimina.Enabled = isActive;
            this.btnAdd.Enabled = isActive;

            this.btnRipristina.Enabled = isActive;
            this.btnSalva.Enabled = isActive;

            this.lbDatini.Enabled = isActive;
            this.lbDatFine.Enabled = isActive;
            this.DatIni.Enabled = isActive;
            this.DatFine.Enabled = isActive;
            this.lbCodIni.Enabled = isActive;
            this.lbcodFine.Enabled = isActive;
            this.txtcodini.Enabled = isActive;
            this.txtcodfine.Enabled = isActive;
            this.lstCodOggettiInterna.Enabled = isActive;
            this.lstCodOggettiInternaadd.Enabled = isActive;

            this.txtUtente.Enabled = isActive;

        }
        /// <summary>
        /// Fills lstCodOggettiInterna, the available codes, and lstCodOggettiInternaadd, the chosen
        /// codes, for an object type, and shows either date or text range fields. The early return
        /// happens only when reload is false and the type equals the combo value, and every caller
        /// here passes true.
        /// </summary>
        private void LoadOggettiCodificaInterna(string tipoOggetto, bool reload)
        {
            if (!reload && tipoOggetto == cmbOggettiBusiness.SelectedValue?.ToString())
                return;


            lstCodOggettiInterna.DataSource = null;
            lstCodOggettiInternaadd.DataSource = null;

            // PRIMA_NOTA uses ledger reason rows with their own display and value fields. Every
            // other type uses the internal codes returned for that type.
            if (tipoOggetto == "PRIMA_NOTA")
            {
                // Each list gets its own freshly fetched collection, so removing an item from one
                // list does not remove it from the other.
                lstCauc = new List<ClsTabcauc>();
                lstCauc = ClsTabcauc.GetListTabCauc();
                lstCodOggettiInterna.DisplayMember = "tb_Descauc";
                lstCodOggettiInterna.ValueMember = "tb_Codcauc";
                lstCodOggettiInterna.DataSource = lstCauc;

                lstCauc = new List<ClsTabcauc>();
                lstCauc = ClsTabcauc.GetListTabCauc();
                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
                lstCodOggettiInternaadd.DataSource = lstCauc;
            
                // The chosen list is emptied right after binding. LoadOggetto or MoveItems then
                // fills it item by item from the available list.
                this.lstCodOggettiInternaadd.Items.Clear();
            }
            else
            {
                lst = new List<ClsBus_CodificaInternaOggetti>();
                lst = ClsBus_CodificaInternaOggetti.GetByCodOggetto(tipoOggetto);
                lstCodOggettiInterna.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInterna.ValueMember = "TipologiaOggetto";
                this.lstCodOggettiInterna.DataSource = lst;

                lst = new List<ClsBus_CodificaInternaOggetti>();
                lst = ClsBus_CodificaInternaOggetti.GetByCodOggetto(tipoOggetto);
                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";
                this.lstCodOggettiInternaadd.DataSource = lst;

                this.lstCodOggettiInternaadd.Items.Clear();
            }

            // With no object selected, the lists stay as filled above, and the range fields keep
            // whatever visibility they had before.
            if (cmbOggettiBusiness.SelectedIndex == -1)
                return;


            if (tipoOggetto.Equals("PRIMA_NOTA"))
            {
                lstCodOggettiInterna.DisplayMember = "tb_Descauc";
                lstCodOggettiInterna.ValueMember = "tb_Codcauc";
                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
            }
            else
            {
                lstCodOggettiInterna.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInterna.ValueMember = "TipologiaOggetto";
                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";

            }

            // Range fields are hidden first, so if the object type is not found by GetByPK none of
            // them stays visible.
            this.lbDatini.Visible = false;
            this.DatIni.Visible = false;
            this.lbDatFine.Visible = false;
            this.DatFine.Visible = false;
            this.lbCodIni.Visible = false;
            this.lbDatFine.Visible = false;
            this.txtcodini.Visible = false;
            this.txtcodfine.Visible = false;

            ClsBusOggetti objOggetto = ClsBusOggetti.GetByPK(tipoOggetto);


            if (objOggetto != null)
            {
                if (m_objDiffSched == null)
                    m_objDiffSched = new clsDIFF_Schedulazione();


                // checkField is given the object's table and search field, and its result is
                // compared without regard to case. A DATETIME result switches the range to date
                // pickers, placed where the code text boxes and their labels sit, so both layouts
                // share one spot. Any other result shows the text boxes.
                if (m_objDiffSched.checkField(objOggetto.TabellaGestionale, objOggetto.CampoRicerca).ToUpper().Equals("DATETIME"))
                {
                    this.lbDatini.Visible = true;
                    this.DatIni.Visible = true;
                    this.lbDatFine.Visible = true;
                    this.DatFine.Visible = true;

                    DatIni.Location = txtcodini.Location;
                    DatFine.Location = txtcodfine.Location;
                    lbDatini.Location = lbCodIni.Location;
                    lbDatFine.Location = lbcodFine.Location;
                    this.lbCodIni.Visible = false;
                    this.lbDatFine.Visible = true;
                    this.lbcodFine.Visible = false;
                    this.lbDatini.Visible = true;
                }
                else
                {
                    this.lbCodIni.Visible = true;
                    this.lbDatFine.Visible = false;
                    this.lbcodFine.Visible = true;
                    this.lbDatini.Visible = false;
                    this.txtcodini.Visible = true;
                    this.txtcodfine.Visible = true;
                }
                
            }
            
        }

        /// <summary>
        /// Makes the current bound record the working record, reloads its code lists and moves its
        /// stored codes into the chosen list. It then clears isChange, because this restore is not
        /// a user edit.
        /// </summary>
        private void LoadOggetto()
        {
            List<RadListDataItem> items = new List<RadListDataItem>();


            // An empty binding source has no current record, so the lists and m_objDiffSched are
            // left unchanged.
            if (BindingSource1.Current == null)
            {
                return;
            }

            m_objDiffSched = (clsDIFF_Schedulazione)BindingSource1.Current;
            LoadOggettiCodificaInterna(m_objDiffSched.OggettoBusiness, true);

            // ElencoTipiDoc holds codes separated by commas, as written by GetvalueObjectTo. For
            // example "A1,B2" gives two codes, each looked up in the available list.
            string[] codiciTipiDoc = m_objDiffSched.ElencoTipiDoc.Split(',');

            foreach (string item in codiciTipiDoc)
            {
                if (item == null)
                    continue;

                // FindString returns the index of an item matching the code, or -1. Empty entries,
                // such as the single "" that an empty ElencoTipiDoc gives, and unmatched codes are
                // skipped.
                int itemIndex = lstCodOggettiInterna.FindString(item);

                if (itemIndex == -1 || item.Length == 0)
                    continue;


                RadListDataItem lt = lstCodOggettiInterna.Items[itemIndex];

                if (lt == null)
                    continue;


                items.Add(lt);
            }

            // Matches are gathered first and moved afterwards, so the available list is not
            // changed while it is being searched.
            lstCodOggettiInternaadd.Items.Clear();
            foreach (RadListDataItem item in items)
            {
                lstCodOggettiInterna.Items.Remove(item);
                lstCodOggettiInternaadd.Items.Add(item);
            }

            m_objDiffSched.isChange = false;


        }
        /// <summary>
        /// Rebuilds ElencoTipiDoc from the chosen list. For each item it keeps the text before the
        /// first " - " and joins the codes with commas, so an item shown as "A1 - Sales" adds "A1".
        /// </summary>
        private void GetvalueObjectTo()
        {
            try
            {

                m_objDiffSched.ElencoTipiDoc = "";
                for (int 
                    i = 0; i < lstCodOggettiInternaadd.Items.Count; i++)
                {
                    // A comma goes in only when text is already present, so the result has no
                    // leading comma.
                    if (m_objDiffSched.ElencoTipiDoc.Trim().Length > 0)
                        m_objDiffSched.ElencoTipiDoc += ",";

                    // If an item's text has no " - ", IndexOf gives -1 and Substring throws. The
                    // empty catch then ends the loop, keeping only the codes gathered up to that
                    // item.
                    int stringPosition =
                     lstCodOggettiInternaadd.Items[i].Text.IndexOf(" - ");


                    m_objDiffSched.ElencoTipiDoc = m_objDiffSched.ElencoTipiDoc +
                        lstCodOggettiInternaadd.Items[i].Text.Substring(0, stringPosition);
                }
            }
            catch { }
        }

        /// <summary>
        /// Carica le schedulazioni.
        /// </summary>
        private void LoadDatasource()
        {
            // Reloads all records from storage and clears the change flag on the working record.
            Cursor.Current = Cursors.WaitCursor;


            try
            {
                List<clsDIFF_Schedulazione> diffschedulatore = m_objDiffSched.GetDIFF_Schedulazione();

                // The source is replaced only when the query returns rows. With an empty result
                // the binding source keeps its current list.
                if (diffschedulatore.Count > 0)
                    BindingSource1.DataSource = diffschedulatore;

                m_objDiffSched.isChange = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Carica gli oggetti.
        /// </summary>
        /// <returns></returns>
        private bool LoadComboOggetti()
        {

            try
            {
                // The old source is cleared before rebinding, so the combo does not keep items
                // from a previous load.
                if (cmbOggettiBusiness.DataSource!=null)
                {
                    cmbOggettiBusiness.DataSource = null;
                }
                // Loads only the business objects fetched with the flag set to true. With none, a
                // warning is shown and false is returned, and the combo stays empty.
                ClsBusOggetti.BUS_Oggetti_Collection objlist = ClsBusOggetti.GetAllFl_Diff(true);
                        if (objlist.Count == 0)
                {
                    ClsException.GestException(enumErrore.LINKDIFF_ATTENZIONE_NON_TROVATI_DATI_OGGETTI);
                    return false;
                }

                    
                this.cmbOggettiBusiness.DisplayMember = "Descrizione";
                this.cmbOggettiBusiness.ValueMember = "Codice";
                this.cmbOggettiBusiness.DataSource = objlist;

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }
        /// <summary>
        /// Carica le Ditte
        /// </summary>
        /// <returns></returns>
        private bool LoadComboDitte()
        {  
            try
            {
                // Preselects the company of the current session. The bound record's DittaBF takes
                // over once the bindings are added in the load handler.
                this.cmbDitteBusiness.DataSource = null;
                List<ClsDitte> objlist = new List<ClsDitte>();
                // When GetDitte fails, the combo stays empty and lstDitte keeps its earlier
                // contents, yet the method still returns true. It returns false only on an
                // exception.
                if (new ClsDitte().GetDitte(out objlist))
                {
                    lstDitte = objlist;
                    this.cmbDitteBusiness.DisplayMember = "Descrizione";
                    this.cmbDitteBusiness.ValueMember = "Codice";
                    this.cmbDitteBusiness.DataSource = this.lstDitte;

                    this.cmbDitteBusiness.SelectedValue = ClsFramework.CodiceDitta;

                    
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
                return false;
            }
        }


        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Goes through the normal save path, so pending edits are offered for saving before
            // the form closes.
            btnSalva_Click(this, new EventArgs());
            this.Close();
        }
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            // Clears the flag on the record being left, so its pending edits are not offered for
            // saving later.
            m_objDiffSched.isChange = false;
            
            // AddNew raises AddingNew, which supplies the record from setDIFF_Schedulazione_New.
            // The following MoveNext and LoadOggetto make the new row the working record.
            BindingSource1.AddNew();
            BindingSource1.MoveNext();


            LoadOggetto();

            SetStatus();

            // Marks the new record as changed, so navigating away or exiting prompts a save.
            m_objDiffSched.isChange = true;


        }

        private void btnElimina_Click(object sender, EventArgs e)
        {

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (ClsMessaggioCustom.show(enumErrore.SCHED_CONFERMA_CANCELLAZIONE, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    
                    // Assumes the binding source holds the List<clsDIFF_Schedulazione> set by the
                    // load handler or LoadDatasource, and reads the record at the current
                    // position.
                    List<clsDIFF_Schedulazione> lstSchedulazioni = (List<clsDIFF_Schedulazione>)BindingSource1.DataSource;
                    
                    if (lstSchedulazioni.Count >0 )
                    {
                        m_objDiffSched = lstSchedulazioni[BindingSource1.Position];
                        
                        // Only records with a positive id are deleted from storage. A record not
                        // yet saved is only removed from the list.
                        if (m_objDiffSched.id > 0)
                            m_objDiffSched.EliminaDIFF_Schedulazione((int)m_objDiffSched.id);
                    }
                    
                    if (BindingSource1.Position >= 0)
                        BindingSource1.RemoveAt(BindingSource1.Position);

                    // Reloading brings the list back in line with storage. If storage is now
                    // empty, the in-memory list without the removed row stays bound.
                    LoadDatasource();
                    SetStatus();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.s_Err, MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Asks for confirmation only when the working record has changes. It then reloads from
        /// storage and jumps to the last row.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched == null)
                return;
            

            if (m_objDiffSched.isChange
                && ClsMessaggioCustom.show(enumErrore.RIPRISTIN_DATI, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
            {
                LoadDatasource();
                // Moves any items selected in the available list into the chosen list. This sets
                // isChange, so the flag is cleared again right after.
                MoveItems(lstCodOggettiInterna, lstCodOggettiInternaadd);
                
                m_objDiffSched.isChange = false;
                // Because isChange was just cleared, this moves to the last row without offering a
                // save.
                this.btnUltimaRiga_Click(null, null);
            }
            
            SetStatus();
        }

        /// <summary>
        /// The four navigation handlers offer to save pending edits before moving. Moving then
        /// triggers LoadOggetto through CurrentChanged, which resets isChange for the new record.
        /// </summary>
        private void btnPrimaRiga_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
                btnSalva_Click(null, null);

            BindingSource1.MoveFirst();
        }

        private void btnRigaPrec_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
                btnSalva_Click(null, null);

            BindingSource1.MovePrevious();
        }

        private void btnRigaSucc_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
                btnSalva_Click(null, null);

            BindingSource1.MoveNext();
        }

        private void btnUltimaRiga_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
                btnSalva_Click(null, null);

            BindingSource1.MoveLast();
        }
        private void btnSalva_Click(object sender, EventArgs e)
        {
            btnAdd.Focus(); // Faccio in modo che la riga Bindata a TipoDoc passi a Selected Index - Attento a cosa fai in questa procedura che va a cambiare la posizione di record!!!!!!

            
            // Nothing is done unless the working record exists and is flagged as changed. The code
            // list is turned into ElencoTipiDoc before the user is asked.
            if (m_objDiffSched == null)
                return;


            if (m_objDiffSched.isChange)
            {
                GetvalueObjectTo();


                if (ClsMessaggioCustom.show(enumErrore.CONFERMA_SALVATAGGIO_PARAM_DIFF, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    // A successful save reloads all records from storage. A declined or failed
                    // save leaves the edits in memory with isChange still set.
                    if (m_objDiffSched.setDIFF_Schedulazione_Save( m_objDiffSched))
                        LoadDatasource();
                }
            }

        }

        /// <summary>
        /// Writes the chosen company code straight to the working record, in addition to the
        /// SelectedValue binding.
        /// </summary>
        private void cmbDitteBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            m_objDiffSched.DittaBF = cmbDitteBusiness.SelectedValue.ToString();
        }

        private void cmbOggettiBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            // Reloads both code lists for the newly selected type. Any codes already chosen are
            // dropped from the list and not restored.
            String tipoOggetto = cmbOggettiBusiness.SelectedValue.ToString();

            LoadOggettiCodificaInterna(tipoOggetto, true);


        }
        /// <summary>
        /// Supplies the object that BindingSource1.AddNew inserts, built by
        /// setDIFF_Schedulazione_New on the working record.
        /// </summary>
        private void bindingSource1_AddingNew(object sender, AddingNewEventArgs e)
        {
            e.NewObject = m_objDiffSched.setDIFF_Schedulazione_New();
        }

        /// <summary>
        /// Moves the selected items of source into target and sets isChange when at least one item
        /// moves. The display and value members are set on the chosen list, whichever direction the
        /// move goes.
        /// </summary>
        private void MoveItems(RadListControl source, RadListControl target)
        {

            if (cmbOggettiBusiness.SelectedValue.Equals("PRIMA_NOTA")) {
                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
            }
            else
            {
                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";

            }

            List<RadListDataItem> items = new List<RadListDataItem>();

            // Selected items are copied into a separate list first, because removing them from
            // source changes its SelectedItems while it is being read.
            foreach (RadListDataItem item in source.SelectedItems)
            {
                items.Add(item);
                m_objDiffSched.isChange = true;
            }


            foreach (RadListDataItem item in items)
            {
                source.Items.Remove(item);
                target.Items.Add(item);
                m_objDiffSched.isChange = true;
            }
        }

       

        /// <summary>
        /// Moves the selected available codes into the chosen list.
        /// </summary>
        private void bntAdd_Click(object sender, EventArgs e)
        {
            MoveItems(this.lstCodOggettiInterna, this.lstCodOggettiInternaadd);
        }
        /// <summary>
        /// Moves the selected chosen codes back into the available list.
        /// </summary>
        private void btnRemove_Click(object sender, EventArgs e)
        {
            MoveItems(this.lstCodOggettiInternaadd, this.lstCodOggettiInterna);
        }

        /// <summary>
        /// Copies the checkbox state into the record at the current position and flags a change,
        /// but only when the two differ. This keeps a reload that sets the same value from counting
        /// as an edit.
        /// </summary>
        private void ckAssocMultipla_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            List<clsDIFF_Schedulazione> lstSchedulazioni = (List<clsDIFF_Schedulazione>)BindingSource1.DataSource;

            if (lstSchedulazioni.Count > 0 && lstSchedulazioni[BindingSource1.Position].assMultipla != ckAssocMultipla.Checked)
            {
                m_objDiffSched.isChange = true;
                lstSchedulazioni[BindingSource1.Position].assMultipla = ckAssocMultipla.Checked;
            }
        }

        /// <summary>
        /// Enables the recovery-days box only when the first direction checkbox is checked.
        /// </summary>
        private void chkBFtoBus_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            
            txtGiorniRecupero.Enabled = false;
            if(chkBFtoBus.Checked)
            {
                txtGiorniRecupero.Enabled = true;
            }
        }

        /// <summary>
        /// Disposes the designer-created components only on an explicit dispose, then lets the base
        /// form release its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
