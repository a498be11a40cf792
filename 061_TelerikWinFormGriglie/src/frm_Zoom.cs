/*
 * Shows a read-only Telerik grid of records from one of three sources chosen in the constructor: a
 * base table, a category, or all fascicolo headers. For the first two, the constructor loads the
 * header description, fills the three sort dropdowns from the field list and binds the first
 * result set. AggiornaRicerca later reads the sort dropdowns and the grid's own filter
 * descriptors, turns them into generic filters and queries again with the row cap from txtTop. The
 * public getters read the chosen row back from the grid. They rely on provenienzaCorrente, tabBase
 * and categoriaCorrente, which only the matching constructor branch sets and which Chiudi clears.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_Zoom : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region variabili
        private const string NomeClasse = "frm_Zoom";
        /// <summary>
        /// Codes of the loaded base table and category; set only when GetByPk finds a header, reset
        /// to 0 by Chiudi, and iCodCategoria is what GetCategoria returns.
        /// </summary>
        private int iCodTabellaBase;
        private int iCodCategoria;
        /// <summary>
        /// Rebuilt as a new three-element array on every GetOrdinamento call.
        /// </summary>
        private String[] ordinamento;
        /// <summary>
        /// Set only on the TabellaBase path; SetFiltri, AggiornaRicerca and both key-based
        /// selection getters dereference it, so on other paths they end up in their catch blocks.
        /// </summary>
        private Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase tabBase;
        /// <summary>
        /// Set only on the Categoria path; used by SetFiltri and AggiornaRicerca in that mode.
        /// </summary>
        private Lanveren.BusinessObject.GestoreFramework.ClsCategoria categoriaCorrente;
        /// <summary>
        /// Selects the branch taken by SetFiltri, btnConferma_Click, AggiornaRicerca and
        /// grd_DoubleClick.
        /// </summary>
        private Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom provenienzaCorrente;
        /// <summary>
        /// Null until the first AggiornaRicerca; GetCategoria hands this value out as the sort
        /// fields.
        /// </summary>
        private string[] campiOrdinamentoCorrenti;
        /// <summary>
        /// Starts empty, so the constructor's first query runs with no query filters;
        /// AggiornaRicerca replaces it with the list converted from the grid.
        /// </summary>
        private List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> lstFiltriFormCorrente = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();


        /// <summary>
        /// Prefixes joined with a table code and field code, e.g. codTabella 7 and codCampo 3 give
        /// "txt_TB_Valore_7_3" or "cmb_TB_Operatore1_7_3".
        /// </summary>
        private String prefControlValoreData = "dt_TB_Valore_";
        private String prefControlValoreAltriTipi = "txt_TB_Valore_";
        private String prefControlOperatore1 = "cmb_TB_Operatore1_";
        private String prefControlOperatore2 = "cmb_TB_Operatore2_";

         
        private Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento valoriTabBase;
        #endregion

        /// <summary>
        /// Replaces the designer's placeholder texts with messages looked up by key; a failed
        /// lookup is reported through the shared exception handler instead of propagating.
        /// </summary>
        public void InitializeDesignComponent()
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                this.Text = GetMsg("26BB17C9-C48C-4025-8C1A-45B3023FE0D2");//Zoom 
                lblRecordVisibili.Text = GetMsg("AE355DEE-9DC0-4E8E-89A8-ED315FFE99D8");//Record Visibili
                lblOrdinamento1.Text = GetMsg("CF3F9749-7E32-477C-9709-E0769A7B8C9D");//Ordinamento 1
                lblOrdinamento2.Text = GetMsg("F238EE00-FB01-469E-9A9C-75CEFE665C38");//Ordinamento 2
                lblOrdinamento3.Text = GetMsg("1EFAA6F8-55DA-4C77-AB8C-25F0ED0C7B0C");//Ordinamento 3

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Restored in finally so the wait cursor does not stay on when a lookup throws.
                Cursor.Current = Cursors.Default;
            }
        }

        #region costruttore
        /// <summary>
        /// Only builds and localizes the controls: no provenance is set and the grid stays unbound.
        /// </summary>
        public frm_Zoom()
        {
            InitializeComponent();

            InitializeDesignComponent();
        }

        /// <summary>
        /// Costruttore del form
        /// </summary>
        /// <param name="codice">codice della tabella sulla quale basare lo zoom</param>
        public frm_Zoom(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> listaFiltri)
        {
            // The whole setup runs in one try, so a failure part way leaves the form partly filled
            // and is only reported. listaFiltri is applied only in the Categoria branch.
            try 
            {

                InitializeComponent();

                InitializeDesignComponent();

                // The row cap shown to the user; later parsed with Convert.ToInt32, so a
                // non-numeric edit makes the Categoria query and AggiornaRicerca throw into their
                // catch blocks.
                txtTop.Text = Lanveren.BusinessObject.GestoreFramework.ClsParametri.GetTopGriglia().ToString();

                this.provenienzaCorrente = provenienza;

                if (provenienza == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {
                    // Alimenta is offered only for base tables; the Categoria branch hides it.
                    this.btnAlimenta.Visibility = Telerik.WinControls.ElementVisibility.Visible;

                    // When no header matches the code, nothing below runs and the grid stays
                    // empty.
                    Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase test = Lanveren.BusinessObject.GestoreFramework.TestaTabellaBase.GetByPk(codice);

                    if (test != null)
                    {
                        this.iCodTabellaBase = Convert.ToInt32(codice);

                        this.lbl.ThemeName = "";
                        this.lbl.AutoSize = true;
                        this.lbl.Text = "Tabella Base: ";
                        this.lbl.Size = new Size(Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(lbl.Text, 150), 15);

                        this.txt.ThemeName = "";
                        this.txt.AutoSize = true;
                        this.txt.Width = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(test.Descrizione, 150);
                        this.txt.Text = test.Descrizione;
                        this.txt.Size = new Size(100, 20);
                        this.txt.Enabled = true;


                        // Kept on the form for later refreshes, filter type lookups and key-column
                        // lookups.
                        this.tabBase = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(this);
                        this.tabBase.ValorizzaClasseTabellaByCodice(iCodTabellaBase);

                        // Each dropdown gets its own ClsTabellaBase loaded from the same code, so
                        // the three are not bound to one shared list instance.
                        Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase tabellaBase = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(this);
                        tabellaBase.ValorizzaClasseTabellaByCodice(codice);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase> corpoTab = new List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase>();

                        corpoTab = tabellaBase.CorpoTB;

                        // The value is CodCampo, but GetOrdinamento reads the Text, i.e. the
                        // displayed Nome.
                        this.cmbOrdinamento1.DataSource = corpoTab;
                        this.cmbOrdinamento1.ValueMember = "CodCampo";
                        this.cmbOrdinamento1.DisplayMember = "Nome";

                        Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase tabellaBase1 = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(this);
                        tabellaBase1.ValorizzaClasseTabellaByCodice(codice);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase> corpoTab1 = new List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase>();

                        corpoTab1 = tabellaBase1.CorpoTB;

                        this.cmbOrdinamento2.DataSource = corpoTab1;
                        this.cmbOrdinamento2.ValueMember = "CodCampo";
                        this.cmbOrdinamento2.DisplayMember = "Nome";


                        Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase tabellaBase2 = new Lanveren.BusinessObject.GestoreFramework.ClsTabellaBase(this);
                        tabellaBase2.ValorizzaClasseTabellaByCodice(codice);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase> corpoTab2 = new List<Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase>();

                        corpoTab2 = tabellaBase2.CorpoTB;

                        this.cmbOrdinamento3.DataSource = corpoTab2;
                        this.cmbOrdinamento3.ValueMember = "CodCampo";
                        this.cmbOrdinamento3.DisplayMember = "Nome";

                        // First load uses the overload without row cap or sort fields, and
                        // lstFiltriFormCorrente is still empty here.
                        this.grd.DataSource = this.tabBase.GetTabellaBase(true, lstFiltriFormCorrente, " AND ");        

                        // Column widths are re-applied after every rebind.
                        Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                    }
                }
                else if (provenienza == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Categoria)
                {
                    this.btnAlimenta.Visibility = Telerik.WinControls.ElementVisibility.Hidden;

                    Lanveren.BusinessObject.GestoreFramework.TestaCategoria test = Lanveren.BusinessObject.GestoreFramework.TestaCategoria.GetByPk(codice);
                    if (test != null)
                    {
                        this.iCodCategoria = Convert.ToInt32(codice);

                        this.lbl.ThemeName = "";
                        this.lbl.AutoSize = true;
                        this.lbl.Text = "Categoria: ";
                        // Only this branch moves the label and text box; the TabellaBase branch
                        // keeps the designer positions.
                        this.lbl.Location = new Point(0, 0);
                        this.lbl.Size = new Size(Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(lbl.Text, 150), 15);

                        this.txt.ThemeName = "";
                        this.txt.AutoSize = true;
                        this.txt.Width = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(test.Descrizione, 150);
                        this.txt.Text = test.Descrizione;
                        this.txt.Location = new Point(150, 5);
                        this.txt.Size = new Size(100, 20);
                        this.txt.Enabled = true;

                        // Kept on the form for later refreshes and for the filter type lookup in
                        // SetFiltri.
                        this.categoriaCorrente = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(this);
                        this.categoriaCorrente.ValorizzaClasseCategoriaByCodice(this.iCodCategoria);



                        Lanveren.BusinessObject.GestoreFramework.ClsCategoria tabellaBaseCat = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(this);
                        tabellaBaseCat.ValorizzaClasseCategoriaByCodice(this.iCodCategoria);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria> corpoTab = new List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria>();

                        corpoTab = tabellaBaseCat.CorpoCAT;


                        // Same three separate-list binding as for base tables, with CodCategoria
                        // as the value member.
                        this.cmbOrdinamento1.DataSource = corpoTab;
                        this.cmbOrdinamento1.ValueMember = "CodCategoria";
                        this.cmbOrdinamento1.DisplayMember = "Nome";

                        Lanveren.BusinessObject.GestoreFramework.ClsCategoria tabellaBase1 = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(this);
                        tabellaBase1.ValorizzaClasseCategoriaByCodice(this.iCodCategoria);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria> corpoTab1 = new List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria>();

                        corpoTab1 = tabellaBase1.CorpoCAT;

                        this.cmbOrdinamento2.DataSource = corpoTab1;
                        this.cmbOrdinamento2.ValueMember = "CodCategoria";
                        this.cmbOrdinamento2.DisplayMember = "Nome";


                        Lanveren.BusinessObject.GestoreFramework.ClsCategoria tabellaBase2 = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(this);
                        tabellaBase2.ValorizzaClasseCategoriaByCodice(this.iCodCategoria);
                        List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria> corpoTab2 = new List<Lanveren.BusinessObject.GestoreFramework.CorpoCategoria>();

                        corpoTab2 = tabellaBase2.CorpoCAT;

                        this.cmbOrdinamento3.DataSource = corpoTab2;
                        this.cmbOrdinamento3.ValueMember = "CodCategoria";
                        this.cmbOrdinamento3.DisplayMember = "Nome";

                        // A failure is reported as a filter error, but loading continues with
                        // whatever descriptors were added before it.
                        if (!SetFilterDescriptionForm(listaFiltri))
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.GestioneFiltriFormException, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                        }

                        // The caller's filters reach this query only as grid descriptors, not
                        // through lstFiltriFormCorrente; they become query filters after
                        // AggiornaRicerca converts them. Sort comes from the dropdown texts just
                        // bound.
                        this.grd.DataSource = this.categoriaCorrente.GetRecordCategoria(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, " AND ", GetOrdinamento(), String.Empty);

                        Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                    }

                }
                else if (provenienza == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Fascicolo_Browser)
                {
                    // This mode has no header to show, loads no sort dropdowns and applies no
                    // filters; tabBase and categoriaCorrente stay null.
                    lbl.Visible = false;
                    txt.Visible = false;

                    this.grd.DataSource = Lanveren.BusinessObject.GestoreFramework.TestaFascicolo.GetAllCollection();
                    Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Turns each generic filter into a Telerik FilterDescriptor on the grid. Returns false as
        /// soon as one throws, including when the list itself is null; descriptors added before
        /// that stay on the grid.
        /// </summary>
        private bool SetFilterDescriptionForm(List<Utility.ClsFiltroGenerico> listaFiltri)
        {
            try 
            {
                foreach(Utility.ClsFiltroGenerico singoloFiltro in listaFiltri)
                {
                    // GetOperatore maps the generic operator to a Telerik FilterOperator;
                    // SetFiltri uses the overload going the other way.
                    FilterDescriptor filtro = new FilterDescriptor(singoloFiltro.NomeFiltro, Utility.ClsOperatoreFiltro.GetOperatore(singoloFiltro.Operatore), singoloFiltro.Valore);
                    this.grd.FilterDescriptors.Add(filtro);
                }

                return true;
            }
            catch(Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "SetFilterDescriptionForm");

                return false;
            }

        }

        /// <summary>
        /// Serve a creare i filtri in 
        /// </summary>
        /// <param name="coll"></param>
        /// <returns></returns>
        private List<Utility.ClsFiltroGenerico> SetFiltri(FilterDescriptorCollection coll)
        {
            // Reverse of SetFilterDescriptionForm: rebuilds generic filters from the grid's
            // descriptors, adding each field's type letter. A failure returns null, which
            // AggiornaRicerca stores and passes on as the filter list.
            List<Utility.ClsFiltroGenerico> lstFiltri = new List<Utility.ClsFiltroGenerico>();

            try
            {
                foreach (FilterDescriptor FiltroSingolo in coll)
                {
                    Utility.ClsFiltroGenerico filtroGrid = new Utility.ClsFiltroGenerico();

                    filtroGrid.NomeFiltro = FiltroSingolo.PropertyName;

                    filtroGrid.Operatore = Utility.ClsOperatoreFiltro.GetOperatore(FiltroSingolo.Operator);

                    String tipo = String.Empty;

                    if (provenienzaCorrente == Utility.ClsStrutture.enumProvenienzaZoom.Categoria)
                    {
                        // Matches the descriptor's PropertyName to a field Nome; if no field
                        // matches, Find yields null and reading Tipo throws, sending the whole
                        // conversion to the catch.
                        tipo = categoriaCorrente.CorpoCAT.Find(c => c.Nome.Equals(filtroGrid.NomeFiltro)).Tipo;
                    }
                    else if (provenienzaCorrente == Utility.ClsStrutture.enumProvenienzaZoom.TabellaBase)
                    {
                        tipo = tabBase.CorpoTB.Find(c => c.Nome.Equals(filtroGrid.NomeFiltro)).Tipo;
                    }
                    // In Fascicolo_Browser mode neither lookup runs, so tipo stays empty.
                    filtroGrid.Tipo = Utility.Tipo.GetTipoGenericByLettera(tipo);

                    // Each filter carries either the value as text or, when there is no value, the
                    // descriptor's expression.
                    if (FiltroSingolo.Value != null)
                    {
                        filtroGrid.Valore = FiltroSingolo.Value.ToString();
                    }
                    else
                    {
                        filtroGrid.Expression = FiltroSingolo.Expression;
                    }

                    lstFiltri.Add(filtroGrid);
                }

                return lstFiltri;
            }

            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "SetFiltri");

                return null;
            }

        }
        #endregion

        #region proprietà
        public Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento ValoriTabBase
        {
            get { return valoriTabBase; }
            set { valoriTabBase = value; }
        }

        /// <summary>
        /// Only "D" selects the date prefix; any other type, null included, gets the text-box
        /// prefix. E.g. ("D", 7, 3) gives "dt_TB_Valore_7_3".
        /// </summary>
        public String GetNomeControlloValore(String tipo, int codTabella, int codCampo)
        {
            if (tipo == "D")
            {
                return prefControlValoreData + codTabella.ToString() + "_" + codCampo.ToString();
            }
            else
            {
                return prefControlValoreAltriTipi + codTabella.ToString() + "_" + codCampo.ToString();
            }
        }

        public String GetNomeOperatore1(int codTabella, int codCampo)
        {
            return prefControlOperatore1 + codTabella.ToString() + "_" + codCampo.ToString();
        }

        public String GetNomeOperatore2(int codTabella, int codCampo)
        {
            return prefControlOperatore2 + codTabella.ToString() + "_" + codCampo.ToString();
        }


        #endregion

        #region click
        /// <summary>
        /// Does not close the form in any branch; it only runs the checks for the current mode.
        /// </summary>
        private void btnConferma_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.provenienzaCorrente == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Categoria)
                {

                    String[] campiOrdinamento;
                    List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> lstFiltri;
                    Nullable<int> codiceDocCorrente;

                    // The outputs are not used here; the call raises the NessunaScheda warning
                    // when the grid has no rows.
                    this.GetCategoria(out campiOrdinamento, out lstFiltri, out codiceDocCorrente);
                }
                else if (this.provenienzaCorrente == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Fascicolo_Browser)
                {
                    // 0 means no selected row or a failed read, in which case nothing is checked.
                    if (this.GetFascicoloSelezionato() != 0)
                    {
                        // Looks up the body rows of the selected fascicolo for the current company
                        // code; none found is reported as FascicoloNonSelezionato.
                        Lanveren.BusinessObject.GestoreFramework.CorpoFascicoli_Collection coll = Lanveren.BusinessObject.GestoreFramework.CorpoFascicolo.GetByCodice(GetFascicoloSelezionato(), Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta);
                        if (coll == null || coll.Count == 0)
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.FascicoloNonSelezionato, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);

                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnConferma_Click");
            }
        }
        #endregion

        #region evento di selezione
        /// <summary>
        /// serve a ritornare il primo elemento selezionato nella griglia di zoom
        /// </summary>
        /// <returns></returns>
        public int GetTabellaBaseSelezionata()
        {
            int iCod = 0;

            try
            {
                // The key column is the first field flagged ChiavePrimaria "S" other than
                // CodiceDitta, and its Nome is used as the grid column name; without such a field
                // controllo is null and the read throws, returning 0.
                Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase controllo = this.tabBase.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
                // With no selection the first row is used, e.g. a key cell of 42 returns 42; an
                // empty grid gives a warning and 0. With a selection, CurrentRow is read rather
                // than SelectedRows.
                if (this.grd.SelectedRows.Count <= 0)
                {
                    if (this.grd.Rows.Count > 0)
                    {
                        iCod = Convert.ToInt32(this.grd.Rows[0].Cells[controllo.Nome].Value);
                    }
                    else
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.NessunaScheda, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    }
                }
                else
                {
                    iCod = Convert.ToInt32(this.grd.CurrentRow.Cells[controllo.Nome].Value);
                }

                return iCod;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetTabellaBaseSelezionata");

                return 0;
            }
        }

        /// <summary>
        /// serve a ritornare il primo elemento selezionato nella griglia di zoom
        /// </summary>
        /// <returns></returns>
        public string GetItemSelezionato()
        {
            try
            {
                // Same key column rule as GetTabellaBaseSelezionata, but with no first-row
                // fallback: without a selection it returns an empty string, and a null cell makes
                // ToString throw into the catch.
                Lanveren.BusinessObject.GestoreFramework.CorpoTabellaBase controllo = this.tabBase.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
                if (this.grd.SelectedRows.Count > 0)
                {
                    return this.grd.CurrentRow.Cells[controllo.Nome].Value.ToString();
                }

                return String.Empty;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetItemSelezionato");

                return String.Empty;
            }
        }

        /// <summary>
        /// serve a ritornare il primo elemento selezionato nella griglia di zoom
        /// </summary>
        /// <returns></returns>
        public int GetFascicoloSelezionato()
        {
            int iCod;
            try
            {
                // Reads the "Codice" column of the current row; callers cannot tell no selection
                // or an error apart from a real code of 0.
                if (this.grd.SelectedRows.Count > 0)
                {
                    iCod = Convert.ToInt32(this.grd.CurrentRow.Cells["Codice"].Value);
                    return iCod;
                }

                return 0;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetFascicoloSelezionato");

                return 0;
            }
        }

        /// <summary>
        /// Ritorna la riga selezionata nella datagridview
        /// </summary>
        /// <returns>Codice della categoria selezionata</returns>
        public int GetCategoria(out string[] campiOrdinamento, out List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> lstFiltri, out Nullable<int> codiceDocCorrente)
        {
            // The out parameters are assigned before the try so they are set on every path.
            codiceDocCorrente = null;
            campiOrdinamento = null;
            lstFiltri = null;

            try
            {
                // Hands out the form's own list and array as they stood after the last refresh,
                // not copies; after Chiudi both are null.
                campiOrdinamento = this.campiOrdinamentoCorrenti;
                lstFiltri = this.lstFiltriFormCorrente;

                // Falls back to the first row's IdCampo when nothing is selected; an empty grid
                // warns and leaves codiceDocCorrente null while still returning the category code.
                if (this.grd.SelectedRows.Count <= 0)
                {
                    if (this.grd.Rows.Count > 0)
                    {
                        codiceDocCorrente = Convert.ToInt32(this.grd.Rows[0].Cells["IdCampo"].Value);

                    }
                    else
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.NessunaScheda, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    }


                }
                else
                {
                    codiceDocCorrente = Convert.ToInt32(this.grd.CurrentRow.Cells["IdCampo"].Value);
                }

                return this.iCodCategoria;
            }
            catch (Exception ex)
            {
                // On failure every output is nulled and 0 is returned, so callers see no category.
                campiOrdinamento = null;
                lstFiltri = null;
                codiceDocCorrente = null;

                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetCategoria");

                return 0;
            }
        }
        #endregion

        #region bottoni
        private void cmbFiltro_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {

        }

        /// <summary>
        /// Clears only the grid's descriptors; lstFiltriFormCorrente and the loaded rows stay as
        /// they are until the next AggiornaRicerca.
        /// </summary>
        private void btnAzzeraFiltri_Click(object sender, EventArgs e)
        {
            try
            {
                this.grd.FilterDescriptors.Clear();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnAzzeraFiltri_Click");
            }
        }

        /// <summary>
        /// Clears codes and references before closing, so selection getters called afterwards
        /// return 0 or empty, and GetCategoria reports code 0 with null sort and filter outputs.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                this.iCodCategoria = 0;
                this.iCodTabellaBase = 0;
                this.tabBase = null;
                this.categoriaCorrente = null;
                this.lstFiltriFormCorrente = null;
                this.campiOrdinamentoCorrenti = null;
                this.Close();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnAnnulla_Click");
            }
        }

        /// <summary>
        /// Opens the feed form modally, then requeries so rows it added appear in the grid.
        /// </summary>
        private void btnAlimenta_Click(object sender, EventArgs e)
        {
            try
            {
                frm_AlimentaTabellaBase f = new frm_AlimentaTabellaBase();
                f.WindowState = FormWindowState.Normal;
                f.ShowDialog();
                this.AggiornaRicerca();
                f.Dispose();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnAlimenta_Click");
            }

        }

        private void btnAggiornaRicerca_Click(object sender, EventArgs e)
        {
            try
            {
                this.AggiornaRicerca();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnAggiornaRicerca_Click");
            }
        }


        /// <summary>
        /// Requeries the grid for the current mode with the row cap, current sort fields and
        /// filters; in Fascicolo_Browser mode the fields are updated but the grid is not rebound.
        /// </summary>
        public void AggiornaRicerca()
        {
            try
            {
                // Stored before the query, so GetCategoria returns these values even if the query
                // below throws.
                campiOrdinamentoCorrenti = GetOrdinamento();
                lstFiltriFormCorrente = GetFiltriForm();

                if (this.provenienzaCorrente == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {
                    // The base-table overload takes the sort fields but no joiner, unlike the
                    // category call below.
                    this.grd.DataSource = this.tabBase.GetTabellaBase(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, campiOrdinamentoCorrenti);
                    Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                }
                else if (this.provenienzaCorrente == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Categoria)
                {
                    this.grd.DataSource = this.categoriaCorrente.GetRecordCategoria(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, " AND ", campiOrdinamentoCorrenti, String.Empty);
                    Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "AggiornaRicerca");
            }
        }

        /// <summary>
        /// Always three entries taken from the dropdowns' displayed text, e.g. {"Descrizione",
        /// "Data", "Codice"}, so the sort uses field names, not their codes.
        /// </summary>
        private String[] GetOrdinamento()
        {
            ordinamento = new string[3];
            ordinamento[0] = cmbOrdinamento1.Text;
            ordinamento[1] = cmbOrdinamento2.Text;
            ordinamento[2] = cmbOrdinamento3.Text;

            return ordinamento;
        }


        /// <summary>
        /// The descriptors come from the grid's header filter buttons, which the designer enables.
        /// </summary>
        private List<Utility.ClsFiltroGenerico> GetFiltriForm()
        {
            return this.SetFiltri(this.grd.FilterDescriptors);
        }
        #endregion

        private void frm_Zoom_Load(object sender, EventArgs e)
        {
           
        }

        #region eventi da dataGridView
        /// <summary>
        /// In Categoria mode GetCategoria runs for its checks; the form then closes for every mode.
        /// </summary>
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            if (this.provenienzaCorrente == Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumProvenienzaZoom.Categoria)
            {
                String[] campiOrdinamento;
                List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> lstFiltri;
                Nullable<int> codiceDocCorrente;

                this.GetCategoria(out campiOrdinamento, out lstFiltri, out codiceDocCorrente);

            }

            this.Close();

        }


        #endregion
    }
}
