/*
 * Shows a read-only, filterable grid of either the documents of a category or the rows of a base
 * table, depending on the provenienza passed to the constructor. Every constructor runs
 * FiltroDinamico, which builds the controls, applies the multi-selection setting, loads the filter
 * fields into ucFiltro and usually performs a first AggiornaRicerca. AggiornaRicerca combines the
 * panel's filters, the caller's base filters and the checkbox options into one filter list,
 * queries the data, binds it to grd and updates the row-count boxes. Results go back in two ways:
 * in category mode a double-click raises currentRecordChanged, while in base-table mode a
 * double-click or btnSeleziona fills returnCodeItem and closes the form. On close the grid layout
 * is saved per category or table, the window size is stored per login, and onClosedForm is raised.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.IO;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frmFiltroDinamico : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Base filters supplied by the caller. In category mode AggiornaRicerca appends each of
        /// them to the query on every refresh. FiltroDinamico replaces this list with a new empty
        /// list, or with listabase when one is given.
        /// </summary>
        List<ClsFiltroGenerico> _filtribase = new List<ClsFiltroGenerico>();
        /// <summary>
        /// Set once by FiltroDinamico. It controls whether btnSeleziona is visible, whether the
        /// select-all and deselect-all items are enabled, and whether AggiornaRicerca adds the
        /// SelezionaMultipla check column in base-table mode.
        /// </summary>
        private bool _Multiselezione = false;
        /// <summary>
        /// Code of the category being shown. It is passed to ClsCategoria and ClsDocumento, and it
        /// is part of the layout key "P_" + code.
        /// </summary>
        int idCategoriaCorrente;
        /// <summary>
        /// Rebuilt from idCategoriaCorrente on every category-mode AggiornaRicerca. The
        /// FiltriImpostati getter reads it, so it stays null until the first category refresh has
        /// run.
        /// </summary>
        ClsCategoria categoriaCorrente = null;

        /// <summary>
        /// Stores and restores the form's width and height for the logged-in user under the key
        /// "FORM_FILTRO_DINAMICO".
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Guard used by the signed and not-signed checkbox handlers. While it is false, a handler
        /// triggered by the other checkbox unchecking it does nothing, so one click runs only one
        /// AggiornaRicerca.
        /// </summary>
        bool bFiltroAttivo = true;

        // Tabella base
        ClsTabellaBase tabBaseCorrente = null;
        /// <summary>
        /// Code of the base table being shown. It is part of the layout key "T_" + code and is
        /// passed to TestaTabellaBase.GetByPk.
        /// </summary>
        int idCodTabellaBase;
        /// <summary>
        /// Selects the branch in AggiornaRicerca, grd_DoubleClick and FormClosed. On a new form it
        /// holds the enum's default value until FiltroDinamico sets it.
        /// </summary>
        ClsStrutture.enumProvenienzaZoom provenienzaCorrente;

        #region DICHIARAZIONI
        /// <summary>
        /// Backing field of FiltriImpostati. The getter rebuilds it from ucFiltro on every read, so
        /// a value stored through the setter does not survive the next get.
        /// </summary>
        List<ClsFiltroGenerico> _filtriImpostati = new List<ClsFiltroGenerico>();
        /// <summary>
        /// Layout key. AggiornaRicerca saves the grid layout before rebinding only when this key is
        /// not empty.
        /// </summary>
        string ID_Key_Griglia_Layout = "";
        /// <summary>
        /// Result for the caller in base-table mode: a single key value after a double-click, or
        /// several values each followed by ";" after btnSeleziona. It is cleared on Load and by
        /// btnSeleziona.
        /// </summary>
        public string returnCodeItem = string.Empty;
        #endregion

        #region COSTRUTTORI
        /// <summary>
        /// Opens the form without preset filters, in single or multiple selection. The null lists
        /// it passes are handled by the null check on listabase in the category branch.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, bool bMultiselezione) // 1 = Categoria, 0 = Tabella base
        {
            FiltroDinamico(provenienza, codice, null, null, null, bMultiselezione);
        }
        /// <summary>
        /// Opens the form in single selection with the panel preloaded from listaFiltri and with
        /// listabase as the base filters.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase) // 1 = Categoria, 0 = Tabella base
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, null, false);
        }
        /// <summary>
        /// Same as the previous overload, plus one extra filter. In category mode that filter is
        /// added to listabase, so listabase must not be null when filtroAggiuntivo is given;
        /// otherwise the resulting exception is logged by FiltroDinamico and the rest of the setup
        /// is skipped.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo) // 1 = Categoria, 0 = Tabella base
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, filtroAggiuntivo, false);
        }
        /// <summary>
        /// Full form of the constructor; every other overload forwards to the same FiltroDinamico
        /// call.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo, bool bMultiselezione) // 1 = Categoria, 0 = Tabella base
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, filtroAggiuntivo, bMultiselezione);
        }
        #endregion

        #region GETTER & SETTER
        /// <summary>
        /// Current filter set in the shape handed to currentRecordChanged listeners. It starts from
        /// the panel's filters and then applies the revision, signature, expiry and lot checkboxes,
        /// mirroring the extra filters that AggiornaRicerca adds. It returns null in design mode.
        /// </summary>
        public List<ClsFiltroGenerico> FiltriImpostati
        {
            get
            {
                if (!this.DesignMode)
                {
                    this._filtriImpostati = ucFiltro.FiltriImpostati;
                    // When revisions are shown, any "Ultima Revisione" filter is dropped so that
                    // every revision passes. This needs categoriaCorrente, which AggiornaRicerca
                    // loads.
                    if (this.chkVisualizzaVersioni.Checked)
                    {
                        ClsFiltroGenerico clsFiltroAggRev = new ClsFiltroGenerico();
                        CorpoCategoria corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                        this._filtriImpostati.RemoveAll(c => c.NomeFiltro == corpoCat.Nome);
                    }
                    // Removes any FirmaDigitale filter coming from the panel, so that only the two
                    // checkboxes below decide the signature condition.
                    this._filtriImpostati.RemoveAll(c => c.NomeFiltro == "FirmaDigitale");
                    // Signed documents get FirmaDigitale = "S". The checkbox handlers keep this
                    // box and chkFileNonFirmati from being checked together, so at most one of the
                    // two filters is added.
                    if (this.chkFiltraFileFirmati.Checked)
                    {
                        ClsFiltroGenerico clsFiltroAgg = new ClsFiltroGenerico();
                        clsFiltroAgg.NomeFiltro = "FirmaDigitale";
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                        clsFiltroAgg.Operatore = "=";
                        clsFiltroAgg.Valore = "S";
                        this._filtriImpostati.Add(clsFiltroAgg);
                    }
                    // Unsigned documents get FirmaDigitale = "N", the opposite of the branch
                    // above.
                    if (this.chkFileNonFirmati.Checked)
                    {
                        ClsFiltroGenerico clsFiltroAgg = new ClsFiltroGenerico();
                        clsFiltroAgg.NomeFiltro = "FirmaDigitale";
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                        clsFiltroAgg.Operatore = "=";
                        clsFiltroAgg.Valore = "N";
                        this._filtriImpostati.Add(clsFiltroAgg);
                    }
                    // Expiry applies only when the category sets a positive validity in months.
                    // For example, with 6 months this keeps DataCreazione <= the day six months
                    // before today, written as a short date string.
                    if (this.chkVisualizzaScaduti.Checked && this.categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                    {
                        DateTime dataScaduta = DateTime.Today.AddMonths(-this.categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti);

                        ClsFiltroGenerico clsFiltroAgg = new ClsFiltroGenerico();
                        CorpoCategoria cCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                        clsFiltroAgg.NomeFiltro = cCat.Nome;
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(cCat.Tipo);
                        clsFiltroAgg.Operatore = "<=";
                        clsFiltroAgg.Valore = dataScaduta.ToShortDateString();
                        this._filtriImpostati.Add(clsFiltroAgg);
                    }
                    // Adds an equality filter on ASLotti.Ricerca with an empty value, typed with
                    // the "A" letter like the signature filters.
                    if (this.chkVisualizzaNoInLotto.Checked)
                    {
                        ClsFiltroGenerico fValue = new ClsFiltroGenerico()
                        {
                            NomeFiltro = "ASLotti.Ricerca",
                            Tipo = Tipo.GetTipoGenericByLettera("A"),
                            Operatore = "=",
                            Valore = System.String.Empty
                        };

                        this._filtriImpostati.Add(fValue);
                    }

                    return this._filtriImpostati;
                }
                // Reached only in design mode, so callers at run time always get a list.
                return null;
            }
            set
            {
                this._filtriImpostati = value;
            }
        }
        /// <summary>
        /// Read by AggiornaRicerca on every category refresh. It is replaced, not appended to, by
        /// FiltroDinamico.
        /// </summary>
        public List<ClsFiltroGenerico> FiltriBase
        {
            get
            {
                return _filtribase;
            }
            set
            {
                _filtribase = value;
            }
        }
        /// <summary>
        /// Assigned from bMultiselezione in FiltroDinamico. Changing it later does not update the
        /// button states set there.
        /// </summary>
        public bool Multiselezione
        {
            get
            {
                return _Multiselezione;
            }
            set
            {
                _Multiselezione = value;
            }
        }
        /// <summary>
        /// IdCampo of the grid's current row, or null when no row is selected. The selection count
        /// is checked, but the value is read from CurrentRow.
        /// </summary>
        public Nullable<int> codiceDocCorrente
        {
            get
            {
                Nullable<int> result = null;
                if (this.grd.SelectedRows.Count>0)
                {
                    // IdCampo is always in the category query because AggiornaRicerca inserts it
                    // at the front of the field list.
                    result = Convert.ToInt32(this.grd.CurrentRow.Cells["IdCampo"].Value);
                }
                return result;
            }
        }
        #endregion

        #region EVENTI
        /// <summary>
        /// Opens the dialog for feeding base tables, for the current table's code when it has one,
        /// or without a code otherwise. The dialog is modal, so the refresh afterwards sees its
        /// changes. The item is enabled only in base-table mode, where tabBaseCorrente is set.
        /// </summary>
        private void cmdAlimentaTabelle_Click(object sender, EventArgs e)
        {
            try
            {
                frm_AlimentaTabellaBase aliment = null;
                if (tabBaseCorrente.TestataTB.Codice.HasValue)
                {
                    aliment = new frm_AlimentaTabellaBase(tabBaseCorrente.TestataTB.Codice.Value);
                }
                else
                {
                    aliment = new frm_AlimentaTabellaBase();
                }
                aliment.WindowState = FormWindowState.Normal;
                aliment.ShowDialog();
                this.AggiornaRicerca();
                aliment.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "cmdAlimentaTabelle_Click");
            }
        }

        /// <summary>
        /// Read-only view of returnCodeItem for the code that opened the form.
        /// </summary>
        public string ItemTabellaBase
        {
            get
            {
                try
                {
                    return returnCodeItem;
                }
                catch (Exception)
                {
                    return String.Empty;
                }
            }
        }
        #endregion
        /// <summary>
        /// Replaces the designer texts with localized messages fetched by key through GetMsg and
        /// gives btnSeleziona its icon. FiltroDinamico calls it right after InitializeComponent, so
        /// these values override the designer's ones.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Groups the menu item changes between BeginInit and EndInit so the menu updates
                // its layout once.
                this.radMenu1.BeginInit();
                this.btnSeleziona.TextImageRelation = TextImageRelation.ImageAboveText;
                this.btnSeleziona.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
                this.btnSeleziona.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
                this.btnSeleziona.Image = ClsUtilityTelerik.GetResourceIcon("icon_archivia_documento");
                this.radMenu1.EndInit();

                this.Text = this.GetMsg("6DEE9E56-4CAF-427E-9E26-B39DB65E4CEE");

                this.btnAlimentaTabelle.Text = this.GetMsg("B3BBFEDD-27CC-4338-AF38-A1EEA24BD8CD");
                this.btnAnnullaFiltro.Text = this.GetMsg("A02F2F10-F3B9-4296-83B6-D0BA8CDEB664");
                this.btnDeSelezionaTutti.Text = this.GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");
                this.btnCerca.Text = this.GetMsg("87C85201-53F0-4EE6-AB5B-A23CA239E48B");
                this.btnRipristinaFiltri.Text = this.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                this.btnSeleziona.Text = this.GetMsg("3062EA47-7AB6-4D16-8A0A-3FA356C86387");
                this.btnSelezionaTutti.Text = this.GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");
                this.chkFileNonFirmati.Text = this.GetMsg("1D082C06-4DBD-4E73-99F8-D3C7688F0E92");
                this.chkFiltraFileFirmati.Text = this.GetMsg("059C8DD1-3366-46B5-9517-9B7E841A5053");
                this.chkVisualizzaNoInLotto.Text = this.GetMsg("2FB3BD5C-07B3-4080-8B7B-381D99814204");
                this.chkVisualizzaScaduti.Text = this.GetMsg("4A5FA370-FCA1-4B21-BC52-AF1C51888E0C");
                this.chkVisualizzaVersioni.Text = this.GetMsg("9E974293-0255-4082-A211-A1980D4A374E");
                this.lblRecordVisualizzati.Text = this.GetMsg("14D47126-6395-4C06-A4B5-B0F40B18C03E");
                this.lblRecordTrovati.Text = this.GetMsg("C435F417-AC3B-4970-8582-EE2BDC3C714B");
                this.lblRecordVisibili.Text = this.GetMsg("AE355DEE-9DC0-4E8E-89A8-ED315FFE99D8");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Clears the panel's fields and reloads the grid with the cleared filters.
        /// </summary>
        private void btnRipristinaFiltri_Click(object sender, EventArgs e)
        {
            try
            {
                this.ResetFiltri();
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "btnRipristinaFiltri_Click");
            }
        }
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Hides the filter window in auto-hide state, then clears the fields and reloads the grid.
        /// The order only affects the docking; the reload uses the reset fields either way.
        /// </summary>
        private void btnAnnullaFiltro_Click(object sender, EventArgs e)
        {
            if (twFiltri!=null)
            {
                twFiltri.DockState = Telerik.WinControls.UI.Docking.DockState.AutoHide;
            }
            this.ResetFiltri();
            AggiornaRicerca();
        }

        /// <summary>
        /// Accepts a new value only if it parses as an integer of 0 or more. For example, "25" is
        /// kept, while "-3" and "abc" are cancelled and the old text stays. The "0" and parameter
        /// values written by FiltroDinamico pass this check.
        /// </summary>
        private void txtTop_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            try
            {
                int valTop = -1;
                if (int.TryParse(e.NewValue, out valTop))
                {
                    if (valTop < 0)
                    {
                        e.Cancel = true;
                    }
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "txtTop_TextChanging");
            }
        }

        /// <summary>
        /// After the grid's own column filtering changes, shows how many rows are still visible;
        /// the loaded row count in txtNumeroFiltrati is left as it is.
        /// </summary>
        private void grd_FilterChanged(object sender, GridViewCollectionChangedEventArgs e)
        {
            try
            {
                txtVisibili.Text = grd.MasterView.Rows.Count.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "grd_FilterChanged");
            }
        }
        /// <summary>
        /// Subscribed in Load, after the constructor's first load. It reloads the grid on every
        /// change in the panel only when the parameter FiltroAutomaticoInRicercaInCategoria is on.
        /// The parameters record is disposed by the using block.
        /// </summary>
        private void ucFiltro1_currentFilterChanged(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (ClsParametri parametri = ClsParametri.GetRecordParametri())
                {
                    if (parametri.FiltroAutomaticoInRicercaInCategoria)
                    {
                        this.AggiornaRicerca();
                    }
                }
            }
            catch (Exception ex)
            { 
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ucFiltro1_currentFilterChanged"); 
            }
            finally { Cursor.Current = Cursors.Default; }
        }
        #region FUNZIONI
        /// <summary>
        /// Shared body of all constructors. The order is: designer controls, localized texts,
        /// multi-selection state, mode-specific filter fields, then the first load. Any exception
        /// is logged and leaves the form partly set up.
        /// </summary>
        private void FiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo, bool bMultiselezione) //1 = Categoria, 0 = Tabella base
        {
            try
            {
                #region INITIALIZE COMPONENT
                InitializeComponent();
                InitializeDesignComponent();
                #endregion
                // The selection commands are shown or enabled only with multi-selection; otherwise
                // btnSeleziona stays collapsed as in the designer.
                Multiselezione = bMultiselezione;
                if (Multiselezione)
                {
                    this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    this.btnSelezionaTutti.Enabled = true;
                    this.btnDeSelezionaTutti.Enabled = true;
                }
                else
                {
                    this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
                    this.btnSelezionaTutti.Enabled = false;
                    this.btnDeSelezionaTutti.Enabled = false;
                }


                // Starts from an empty base list; only the category branch puts the caller's
                // listabase back.
                this.FiltriBase = new List<ClsFiltroGenerico>();
                // When the mode differs from the stored one, the panel is cleared and both codes
                // are set to -1, so the code comparisons below treat the incoming codice as new.
                if (provenienzaCorrente != provenienza)
                {
                    provenienzaCorrente = provenienza;
                    this.ResetFiltri();
                    idCategoriaCorrente = -1;
                    idCodTabellaBase = -1;
                }

                #region FILTRO - CATEGORIA

                // Category mode: the filter fields come from the category's document structure,
                // and the caller's filters are loaded into the panel.
                if (provenienza == ClsStrutture.enumProvenienzaZoom.Categoria)
                {

                    #region CONTROLLI
                    //È IL PRIMO ACCESSO ALLA CATEGORIA Oppure | È STATO SELEZIONATO UN ALTRA CATEGORIA
                    if (this.idCategoriaCorrente != codice)
                    {
                        // Sets the row limit to "0", then to GetTopGriglia when that parameter has
                        // a value. AggiornaRicerca reads this text as top.
                        this.txtTop.Text = "0";
                        if (ClsParametri.GetTopGriglia().HasValue)
                        {
                            this.txtTop.Text = ClsParametri.GetTopGriglia().Value.ToString();
                        }

                        this.idCategoriaCorrente = codice;
                        // Loads the document with id 0 of the category to get its structure. Its
                        // GestisciRevisioni enables the revision checkbox, and its ValoriCorpo
                        // builds the filter fields in ucFiltro.
                        ClsDocumento clsDoc = ClsDocumento.GetDocumentoById(codice, 0);
                        this.chkVisualizzaVersioni.Enabled = clsDoc.GestisciRevisioni;
                        ucFiltro.VisualizzaFiltri(clsDoc.ValoriCorpo, codice);
                    }
                    #endregion

                    // The command for feeding tables needs a base table, so it is disabled in
                    // category mode.
                    this.btnAlimentaTabelle.Enabled = false;

                    // The extra filter becomes part of the base filters, which AggiornaRicerca
                    // appends on every refresh rather than showing them in the panel.
                    if (filtroAggiuntivo != null)
                    {
                        listabase.Add(filtroAggiuntivo);
                    }
                    ucFiltro.FiltriImpostati = listaFiltri;
                    this.FiltriBase = listabase ?? new List<ClsFiltroGenerico>();

                }
                #endregion

                #region FILTRO - TABELLA BASE
                // Base-table mode: the table definition and the filter fields are rebuilt only
                // when the code changes. The revision checkbox is hidden because it does not apply
                // here.
                if (provenienza == ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {
                    if (this.idCodTabellaBase != codice)
                    {
                        this.idCodTabellaBase = codice;
                        this.chkVisualizzaVersioni.Enabled = false;
                        this.chkVisualizzaVersioni.Visible = false;
                        tabBaseCorrente = new ClsTabellaBase(this);
                        tabBaseCorrente.ValorizzaClasseTabellaByCodice(this.idCodTabellaBase);
                        ucFiltro.VisualizzaFiltriTabellaBase(tabBaseCorrente.CorpoTB);
                    }
                    #region CONTROLLI
                    // The row limit is reset on every construction in this mode, unlike the
                    // category branch, which resets it only on a new code.
                    this.txtTop.Text = "0";
                    if (ClsParametri.GetTopGriglia().HasValue)
                    {
                        this.txtTop.Text = ClsParametri.GetTopGriglia().Value.ToString();
                    }
                    #endregion
                    // Enables the command for feeding tables; cmdAlimentaTabelle_Click needs
                    // tabBaseCorrente, which is set in this mode.
                    this.btnAlimentaTabelle.Enabled = true;
                }
                #endregion

                #region CARICAMENTO
                // Category mode always loads data at once. A base table loads only when its header
                // sets CaricamentoAutomaticoDatiInCategorie to "S"; otherwise the grid stays empty
                // until Cerca is pressed.
                if (provenienzaCorrente != ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {
                    AggiornaRicerca();
                }
                else
                {
                    if (tabBaseCorrente.TestataTB.CaricamentoAutomaticoDatiInCategorie == "S")
                    {
                        AggiornaRicerca();

                    }
                }
                #endregion
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "FiltroDinamico");
            }
        }

        /// <summary>
        /// Rebuilds the grid for the current mode. In category mode it builds a filter list from
        /// the panel, the base filters and the checkboxes and queries the category. In base-table
        /// mode it takes the panel's table filters, makes sure the key fields are in the field list
        /// and queries the table. Both paths end by updating the count boxes. Errors are logged,
        /// and the wait cursor is always restored.
        /// </summary>
        private void AggiornaRicerca()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
                {
                    if (!String.IsNullOrEmpty(this.ID_Key_Griglia_Layout))
                    {
                        // Saves the current column layout under "P_" + category code before the
                        // data source is replaced.
                        ClsUtilityLayoutGrid.SaveLayout(this.grd, this.Name, "P_" + this.idCategoriaCorrente);
                    }

                    // The category is reloaded on every refresh, so categoriaCorrente always
                    // matches idCategoriaCorrente when the filters below read its fields.
                    categoriaCorrente = new ClsCategoria(this);
                    categoriaCorrente.ValorizzaClasseCategoriaByCodice(idCategoriaCorrente);

                    #region 1) FILTRI PASSATI COME PARAMETRO
                    // Starts from the panel's filter list, and appends the caller's base filters
                    // on each call.
                    List<ClsFiltroGenerico> filtri = ucFiltro.FiltriImpostati;
                    //devo agiungere i filtri base
                    foreach (ClsFiltroGenerico filtro in FiltriBase)
                    {
                        // With revisions shown, the value of an "IdCampo IN" base filter is
                        // replaced by the result of GetIdCampoStessoPadre. The filter object
                        // itself is changed, so the new value stays in FiltriBase for later
                        // refreshes.
                        if (chkVisualizzaVersioni.Checked
                            && filtro.NomeFiltro.ToLower().Trim() == "idcampo"
                            && filtro.Operatore.ToLower().Trim() == "IN".ToLower().Trim())
                        {
                            filtro.Valore = ClsCategoria.GetIdCampoStessoPadre(ClsFramework.CodiceDitta, categoriaCorrente.TestataCAT.Codice.Value, filtro.Valore);
                        }
                        filtri.Add(filtro);
                    }
                    #endregion

                    #region 2) FILTRI AGGIUNTIVI
                    // IdCampo must be the first field queried because codiceDocCorrente reads it
                    // from the current row.
                    if (!ucFiltro.ElencoCampi.Contains("IdCampo"))
                        ucFiltro.ElencoCampi.Insert(0, "IdCampo");

                    #region ULTIMA REVISIONE
                    // By default only documents with "Ultima Revisione" = "S" are shown. When the
                    // revision checkbox is checked, the same filter is added and then removed by
                    // name, along with any panel filter with that name.
                    ClsFiltroGenerico clsFiltroAgg = new ClsFiltroGenerico();
                    CorpoCategoria cCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                    clsFiltroAgg.NomeFiltro = cCat.Nome;
                    clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(cCat.Tipo);
                    clsFiltroAgg.Operatore = "=";
                    clsFiltroAgg.Valore = "S";
                    filtri.Add(clsFiltroAgg);
                    if (chkVisualizzaVersioni.Checked)
                    {
                        filtri.RemoveAll(c => c.NomeFiltro == clsFiltroAgg.NomeFiltro);
                    }
                    #endregion
                    #region FIRMATI
                    // Same signature condition as in FiltriImpostati, but with the field name and
                    // type taken from the category's FirmaDigitale entry.
                    if (this.chkFiltraFileFirmati.Checked)
                    {
                        clsFiltroAgg = new ClsFiltroGenerico();
                        cCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "FirmaDigitale");
                        clsFiltroAgg.NomeFiltro = cCat.Nome;
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(cCat.Tipo);
                        clsFiltroAgg.Operatore = "=";
                        clsFiltroAgg.Valore = "S";
                        filtri.Add(clsFiltroAgg);
                    }
                    #endregion
                    #region NON FIRMATI
                    // Unsigned counterpart of the block above; the checkbox handlers keep at most
                    // one of the two active.
                    if (this.chkFileNonFirmati.Checked)
                    {
                        clsFiltroAgg = new ClsFiltroGenerico();
                        cCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "FirmaDigitale");
                        clsFiltroAgg.NomeFiltro = cCat.Nome;
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(cCat.Tipo);
                        clsFiltroAgg.Operatore = "=";
                        clsFiltroAgg.Valore = "N";
                        filtri.Add(clsFiltroAgg);
                    }
                    #endregion
                    #region EXPIRED
                    // Expiry rule: only categories with a positive validity in months add
                    // DataCreazione <= today minus that many months.
                    if (this.chkVisualizzaScaduti.Checked && this.categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                    {
                        DateTime dataScaduta = DateTime.Today.AddMonths(-this.categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti);

                        clsFiltroAgg = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                        cCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                        clsFiltroAgg.NomeFiltro = cCat.Nome;
                        clsFiltroAgg.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(cCat.Tipo);
                        clsFiltroAgg.Operatore = "<=";
                        clsFiltroAgg.Valore = dataScaduta.ToShortDateString();
                        filtri.Add(clsFiltroAgg);
                    }
                    #endregion
                    #region IN ASLOTTI
                    // The type is always taken from letter "A", as in FiltriImpostati.
                    if (this.chkVisualizzaNoInLotto.Checked)
                    {
                        // Equality filter on ASLotti.Ricerca with an empty value.
                        ClsFiltroGenerico fValue = new ClsFiltroGenerico()
                        {
                            NomeFiltro = "ASLotti.Ricerca",
                            Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A"),
                            Operatore = "=",
                            Valore = System.String.Empty
                        };

                        filtri.Add(fValue);
                    }
                    #endregion
                    #endregion

                    #region 3) CARICAMENTO DATI GRIGLIA
                    // Joins the panel's fields with commas. When the list is not empty, PathFile
                    // is added so the thumbnails can be read. For example, IdCampo and Titolo give
                    // "IdCampo,Titolo,[PathFile]".
                    string elencoCampi = string.Join(",", ucFiltro.ElencoCampi.ToArray());
                    int top = 0;
                    // A failed parse leaves top at 0; txtTop_TextChanging normally keeps the text
                    // numeric.
                    int.TryParse(txtTop.Text, out top);

                    if (elencoCampi.Length > 0)
                    {
                        elencoCampi += ",[PathFile]";
                    }

                    // Queries the category with the row limit and every filter joined by " AND ".
                    DataTable dt = categoriaCorrente.GetRecordCategoria(false, top, filtri, " AND ", null, elencoCampi);
                    // Unbinds the grid before the new table is prepared.
                    this.grd.DataSource = null;

                    // LeggiThumbnail reads the table while it still holds PathFile, so it must run
                    // before that column is removed. The parameter passes whether creating
                    // previews is enabled.
                    bool bAbilitaSalvaIMG = ClsParametri.getControlloAbilitaCreazioneAnteprime();
                    ClsGestoreFiles.LeggiThumbnail(dt, bAbilitaSalvaIMG);
                    if (dt != null)
                    {
                        // PathFile is removed only when it was requested, so the grid never shows
                        // the path column.
                        if (elencoCampi.Contains("[PathFile]"))
                        {
                            dt.Columns.Remove("PathFile");
                        }
                    }
                    this.grd.DataSource = dt;
                    #endregion

                    // Sizes the columns to the new content.
                    grd.MasterTemplate.BestFitColumns();
                }
                else
                {
                    // Base-table mode: the field list and column visibility come from the table
                    // definition held in tabBaseCorrente.
                    if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.TabellaBase)
                    {
                        if (!String.IsNullOrEmpty(this.ID_Key_Griglia_Layout))
                        {
                            // Saves the current column layout under "T_" + table code before
                            // rebinding.
                            ClsUtilityLayoutGrid.SaveLayout(this.grd, this.Name, "T_" + this.idCodTabellaBase);
                        }

                        // If no table header is found for the code, the grid is left as it is, but
                        // the counts below are still refreshed.
                        TestaTabellaBase corpoTabCor = TestaTabellaBase.GetByPk(this.idCodTabellaBase);
                        if (corpoTabCor != null)
                        {
                            List<ClsFiltroGenerico> filtri = ucFiltro.FiltriImpostatiTabellaBase;

                            #region IMPOSTO CAMPI NELLA SELECT
                            // Each primary key field, visible or not, is moved into the field
                            // list. This lets grd_DoubleClick and btnSeleziona read the key from
                            // the row.
                            foreach (CorpoTabellaBase ctb in tabBaseCorrente.CorpoTB)
                            {
                                if (ctb.ChiavePrimaria.Trim().ToUpper() == "S")
                                {
                                    if (!ucFiltro.ElencoCampi.Contains(ctb.Nome))
                                        ucFiltro.ElencoCampi.Insert(0, ctb.Nome);
                                }
                            }
                            foreach (CorpoTabellaBase ctb in tabBaseCorrente.CorpoTBNonVisibili)
                            {
                                if (ctb.ChiavePrimaria.Trim().ToUpper() == "S")
                                {
                                    if (!ucFiltro.ElencoCampi.Contains(ctb.Nome))
                                        ucFiltro.ElencoCampi.Insert(0, ctb.Nome);
                                }
                            }
                            #endregion
                            #region SERIALIZZO L'ELENCO DEI CAMPI
                            // Here the joined list is used only to decide which grid columns stay
                            // visible.
                            string elencoCampi = string.Join(",", ucFiltro.ElencoCampi.ToArray());
                            #endregion

                            #region VALORIZZAZIONE GRIGLIA
                            int top = 0;
                            int.TryParse(txtTop.Text, out top);

                            // Queries the base table with the panel's filters joined by " AND "
                            // and the row limit.
                            grd.DataSource = tabBaseCorrente.GetTabellaBase(true,
                                                                filtri,
                                                                " AND ",
                                                                top
                                                                );




                            // A column stays visible only if its lowercase name is found inside
                            // the lowercase joined field list. This is a substring test, so a
                            // column named Cod would stay visible when the list holds Codice.
                            // codiceditta and importato are always hidden.
                            for (int i = 0; i < grd.Columns.Count; i++)
                            {
                                if (!elencoCampi.ToLower().Contains(grd.Columns[i].Name.ToLower().Trim()))
                                {
                                    grd.Columns[i].IsVisible = false;
                                }
                                if (grd.Columns[i].Name.ToLower().Trim() == "codiceditta"
                                    || grd.Columns[i].Name.ToLower().Trim() == "importato")
                                {
                                    grd.Columns[i].IsVisible = false;
                                }
                            }

                            // In multi-selection the check column is inserted at position 0 only
                            // once; later refreshes just make it visible again. It is the only
                            // column grd_CellBeginEdit lets the user edit.
                            if (Multiselezione)
                            {//aggiungo la colonna CHK per i record selezionati
                                if (!grd.Columns.Contains("SelezionaMultipla"))
                                {
                                    GridViewCheckBoxColumn chkc = new GridViewCheckBoxColumn();
                                    chkc.Name = "SelezionaMultipla";
                                    chkc.HeaderText = "Seleziona";
                                    grd.Columns.Insert(0, chkc);
                                }
                                else
                                {
                                    grd.Columns["SelezionaMultipla"].IsVisible = true;
                                }
                            }
                            #endregion

                            grd.MasterTemplate.BestFitColumns();
                        }
                    }
                }
                // txtNumeroFiltrati gets every loaded row, and txtVisibili gets the rows still
                // visible after the grid's own filtering.
                txtNumeroFiltrati.Text = grd.Rows.Count.ToString();
                txtVisibili.Text = grd.MasterView.Rows.Count.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "AggiornaRicerca");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Clears the panel's fields without reloading; callers run AggiornaRicerca afterwards.
        /// Errors are logged.
        /// </summary>
        private void ResetFiltri()
        {
            try
            {
                ucFiltro.ResetCampi();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "ResetFiltri");
            }
        }
        #endregion

        #region EVENTI 

        //Doppio click sul visualizzatore
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            // In category mode a double-click only raises currentRecordChanged with the document
            // id, the current filters and the revision flag, and the form stays open. In
            // base-table mode the first primary key field other than CodiceDitta gives the value
            // stored in returnCodeItem, and the form closes. Nothing happens when there is no such
            // field or no current row.
            if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
            {
                if (currentRecordChanged != null) { currentRecordChanged(this, new FiltroEventArgs(this.codiceDocCorrente, this.FiltriImpostati, this.chkVisualizzaVersioni.Checked)); }
            }
            else
            {
                CorpoTabellaBase corpoCampoNext = tabBaseCorrente == null ? null : tabBaseCorrente.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
                if (corpoCampoNext == null || this.grd.CurrentRow == null) return;
                this.returnCodeItem = this.grd.CurrentRow.Cells[corpoCampoNext.Nome].Value.ToString();
                this.Close();
            }
        }
        /// <summary>
        /// Reloads on every toggle because the revision flag changes the Ultima Revisione and
        /// IdCampo filters.
        /// </summary>
        private void chVisualizzaVersioni_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            try
            {
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "chVisualizzaVersioni_ToggleStateChanged");
            }
        }

        /// <summary>
        /// When the user checks the signed box while the unsigned box is on, the guard is turned
        /// off before the unsigned box is cleared, so its handler does nothing. The guard is then
        /// restored and AggiornaRicerca runs once.
        /// </summary>
        private void radChkFiltraFileFirmati_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            try
            {
                if (bFiltroAttivo)
                {
                    bFiltroAttivo = false;
                    chkFileNonFirmati.Checked = false;
                    bFiltroAttivo = true;
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "radChkFiltraFileFirmati_ToggleStateChanged");
            }
        }
        /// <summary>
        /// Mirror of the signed handler: it clears the signed box under the guard, then reloads
        /// once.
        /// </summary>
        private void chFileNonFirmati_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            try
            {
                if (bFiltroAttivo)
                {
                    bFiltroAttivo = false;
                    chkFiltraFileFirmati.Checked = false;
                    bFiltroAttivo = true;
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "chFileNonFirmati_ToggleStateChanged");
            }
        }


        private void grd_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Saves the grid layout under the key of the current mode, stores the window size for the
        /// logged-in user, and only then raises onClosedForm.
        /// </summary>
        private void frmFiltroDinamico_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
            {
                ClsUtilityLayoutGrid.SaveLayout(this.grd, this.Name, "P_" + this.idCategoriaCorrente);
            }
            else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.TabellaBase)
            {
                ClsUtilityLayoutGrid.SaveLayout(this.grd, this.Name, "T_" + this.idCodTabellaBase);
            }

            rec.SetRecent(ClsFramework.Login, "FORM_FILTRO_DINAMICO", Width, Height);

            if (this.onClosedForm != null) { this.onClosedForm(this, new EventArgs()); }
        }

        /// <summary>
        /// Restores the stored size and recenters the form, but only when a size was saved earlier.
        /// It then clears returnCodeItem, turns on text-change handling in the panel and subscribes
        /// to its filter changes.
        /// </summary>
        private void frmFiltroDinamico_Load(object sender, EventArgs e)
        {
            int width, height;
            if (rec.GetRecent(ClsFramework.Login, "FORM_FILTRO_DINAMICO", out width, out height))
            {
                Width = width;
                Height = height;
                this.CenterToScreen();
            }
            returnCodeItem = String.Empty;
            if (this.ucFiltro != null)
            {
                this.ucFiltro.bAttivaTextChange = true;
                this.ucFiltro.currentFilterChanged += ucFiltro1_currentFilterChanged;
            }
        }

        /// <summary>
        /// Two display adjustments per cell. A value whose text is "01/01/1800 00:00:00" is
        /// replaced by today's date. For image columns, the bytes are decoded to set the row height
        /// to the image height. Bytes that cannot be decoded are skipped.
        /// </summary>
        private void grd_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            try
            {
                if (e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null)
                {
                    if (e.Row.Cells[e.Column.Index].Value.ToString() == "01/01/1800 00:00:00")
                    {
                        GridViewCellInfo cValue = e.Row.Cells[e.Column.Index];
                        DateTime dataOggi = new DateTime(
                                                        DateTime.Now.Year,
                                                        DateTime.Now.Month,
                                                        DateTime.Now.Day);
                        // The date is written into the cell value itself, not only into the
                        // displayed text.
                        cValue.Value = dataOggi.ToShortDateString();
                    }


                    if (e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn")
                    {
                        Byte[] byt = e.Row.Cells[e.Column.Index].Value as Byte[];
                        if (byt != null)
                        {
                            using (Stream ms = new MemoryStream(byt))
                            {
                                if (byt != null)
                                {
                                    try
                                    {


                                        System.Drawing.Image image = System.Drawing.Image.FromStream(ms);

                                        e.Row.Cells[e.Column.Index].ColumnInfo.ImageLayout = ImageLayout.None;
                                        // The image is decoded only to read its height, and it is
                                        // disposed right away.
                                        e.Row.Cells[e.Column.Index].RowInfo.Height = image.Height;
                                        image.Dispose();

                                    }
                                    catch (Exception)
                                    {

                                    }
                                }
                            }
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "grd_CellFormatting");
            }
        }

        /// <summary>
        /// A click on an image cell opens the current row's document in a viewer and downloads it.
        /// When check-in/out control is on, the viewer gets the user's login and extract folder:
        /// the user's CartellaEstratti, or the application path plus "\App" when that is empty.
        /// codiceDocCorrente.Value requires a selected row.
        /// </summary>
        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            if (e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null &&
                e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn" &&
                e.Row.Cells[e.Column.Index].Value is Byte[])
            {
                UserControlViewer_Base usrViewer = new UserControlViewer_Base();
                if (usrViewer != null)
                {
                    ClsDocumento clsDoc = ClsDocumento.GetDocumentoById(this.idCategoriaCorrente, codiceDocCorrente.Value);
                    if (clsDoc != null)
                    {

                        usrViewer.LoadFile(clsDoc, true);

                        ClsUtenti clsUtente = new ClsUtenti();
                        if (clsUtente.GetUtente(ClsFramework.Login, out clsUtente))
                        {
                            if (ClsParametri.getControlloCheckInOut())
                            {
                                bool isAbilitatoCheckInOut = true;
                                bool isAbilitatoCheckInOutImg = ClsParametri.getControlloCheckInOut_FileGrafici();

                                string login = clsUtente.Login;
                                string pathDownload = String.Empty;
                                if (String.IsNullOrEmpty(clsUtente.CartellaEstratti))
                                {
                                    pathDownload = ClsFramework.PATH_APPLICAZIONE + "\\App";
                                }
                                else
                                {
                                    pathDownload = clsUtente.CartellaEstratti;
                                }

                                usrViewer.IsAbilitatoCheckInOut = isAbilitatoCheckInOut;
                                usrViewer.UtenteFileEstratto = login;
                                usrViewer.PathCartellaEstratti = pathDownload;
                            }
                        }
                       

                        usrViewer.ScaricaDocumento();

                    }
                    clsDoc = null;
                }
                // The viewer is created only for this download and is disposed once it is done.
                usrViewer.Dispose();
            }
        }

        /// <summary>
        /// Only the SelezionaMultipla check column can be edited; editing is cancelled in every
        /// other column.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "SelezionaMultipla")
            {
                e.Cancel = true;
            }
        }
        #endregion

        /// <summary>
        /// Builds returnCodeItem from the checked rows: each row's value in the first primary key
        /// field other than CodiceDitta, followed by ";". For example, checked keys A1 and B2 give
        /// "A1;B2;". With nothing checked, or without multi-selection, it returns an empty string.
        /// The form closes in every case.
        /// </summary>
        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            CorpoTabellaBase corpoCampoNext = tabBaseCorrente == null ? null : tabBaseCorrente.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
            this.returnCodeItem = "";
            if (Multiselezione)
            {
                if (grd.Columns.Contains("SelezionaMultipla"))
                {
                    for (int i = 0; i < grd.Rows.Count; i++)
                    {
                        GridViewRowInfo row = grd.Rows[i];
                        if (row.Cells["SelezionaMultipla"].Value != null && (bool)row.Cells["SelezionaMultipla"].Value == true)
                        {
                            this.returnCodeItem = this.returnCodeItem + row.Cells[corpoCampoNext.Nome].Value.ToString() + ";";
                        }
                    }
                }
            }
            this.Close();
        }

        /// <summary>
        /// Checks every row, in base-table multi-selection only, where the check column exists.
        /// </summary>
        private void cmdSelezionaTutti_Click(object sender, EventArgs e)
        {
            if (Multiselezione)
            {
                if (grd.Columns.Contains("SelezionaMultipla"))
                {
                    for (int i = 0; i < grd.Rows.Count; i++)
                    {
                        GridViewRowInfo row = grd.Rows[i];
                        row.Cells["SelezionaMultipla"].Value = true;
                    }
                }
            }
        }
        /// <summary>
        /// Unchecks every row under the same conditions as select-all.
        /// </summary>
        private void cmdDeSelezionaTutti_Click(object sender, EventArgs e)
        {
            if (Multiselezione)
            {
                if (grd.Columns.Contains("SelezionaMultipla"))
                {
                    for (int i = 0; i < grd.Rows.Count; i++)
                    {
                        GridViewRowInfo row = grd.Rows[i];
                        row.Cells["SelezionaMultipla"].Value = false;
                    }
                }
            }
        }

        /// <summary>
        /// Reloads when the expiry box changes, unless the guard is off.
        /// </summary>
        private void chkVisualizzaScaduti_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                if (bFiltroAttivo)
                {
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "chkVisualizzaScaduti_ToggleStateChanged");
            }
        }

        /// <summary>
        /// Reloads when the lot box changes, unless the guard is off.
        /// </summary>
        private void chkVisualizzaNoInLotto_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                if (bFiltroAttivo)
                {
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                                           "chkVisualizzaNoInLotto_ToggleStateChanged");
            }
        }

        /// <summary>
        /// Raised by grd_DoubleClick in category mode with a FiltroEventArgs carrying the document
        /// id, the filters and the revision flag.
        /// </summary>
        [System.ComponentModel.Category("Action"), System.ComponentModel.Description("Generato quando il record corrente è cambiato")]
        public event EventHandler currentRecordChanged;

        /// <summary>
        /// Shows the filter tool window, docks it and gives it focus. It is the reverse of the
        /// auto-hide done by btnAnnullaFiltro_Click.
        /// </summary>
        private void btnApriFiltri_Click(object sender, EventArgs e)
        {
            if (twFiltri != null)
            {
                twFiltri.Show();
                twFiltri.DockState = Telerik.WinControls.UI.Docking.DockState.Docked;
                this.twFiltri.Select();
            }
        }

        /// <summary>
        /// Runs the search on demand, which is the only way to load a base table whose header does
        /// not request automatic loading.
        /// </summary>
        private void btnCerca_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "btnCerca_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Turns off text-change handling in the filter panel, which Load turned on. Any exception
        /// is ignored.
        /// </summary>
        public void SetTextChangeFalse()
        {
            try
            {
                ucFiltro.bAttivaTextChange = false;
            }
            catch (Exception)
            {

            }
        }
        /// <summary>
        /// Raised at the end of FormClosed, after the layout and the window size have been saved.
        /// </summary>
        public event EventHandler onClosedForm;
    }

}
