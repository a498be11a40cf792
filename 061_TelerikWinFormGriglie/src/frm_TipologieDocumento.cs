/*
 * Lets the user edit document types in the upper grid (grdTipologia) and the fields of the
 * selected type in the lower grid (grdCampi), then writes both to storage through the bound
 * business objects. On Load the full list of metadata definitions is fetched, the header grid is
 * bound, and the fields of the current header row are bound. Each change of current header row
 * reloads the fields grid, after offering to save pending field edits. Saving runs in a fixed
 * order: header rows are saved one by one, the selected row's RuoloDitta, LUL and flgDocEasy are
 * copied into form fields, and the fields are checked against the mandatory and unique metadata
 * rules before each row is inserted or updated. The CellBeginEdit handlers lock cells according to
 * row flags and to whether the type or field is already linked to categories, which is queried
 * through ClsCategorieAs each time an edit starts.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_TipologieDocumento : VELTADEX_RadForm
    {
        //Recent Size and Position
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Snapshot of the current header row's RuoloDitta, filled by RefresCampiSelezTestata and
        /// read by ElaboraCampiObbligatoriSelezTesta; when the current row has no Codice the
        /// snapshot is not updated and keeps the values taken from an earlier row.
        /// </summary>
        string ruoloDittaSelezRigaTesta = string.Empty;
        /// <summary>
        /// LUL and flgDocEasy of the same header row; LUL true together with flgDocEasy false
        /// removes DATIDIREGISTRAZIONE.NUMERODOCUMENTO from the mandatory metadata list.
        /// </summary>
        bool bTipoDoc_LUL = false;
        bool bTipoDoc_DocEasy = false;

        /// <summary>
        /// Data source of grdTipologia; the Codice and Descrizione duplicate checks in
        /// grdTipologia_CellValidating search this collection, so they compare against the bound
        /// objects' committed values, not the text still in the editor.
        /// </summary>
        TestaTipoDocumento_Collection collTipiDocumento_Testata = new TestaTipoDocumento_Collection();
        /// <summary>
        /// Fields of the current header row and data source of grdCampi; LoadGrigliaCampi sets it
        /// to null and BindToCustomObjectsCampi replaces null with an empty collection, so a header
        /// row without Codice shows an empty fields grid.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
        /// <summary>
        /// Separate copy of the same fields, used only as data source of the alternative-mandatory
        /// combo column; a default-constructed entry is appended to it, and that entry stays out of
        /// collTipiDocumento_Campi because the two collections come from separate queries.
        /// </summary>
        CorpoTipoDocumento_Collection collTipiDocumento_Campi_obbligatori = new CorpoTipoDocumento_Collection();

        /// <summary>
        /// Set by grdCampi_CellValidating when a field cell changes;
        /// grdTipologia_CurrentRowChanging reads it to ask whether to save before leaving the
        /// header row, and it is cleared after SalvaCorpo succeeds or when the user answers Cancel.
        /// </summary>
        bool bEffettuateModificheCampi = false;

        /// <summary>
        /// Every metadata definition, loaded once in Load and not reloaded by Ripristina;
        /// ElaboraCampiObbligatoriSelezTesta filters it, so it has to be loaded before any field is
        /// saved or deleted.
        /// </summary>
        ClsAS_MetadatiDocumentoInformatico_Collection ListTuttiCampi;
        #region CodiceMetadato
        /// <summary>
        /// Metadata with Obbligatorio "S", narrowed by the header role and flags; null until
        /// ElaboraCampiObbligatoriSelezTesta runs, which is why PreSalvaCampi and PreEliminaCampi
        /// call that method before reading it.
        /// </summary>
        List<ClsAS_MetadatiDocumentoInformatico> ListTuttiCampiObbligaroriTrovati;
        /// <summary>
        /// Metadata with ObbligatorietaDipendente "S"; these are enforced only while some field row
        /// uses VersioneDelDocumento.
        /// </summary>
        List<ClsAS_MetadatiDocumentoInformatico> ListTuttiCampiObbligatorietaDipendenteTrovati;
        #endregion CodiceMetadato

        /// <summary>
        /// Builds the designer layout, then overwrites texts and column settings; an exception is
        /// reported through ClsException rather than rethrown, so the form object is still created.
        /// </summary>
        public frm_TipologieDocumento()
        {
            try
            {
                InitializeComponent();
                // Must follow InitializeComponent, because it writes to the controls and grids
                // that the designer code creates.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Loads data in the order the grids depend on each other, then restores the size saved for
        /// the current login.
        /// </summary>
        private void frm_TipologieDocumento_Load(object sender, EventArgs e)
        {
            try
            {
                // Loaded before the grids so that the mandatory metadata checks run at save and
                // delete time have a source list.
                ListTuttiCampi = ClsAS_MetadatiDocumentoInformatico.GetAllCollection();
                LoadGrigliaTestata();
                // Runs after the header grid is bound, because it reads grdTipologia.CurrentRow to
                // choose which fields to load.
                LoadGrigliaCampi();

                Int32 width = 0, height = 0;
                // When GetRecent returns false the designer size is kept; otherwise the stored
                // size is applied and the form is re-centred, since resizing moves its centre.
                if (rec.GetRecent(ClsFramework.Login, "FORM_TIPOLOGIE_DOCUMENTI", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_TipologieDocumento_Load");
            }
        }

        private void frm_TipologieDocumento_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Uses the same login and key as Load, so the next opening restores this size; a
                // failure here is reported only as a warning.
                rec.SetRecent(ClsFramework.Login, "FORM_TIPOLOGIE_DOCUMENTI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "frm_TipologieDocumento_FormClosed");
            }
        }

        #region Metodi

        /// <summary>
        /// Shows a wait cursor while the form title, the Strumenti sub-item and the two group box
        /// headers are replaced by messages looked up with GetMsg, and turns off column
        /// auto-generation on both grids.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = this.GetMsg("7C5F7814-68E2-4903-82C3-B8138FADC421");

                this.btnCategorieAssociate.Text = this.GetMsg("602EF658-C8A7-4C4D-91E7-B3552B9A3E8E");
                radGroupBox1.Text = this.GetMsg("4F6B7EC6-ADE1-4BE2-A495-C71C06A652EC");
                radGroupBox2.Text = this.GetMsg("25BB46DA-1AEE-41FA-9FF7-0C750E6C9A45");

                // With auto-generation off, binding a collection adds no columns for the bound
                // objects' properties, so only the designer columns appear.
                grdTipologia.MasterTemplate.AutoGenerateColumns = false;
                grdCampi.MasterTemplate.AutoGenerateColumns = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Reset in finally so the cursor is restored even when a message lookup throws.
                Cursor.Current = Cursors.Default;
            }
        }

        #region Metodi griglia testata

        /// <summary>
        /// Reads a fresh header collection from storage and rebinds, which also drops any unsaved
        /// header edits; called on Load, by Ripristina and after a header delete.
        /// </summary>
        private void LoadGrigliaTestata()
        {
            try
            {
                this.collTipiDocumento_Testata = TestaTipoDocumento.GetAllCollection();
                this.BindToCustomObjectsTestata();
                SetPreferences(grdTipologia);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrigliaTestata");
            }
        }

        /// <summary>
        /// Shared grid settings: Fill makes the columns share the whole grid width, so the designer
        /// widths act as relative sizes; grouping and its panel are turned off.
        /// </summary>
        private void SetPreferences(RadGridView grd)
        {
            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetPreferences");
            }
        }

        /// <summary>
        /// Configures the four combo columns before setting grdTipologia.DataSource, so the lookup
        /// lists exist when the bound rows are first drawn; the FieldName, ValueMember and
        /// DisplayMember set here take the place of the designer values.
        /// </summary>
        private void BindToCustomObjectsTestata()
        {
            try
            {
                GridViewComboBoxColumn _cmbTipoDocumento = (GridViewComboBoxColumn)grdTipologia.Columns["TipoDoc"];
                _cmbTipoDocumento.FieldName = "TipoDocZalveNix";
                _cmbTipoDocumento.ValueMember = "codice";
                _cmbTipoDocumento.DisplayMember = "Descrizione";
                // The lookup object is disposed once GetAllCollection returns; the returned
                // collection remains the combo's data source.
                using (ClsASZalveNixTipiDocumento _asTD = new ClsASZalveNixTipiDocumento(this))
                    _cmbTipoDocumento.DataSource = _asTD.GetAllCollection();

                GridViewComboBoxColumn _cmbTipologiaDocumentale = (GridViewComboBoxColumn)grdTipologia.Columns["TipologiaDocumentale"];
                _cmbTipologiaDocumentale.FieldName = "TipologiaDocumentale";
                _cmbTipologiaDocumentale.ValueMember = "Tipologiadocumentale";
                _cmbTipologiaDocumentale.DisplayMember = "Descrizione";
                _cmbTipologiaDocumentale.DataSource = ClsAS_TipologiaDocumento.GetAllCollection();

                // The TipologiaFlusso column keeps the FieldName given in the designer; only its
                // lookup list and members are set here.
                using (ClsTipologiaFlusso _tipF = new ClsTipologiaFlusso())
                {
                    var _cmb = (GridViewComboBoxColumn)grdTipologia.Columns["TipologiaFlusso"];
                    _cmb.ValueMember = "Codice";
                    _cmb.DisplayMember = "Descrizione";
                    _cmb.DataSource = _tipF.GetTipiFlusso();
                }

                GridViewComboBoxColumn _cmbRuoloDitta = (GridViewComboBoxColumn)grdTipologia.Columns["RuoloDitta"];
                _cmbRuoloDitta.FieldName = "RuoloDitta";
                // Enum names as plain strings with no ValueMember, so the stored RuoloDitta is the
                // name itself, which is what ElaboraCampiObbligatoriSelezTesta compares with
                // RuoloDitta.Consegna.ToString().
                _cmbRuoloDitta.DataSource = Enum.GetNames(typeof(ClsTipoDocumento.RuoloDitta));

                grdTipologia.DataSource = collTipiDocumento_Testata;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BindToCustomObjectsTestata");
            }
        }

        /// <summary>
        /// Decides whether a header cell may be edited; the checks run in order and the first one
        /// that sets e.Cancel ends the handler. A row whose flgDocEasy or flgArancia is set is
        /// read-only. On other rows, every column except Obbligatorio, LUL, TipologiaDocumentale,
        /// TipologiaFlusso, RuoloDitta and the flag columns is locked once the type is linked to
        /// categories, and Codice can be edited only while the row is new.
        /// </summary>
        private void grdTipologia_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                GridViewRowInfo row = e.Row;

                // The flgDocEasy column itself cannot be edited on any row; the comparison ignores
                // case and surrounding spaces of the FieldName.
                if (e.Column.FieldName.Trim().ToLower() == "flgDocEasy".ToLower())
                {
                    e.Cancel = true;
                    return;
                }

                // Rows without a bound object skip the flag and category checks and reach only the
                // column-specific checks further down.
                if (((TestaTipoDocumento)row.DataBoundItem) != null)
                {
                    if (((TestaTipoDocumento)row.DataBoundItem).flgDocEasy)
                    {
                        e.Cancel = true;
                        return;
                    }
                    else if (e.Column.Name != "flgDocEasy" &&
                        e.Column.Name != "Obbligatorio" &&
                        e.Column.Name != "LUL" &&
                        e.Column.Name != "TipologiaDocumentale" &&
                        e.Column.Name != "TipologiaFlusso" &&
                        e.Column.Name != "RuoloDitta")
                    {
                        // Queries the categories of the type each time an edit starts; a type with
                        // no Codice counts as not linked.
                        if (IsTipologiaDocumentoAssociatoACategorie((TestaTipoDocumento)row.DataBoundItem))
                        {
                            e.Cancel = true;
                            return;
                        }
                    }
                }

                if (e.Column.FieldName.Trim().ToLower() == "flgArancia".ToLower())
                {
                    e.Cancel = true;
                    return;
                }

                // Same two-stage rule as for flgDocEasy, applied to the flgArancia flag of the
                // bound row.
                if (((TestaTipoDocumento)row.DataBoundItem) != null && ((TestaTipoDocumento)row.DataBoundItem).flgArancia)
                {
                    e.Cancel = true;
                    return;
                }
                else if (((TestaTipoDocumento)row.DataBoundItem) != null &&
                    e.Column.Name != "flgArancia" &&
                    e.Column.Name != "Obbligatorio" &&
                    e.Column.Name != "LUL" &&
                    e.Column.Name != "TipologiaDocumentale" &&
                    e.Column.Name != "TipologiaFlusso" &&
                    e.Column.Name != "RuoloDitta")
                {
                    if (IsTipologiaDocumentoAssociatoACategorie((TestaTipoDocumento)row.DataBoundItem))
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // Codice is the key SalvaRiga relies on to pick Insert or Update and that
                // LoadGrigliaCampi uses to fetch the type's fields, so it is frozen once the row
                // has been stored (IsNew false).
                if (e.Column.Name == "Codice")
                {
                    if (((TestaTipoDocumento)row.DataBoundItem) != null && !((TestaTipoDocumento)row.DataBoundItem).IsNew)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                if (e.Column.Name == "AmmetteControlloProgressivi")
                {
                    if (((TestaTipoDocumento)row.DataBoundItem) != null && !((TestaTipoDocumento)row.DataBoundItem).IsNew && IsTipologiaDocumentoAssociatoACategorie((TestaTipoDocumento)row.DataBoundItem))
                    {
                        ClsException.GestException(enumErrore._2151, enumErrorType.ATTENZIONE);
                        e.Cancel = true;
                        return;
                    }
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdTipologia_CellBeginEdit");
            }
        }

        /// <summary>
        /// Validates Codice and Descrizione of the header grid; a rejected value cancels the edit
        /// and, for duplicates, the cell is set back to its old value after the error message.
        /// </summary>
        private void grdTipologia_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.Column != null)
                {
                    if (e.Column.Name == "Codice")
                    {
                        // A null Codice cancels the edit, while an empty string is let through
                        // unchecked.
                        if (e.Value == null)
                        {
                            e.Cancel = true;
                            return;
                        }
                        if (string.IsNullOrEmpty(e.Value.ToString()))
                        {
                            return;
                        }
                        // An unchanged Codice is accepted here, because the duplicate search below
                        // does not skip the row being edited and would otherwise find the row's
                        // own code.
                        if (e.OldValue != null && !string.IsNullOrEmpty(e.OldValue.ToString()) && e.OldValue.ToString() == e.Value.ToString())
                        {
                            return;
                        }
                        Decimal valore = new Decimal();
                        // Non-numeric text, such as "12a", cancels the edit without a message.
                        if (!Decimal.TryParse(e.Value.ToString(), out valore))
                        {
                            e.Cancel = true;
                            return;
                        }
                        // Convert.ToInt16 rounds the decimal to the nearest whole number with
                        // halves to even, so 12.5 is compared as 12; a value beyond the Int16
                        // range throws and lands in the catch below.
                        List<TestaTipoDocumento> l = collTipiDocumento_Testata.FindAll(delegate (TestaTipoDocumento x) { return x.Codice.HasValue && x.Codice.Value == Convert.ToInt16(valore); });
                        if (l != null && l.Count > 0)
                        {
                            ClsException.GestException(enumErrore._409, enumErrorType.ERRORE);
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                            return;
                        }
                    }
                    // Descrizione: null passes, empty text is rejected with _555, text containing
                    // "|" with _16, and text equal to another row's Descrizione with _1231; that
                    // comparison is case-sensitive and skips the row's own object by reference.
                    if (e.Column.Name == "Descrizione")
                    {
                        if (e.Value == null)
                        {
                            return;
                        }
                        if (string.IsNullOrEmpty(e.Value.ToString()))
                        {
                            ClsException.GestException(enumErrore._555, enumErrorType.ATTENZIONE);
                            e.Cancel = true;
                            return;
                        }
                        if (e.Value.ToString().Contains("|"))
                        {
                            ClsException.GestException(enumErrore._16, enumErrorType.ERRORE);
                            e.Cancel = true;
                            return;
                        }

                        List<TestaTipoDocumento> l = collTipiDocumento_Testata.FindAll(delegate (TestaTipoDocumento x) { return !ReferenceEquals(x, e.Row.DataBoundItem) && x.Descrizione == e.Value.ToString(); });
                        if (l != null && l.Count > 0)
                        {
                            ClsException.GestException(enumErrore._1231, enumErrorType.ERRORE);
                            e.Row.Cells[e.Column.Name].Value = e.OldValue;
                            e.Cancel = true;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdTipologia_CellValidating");
            }
        }

        /// <summary>
        /// Before the header row changes, offers to save pending field edits. Any answer other than
        /// Cancel saves the row being left with full field validation, then the fields; either
        /// failure cancels the move so the user stays on that row. Cancel clears the flag and the
        /// move goes ahead, after which CurrentRowChanged reloads the fields grid for the new row.
        /// </summary>
        private void grdTipologia_CurrentRowChanging(object sender, CurrentRowChangingEventArgs e)
        {
            if (bEffettuateModificheCampi)
            {
                if (ClsMessaggioCustom.showOptionOKCancel(enumErrore._605) == DialogResultBF.Cancel)
                {
                    bEffettuateModificheCampi = false;
                    // This return also skips the AllowAddNewRow update below, so grdCampi keeps
                    // the add-new setting it had before the move.
                    return;
                }
                else
                {
                    String strErr = String.Empty;
                    if (!SalvaRiga(e.CurrentRow, true, out strErr))
                    {
                        if (strErr.Length > 0)
                        {
                            ClsException.GestException(strErr, enumErrorType.ERRORE, "grdTipologia_CurrentRowChanging");
                        }
                        e.Cancel = true;
                        return;
                    }
                    if (!SalvaCorpo())
                    {
                        e.Cancel = true;
                        return;
                    }
                    bEffettuateModificheCampi = false;
                }
            }
            // Adding field rows stays allowed unless the row being entered belongs to a type
            // linked to categories tied to open or closed lots; ControlloNewRow is called here
            // without a message.
            this.grdCampi.AllowAddNewRow = true;
            if (!ControlloNewRow(false, e.NewRow))
            {
                this.grdCampi.AllowAddNewRow = false;
            }
        }

        /// <summary>
        /// Runs only after the move has been accepted, so the fields shown follow
        /// grdTipologia.CurrentRow.
        /// </summary>
        private void grdTipologia_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            this.LoadGrigliaCampi();
        }

        #endregion

        #region Metodi griglia campi
        /// <summary>
        /// Loads the fields of the current header row into two separate collections, refreshes the
        /// header snapshot and rebinds grdCampi. Both collections are nulled first, so when the
        /// current row is missing or has no Codice they end up as empty collections in
        /// BindToCustomObjectsCampi.
        /// </summary>
        private void LoadGrigliaCampi()
        {
            try
            {
                collTipiDocumento_Campi = null;
                collTipiDocumento_Campi_obbligatori = null;
                if (this.grdTipologia.CurrentRow != null && ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem) != null)
                {
                    if (((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).Codice.HasValue)
                    {
                        Int32 _codTipoDocumento = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).Codice.Value;
                        collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(_codTipoDocumento);
                        // A second query, so the default entry appended next goes into the combo
                        // list only and not into the grid's data source.
                        collTipiDocumento_Campi_obbligatori = CorpoTipoDocumento.GetByCodTipoDocumento(_codTipoDocumento);
                        collTipiDocumento_Campi_obbligatori.Add(new CorpoTipoDocumento());

                        RefresCampiSelezTestata();
                    }
                }
                this.BindToCustomObjectsCampi();
                SetPreferences(grdCampi);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadGrigliaCampi");
            }
        }

        /// <summary>
        /// Copies RuoloDitta, LUL and flgDocEasy of the current header row into the form fields
        /// used by ElaboraCampiObbligatoriSelezTesta; rows without Codice leave the previous values
        /// in place.
        /// </summary>
        private void RefresCampiSelezTestata()
        {
            if (this.grdTipologia.CurrentRow != null && ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem) != null)
            {
                if (((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).Codice.HasValue)
                {
                    ruoloDittaSelezRigaTesta = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).RuoloDitta;
                    bTipoDoc_LUL = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).LUL;
                    bTipoDoc_DocEasy = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem).flgDocEasy;
                }
            }
        }

        /// <summary>
        /// Sets up the three combo columns of the fields grid and binds collTipiDocumento_Campi
        /// last. The Tipo combo stores the "lettera" of each entry, the alternative-mandatory combo
        /// offers the type's own fields by Descrizione and stores their CodCampo, and the metadata
        /// combo offers every metadata definition plus one default-constructed entry.
        /// </summary>
        private void BindToCustomObjectsCampi()
        {
            try
            {
                GridViewComboBoxColumn _cmbTipoCampoMetadato = (GridViewComboBoxColumn)grdCampi.Columns["Tipo"];
                _cmbTipoCampoMetadato.FieldName = "Tipo";
                _cmbTipoCampoMetadato.ValueMember = "lettera";
                _cmbTipoCampoMetadato.DisplayMember = "Descrizione";
                _cmbTipoCampoMetadato.DataSource = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericForAS();

                GridViewComboBoxColumn _cmbObbAlt = (GridViewComboBoxColumn)grdCampi.Columns["ddlCodCampoObbligatorietaAlternativa"];
                if (collTipiDocumento_Campi_obbligatori == null)
                {
                    collTipiDocumento_Campi_obbligatori = new CorpoTipoDocumento_Collection();
                }
                _cmbObbAlt.FieldName = "CodCampoObbligatorietaAlternativa";
                _cmbObbAlt.ValueMember = "CodCampo";
                _cmbObbAlt.DisplayMember = "Descrizione";
                _cmbObbAlt.DataSource = collTipiDocumento_Campi_obbligatori;

                GridViewComboBoxColumn _cmbTipoMetadato = (GridViewComboBoxColumn)grdCampi.Columns["MetadatoDocumentoInformatico"];
                _cmbTipoMetadato.ValueMember = "MetadatoDocumentoInformatico";
                _cmbTipoMetadato.DisplayMember = "MetadatoDocumentoInformatico";
                // A separate collection from ListTuttiCampi, so the entry appended below does not
                // reach the list used by the mandatory checks.
                ClsAS_MetadatiDocumentoInformatico_Collection coll = ClsAS_MetadatiDocumentoInformatico.GetAllCollection();
                coll.Add(new ClsAS_MetadatiDocumentoInformatico());
                _cmbTipoMetadato.DataSource = coll;

                if (collTipiDocumento_Campi == null)
                {
                    collTipiDocumento_Campi = new CorpoTipoDocumento_Collection();
                }
                grdCampi.DataSource = collTipiDocumento_Campi;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BindToCustomObjectsCampi");
            }
        }

        /// <summary>
        /// Fills a new field row: CodTipoDocumento from the current header row when it has a bound
        /// object, Lunghezza 50 and Tipo alfanumerico, the same length grdCampi_CellValidating
        /// assigns when Tipo is set to alfanumerico.
        /// </summary>
        private void grdCampi_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {
            TestaTipoDocumento _testaTipoDocumento = new TestaTipoDocumento();
            if (((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem) != null)
            {
                _testaTipoDocumento = (TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem;
                e.Row.Cells["CodTipoDocumento"].Value = _testaTipoDocumento.Codice;
            }

            e.Row.Cells["Lunghezza"].Value = 50;
            e.Row.Cells["Tipo"].Value = (Lanveren.BusinessObject.Utilities.Utility.Tipo.GetAlfanumerico());
        }

        /// <summary>
        /// Validates each field cell edit and marks the fields as changed. Any exception here is
        /// caught without a message, and the edit is then accepted.
        /// </summary>
        private void grdCampi_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.Value == null && e.OldValue == null)
                {
                    return;
                }
                // The != on two object operands compares references, so the flag is set whenever
                // old and new value are distinct objects.
                if (e.OldValue != e.Value)
                {
                    bEffettuateModificheCampi = true;
                }

                // Text containing "|" is rejected in any column of the fields grid.
                if (e.Value != null && e.Value.ToString().Contains("|"))
                {
                    ClsException.GestException(enumErrore._16, enumErrorType.ERRORE);
                    e.Cancel = true;
                    return;
                }

                if (e.Column.Name == "Descrizione")
                {
                    string desc = "";
                    if (e.Value != null)
                    {
                        desc = e.Value.ToString().ToUpper().Trim();
                    }
                    else
                    {
                        return;// Descrizione deve essere valorizzata
                    }
                    // The comparison is trimmed and case-insensitive and skips the row's own
                    // object, so " Data " collides with an existing "DATA".
                    List<CorpoTipoDocumento> l = collTipiDocumento_Campi.FindAll(delegate (CorpoTipoDocumento x) { return (!ReferenceEquals(x, e.Row.DataBoundItem) && x.Descrizione != null && x.Descrizione?.ToUpper().Trim() == desc); });
                    if (l != null && l.Count > 0)
                    {
                        ClsException.GestException(string.Format("Attenzione! Il valore {0} della colonna {1} è già presente per il tipo documento.", e.Value, e.Column.Name), enumErrorType.ERRORE, "grdCampi_CellValidating");
                        e.Row.Cells[e.Column.Name].Value = e.OldValue;
                        e.Cancel = true;
                        return;
                    }
                }
                // Only an increase is checked: on a field linked to categories, going from 50 to
                // 60 is rejected with _450 and the old value restored, while 50 to 40 passes.
                if (e.Column.Name == "Lunghezza" && (e.OldValue != null && e.Value != null) && Convert.ToInt32(e.OldValue) < Convert.ToInt32(e.Value))
                {
                    CorpoTipoDocumento corpoTipoDocumento = null;
                    if (((CorpoTipoDocumento)e.Row.DataBoundItem) != null)
                    {
                        corpoTipoDocumento = ((CorpoTipoDocumento)e.Row.DataBoundItem);
                    }

                    if (corpoTipoDocumento != null && IsCampoAssociatoACategorie(corpoTipoDocumento.CodCampo, corpoTipoDocumento.CodTipoDocumento))
                    {
                        ClsException.GestException(enumErrore._450, enumErrorType.ERRORE);
                        e.Row.Cells[e.Column.Name].Value = e.OldValue;
                        e.Cancel = true;
                    }
                }

                // Picking a type resets the length: alfanumerico 50, data 10, intero 9, virgola
                // mobile 0. Since Lunghezza can be edited only on alfanumerico fields, these are
                // the lengths the other types keep.
                if (e.Column.Name == "Tipo")
                {
                    if (Convert.ToString(e.Value) == Lanveren.BusinessObject.Utilities.Utility.Tipo.GetAlfanumerico())
                    {
                        e.Row.Cells["Lunghezza"].Value = 50;
                    }
                    if (Convert.ToString(e.Value) == Lanveren.BusinessObject.Utilities.Utility.Tipo.GetData())
                    {
                        e.Row.Cells["Lunghezza"].Value = 10;
                    }
                    if (Convert.ToString(e.Value) == Lanveren.BusinessObject.Utilities.Utility.Tipo.GetIntero())
                    {
                        e.Row.Cells["Lunghezza"].Value = 9;
                    }
                    if (Convert.ToString(e.Value) == Lanveren.BusinessObject.Utilities.Utility.Tipo.GetVirgolaMobile())
                    {
                        e.Row.Cells["Lunghezza"].Value = 0;
                    }
                }
            }
            catch { }
        }

        /// <summary>
        /// Decides whether a field cell may be edited, using the field's own flags, the current
        /// header row's flags and category links. The rules keep progressive and break settings
        /// consistent: a numeric progressive needs an intero field, date progressives and validity
        /// dates need a data field, a break field (CampoRottura) must be intero or alfanumerico and
        /// cannot also be a progressive, and progressive and break flags need
        /// AmmetteControlloProgressivi on the header.
        /// </summary>
        private void grdCampi_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                // Editing fields requires a header row with a bound object; otherwise message
                // _2714 is shown and the edit is cancelled.
                if (grdTipologia.MasterView.CurrentRow.DataBoundItem == null)
                {
                    ClsException.GestException(enumErrore._2714, enumErrorType.ATTENZIONE);
                    e.Cancel = true;
                    return;
                }
                GridViewRowInfo row = e.Row;
                CorpoTipoDocumento corpoTipoDocumento = new CorpoTipoDocumento();
                // A row being added has no bound object yet, so its current cell values are read
                // through GetByGriglia and the same rules apply to it.
                if (((CorpoTipoDocumento)row.DataBoundItem) != null)
                {
                    corpoTipoDocumento = ((CorpoTipoDocumento)row.DataBoundItem);
                }
                else
                {
                    corpoTipoDocumento = GetByGriglia(e.Row);
                }
                if (this.grdTipologia.CurrentRow == null)
                {
                    return;
                }
                TestaTipoDocumento testaTipoDocumento = new TestaTipoDocumento();
                if (((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem) != null)
                {
                    testaTipoDocumento = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem);
                }

                // For flgDocEasy types only ammettispazio stays editable; flgArancia types lock
                // every column.
                if (testaTipoDocumento.flgDocEasy && e.Column.Name.Trim() != "ammettispazio")
                {
                    e.Cancel = true;
                    return;
                }
                if (testaTipoDocumento.flgArancia)
                {
                    e.Cancel = true;
                    return;
                }
                // Fields marked Obbligatorio keep at most the alternative-mandatory, ammettispazio
                // and metadata columns editable.
                if (corpoTipoDocumento.Obbligatorio)
                {
                    if (e.Column.Name.Trim() != "ddlCodCampoObbligatorietaAlternativa" && e.Column.Name.Trim() != "ammettispazio" && e.Column.Name.Trim() != "MetadatoDocumentoInformatico")
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                if (e.Column.Name == "Tipo")
                {
                    // Tipo is frozen while any progressive, break or validity-date flag is set, so
                    // the type cannot move away from the one those flags require.
                    if (corpoTipoDocumento.ProgressivoNumerico || corpoTipoDocumento.ProgressivoDataDa
                        || corpoTipoDocumento.ProgressivoDataA || corpoTipoDocumento.CampoRottura
                        || corpoTipoDocumento.DataFineValiditaDocumenti || corpoTipoDocumento.DataInizioValiditaDocumenti)
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                if (e.Column.Name == "Lunghezza")
                {
                    if (corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetAlfanumerico())
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                if (e.Column.Name == "ProgressivoNumerico")
                {
                    if (!testaTipoDocumento.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }
                    if (corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetIntero() || corpoTipoDocumento.CampoRottura == true)
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                if (e.Column.Name == "ProgressivoDataDa" || e.Column.Name == "ProgressivoDataA")
                {
                    if (!testaTipoDocumento.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }
                    if (corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetData() || corpoTipoDocumento.CampoRottura == true)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                if (e.Column.Name == "DataInizioValiditaDocumenti" || e.Column.Name == "DataFineValiditaDocumenti")
                {
                    if (corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetData())
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                if (e.Column.Name == "CampoRottura")
                {
                    if (!testaTipoDocumento.AmmetteControlloProgressivi)
                    {
                        e.Cancel = true;
                        return;
                    }
                    if ((corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetIntero() &&
                        corpoTipoDocumento.Tipo != Lanveren.BusinessObject.Utilities.Utility.Tipo.GetAlfanumerico()) ||
                        corpoTipoDocumento.ProgressivoNumerico == true)
                    {
                        e.Cancel = true;
                        return;
                    }
                    if (corpoTipoDocumento.ProgressivoDataA == true || corpoTipoDocumento.ProgressivoDataDa == true)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // CampoControlloProgrLottoPrecedenti can be edited only on a break field.
                if (e.Column.Name == "CampoControlloProgrLottoPrecedenti")
                {
                    if (!corpoTipoDocumento.CampoRottura)
                    {
                        e.Cancel = true;
                        return;
                    }
                }

                // The category query runs last and only for the columns that change the field's
                // structure; a field without CodCampo, such as one not yet saved, counts as not
                // linked.
                if (e.Column.Name == "Tipo" ||
                    e.Column.Name == "ProgressivoNumerico" ||
                    e.Column.Name == "ProgressivoDataDa" ||
                    e.Column.Name == "ProgressivoDataA" ||
                    e.Column.Name == "CampoRottura" ||
                    e.Column.Name == "CampoControlloProgrLottoPrecedenti")
                {
                    if (IsCampoAssociatoACategorie(corpoTipoDocumento.CodCampo, corpoTipoDocumento.CodTipoDocumento))
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "grdCampi_CellBeginEdit");
            }
        }

        /// <summary>
        /// Blocks committing a new field row when the current header type is linked to categories
        /// tied to open or closed lots, showing _2929 with the type's description.
        /// </summary>
        private void grdCampi_UserAddingRow(object sender, GridViewRowCancelEventArgs e)
        {
            if (!ControlloNewRow(true, null))
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Builds an unsaved CorpoTipoDocumento from the cell values of an unbound row; null cells
        /// leave the defaults of a new object, and Lunghezza goes through Convert.ToInt16.
        /// </summary>
        private CorpoTipoDocumento GetByGriglia(GridViewRowInfo row)
        {
            CorpoTipoDocumento data = new CorpoTipoDocumento();

            if (row.Cells["Descrizione"].Value != null)
            {
                data.Descrizione = row.Cells["Descrizione"].Value.ToString();
            }

            if (row.Cells["Tipo"].Value != null)
            {
                data.Tipo = row.Cells["Tipo"].Value.ToString();
            }

            if (row.Cells["Lunghezza"].Value != null)
            {
                data.Lunghezza = Convert.ToInt16(row.Cells["Lunghezza"].Value);
            }

            if (row.Cells["ProgressivoNumerico"].Value != null)
            {
                data.ProgressivoNumerico = Convert.ToBoolean(row.Cells["ProgressivoNumerico"].Value);
            }

            if (row.Cells["ProgressivoDataDa"].Value != null)
            {
                data.ProgressivoDataDa = Convert.ToBoolean(row.Cells["ProgressivoDataDa"].Value);
            }

            if (row.Cells["ProgressivoDataA"].Value != null)
            {
                data.ProgressivoDataA = Convert.ToBoolean(row.Cells["ProgressivoDataA"].Value);
            }

            if (row.Cells["CampoRottura"].Value != null)
            {
                data.CampoRottura = Convert.ToBoolean(row.Cells["CampoRottura"].Value);
            }

            if (row.Cells["CampoControlloProgrLottoPrecedenti"].Value != null)
            {
                data.CampoControlloProgrLottoPrecedenti = Convert.ToBoolean(row.Cells["CampoControlloProgrLottoPrecedenti"].Value);
            }

            if (row.Cells["Obbligatorio"].Value != null)
            {
                data.Obbligatorio = Convert.ToBoolean(row.Cells["Obbligatorio"].Value);
            }

            if (row.Cells["DataInizioValiditaDocumenti"].Value != null)
            {
                data.DataInizioValiditaDocumenti = Convert.ToBoolean(row.Cells["DataInizioValiditaDocumenti"].Value);
            }

            if (row.Cells["DataFineValiditaDocumenti"].Value != null)
            {
                data.DataFineValiditaDocumenti = Convert.ToBoolean(row.Cells["DataFineValiditaDocumenti"].Value);
            }
            return data;
        }

        /// <summary>
        /// Returns false when the header row, the current one if row is null, has a bound type
        /// linked to categories tied to open or closed lots, or when the check throws; a missing
        /// row, missing bound object or missing Codice gives true. The message is shown only when
        /// bstampaMessaggio is true.
        /// </summary>
        private bool ControlloNewRow(bool bstampaMessaggio, GridViewRowInfo row)
        {
            try
            {
                if (row == null)
                {
                    row = this.grdTipologia.CurrentRow;
                }
                TestaTipoDocumento testaTipoDocumento = new TestaTipoDocumento();
                if (row != null && ((TestaTipoDocumento)row.DataBoundItem) != null)
                {
                    testaTipoDocumento = ((TestaTipoDocumento)row.DataBoundItem);
                    if (IsTipologiaDocumentoAssociatoACategorieCollegateALottiApertiOChiusi(testaTipoDocumento.Codice))
                    {
                        if (bstampaMessaggio)
                        {
                            ClsException.GestException(enumErrore._2929, enumErrorType.ERRORE, testaTipoDocumento.Descrizione);
                        }
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlloNewRow");
                return false;
            }
        }
        #endregion
        #region EventiUI

        private void tlbSalva_Click(object sender, EventArgs e)
        {
            this.Salva();
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Reloads both grids from storage, replacing any unsaved edits; ListTuttiCampi stays as
        /// loaded on Load.
        /// </summary>
        private void tlbRipristina_Click(object sender, EventArgs e)
        {
            LoadGrigliaTestata();
            LoadGrigliaCampi();
        }

        private void tlbCancellaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // Chosen by the name of the active control: unless grdTipologia is active, the
                // current field row is the one deleted.
                if (this.ActiveControl.Name == grdTipologia.Name)
                {
                    DeleteRiga(grdTipologia.MasterView.CurrentRow);
                }
                else
                {
                    DeleteRigaCampo(grdCampi.MasterView.CurrentRow);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbCancellaRiga_Click");
            }
        }

        /// <summary>
        /// Shows, as a warning message, either the categories linked to the selected type, one per
        /// line, or message _2666 when there are none; a type without Codice shows nothing.
        /// </summary>
        private void tlbCategorieAssociate_Click(object sender, EventArgs e)
        {
            try
            {
                if (grdTipologia.MasterView.CurrentRow != null && ((TestaTipoDocumento)this.grdTipologia.MasterView.CurrentRow.DataBoundItem) != null)
                {
                    TestaTipoDocumento testa = ((TestaTipoDocumento)this.grdTipologia.MasterView.CurrentRow.DataBoundItem);
                    testa.senderPerGestore = this;
                    if (testa.Codice.HasValue)
                    {
                        var categorie = ClsCategorieAs.GetCategorieByTipoDocumento(testa.Codice.Value);
                        string msg = string.Empty;
                        if (categorie != null && categorie.Count > 0)
                        {
                            msg = clsErrori.GetErrorDescription(enumErrore._412, testa.Descrizione, string.Join(Environment.NewLine, categorie.ToArray()));
                        }
                        else
                        {
                            msg = clsErrori.GetErrorDescription(enumErrore._2666, testa.Descrizione);
                        }
                        ClsException.GestException(msg, enumErrorType.ATTENZIONE, "tlbCategorieAssociate_Click");
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbCategorieAssociate_Click");
            }
        }


        #endregion
        #region Salva-Elimina-Funzioni ausiliarie
        #region appoggio
        /// <summary>
        /// Checks the fields grid before any field is written and returns false at the first rule
        /// broken, after naming the metadata involved. Rules, in order: a metadata marked Univoco
        /// "S" cannot also have an alternative-mandatory field and may appear only once; each
        /// mandatory metadata from ElaboraCampiObbligatoriSelezTesta must be used by some row; and
        /// when some row uses VersioneDelDocumento, each dependent-mandatory metadata must be used
        /// too.
        /// </summary>
        private bool PreSalvaCampi()
        {
            try
            {
                // Rebuilds the mandatory lists from the header snapshot, so
                // RefresCampiSelezTestata must already have run for the selected header.
                ElaboraCampiObbligatoriSelezTesta();
                //cntrolli per portare l'univocità dei metadati informatici con valori
                List<ClsAS_MetadatiDocumentoInformatico> ListRigheGriglia = new List<ClsAS_MetadatiDocumentoInformatico>();
                List<string> CampiUnivocitaTrovati = new List<string>();
                foreach (GridViewRowInfo rigaTrovata in grdCampi.MasterView.Rows)
                {
                    CorpoTipoDocumento corpo = (CorpoTipoDocumento)rigaTrovata.DataBoundItem;
                    // Every row is listed, even one with empty metadata, so this list mirrors the
                    // grid for the presence checks below.
                    ListRigheGriglia.Add(new ClsAS_MetadatiDocumentoInformatico() { MetadatoDocumentoInformatico = corpo.MetadatoDocumentoInformatico });
                    if (string.IsNullOrEmpty(corpo.MetadatoDocumentoInformatico))
                    {
                        continue;
                    }
                    // Looked up per row by metadata name; Univoco is compared with "S" ignoring
                    // case.
                    ClsAS_MetadatiDocumentoInformatico aS_MetadatiDocumentoInformatico = ClsAS_MetadatiDocumentoInformatico.GetByPk__ByMetadatoDocumentoInformatico(corpo.MetadatoDocumentoInformatico);
                    if (aS_MetadatiDocumentoInformatico != null && aS_MetadatiDocumentoInformatico.Univoco.ToUpper() == "S")
                    {
                        if (corpo.CodCampoObbligatorietaAlternativa != null)
                        {
                            ClsException.GestException("Il valore della colonna 'Metadato Documento Informatico' è univoco. Non è possibile impostare un valore nella colonna 'Campo Obbligatorieta Alternativa' per il campo '" + corpo.Descrizione + "' ", enumErrorType.ERRORE, "PreSalvaCampi");
                            return false;
                        }
                        CampiUnivocitaTrovati.Add(aS_MetadatiDocumentoInformatico.MetadatoDocumentoInformatico);
                    }
                }
                // Keeps the names seen more than once: ["A","B","A"] gives ["A"].
                var conta = CampiUnivocitaTrovati.GroupBy(x => x).Where(g => g.Count() > 1).Select(y => y.Key).ToList();
                if (conta.Count > 0)
                {
                    ClsException.GestException("Attenzione! Il valore " + String.Join(Environment.NewLine, conta) + " della colonna 'Metadato Documento Informatico' può essere inserito una sola volta per questo tipo documento", enumErrorType.ERRORE, "PreSalvaCampi");
                    return false;
                }
                //controllo i campi obbligatoria trovati
                StringBuilder error = new StringBuilder();
                // Mandatory entries whose name matches no grid row; each missing name goes on its
                // own line of the message.
                foreach (ClsAS_MetadatiDocumentoInformatico campo in ListTuttiCampiObbligaroriTrovati.Where(p => ListRigheGriglia.All(p2 => p2.MetadatoDocumentoInformatico != p.MetadatoDocumentoInformatico)))
                {
                    error.AppendLine(campo.MetadatoDocumentoInformatico);
                }
                if (error.Length > 0)
                {
                    ClsException.GestException(string.Format("I campi:\r\n{0} sono obbligatori e devono essere inseriti nella colonna 'Metadato Documento Informatico'", error), enumErrorType.ERRORE, "PreSalvaCampi");
                    return false;
                }
                StringBuilder errorCampiDipendenti = new StringBuilder();
                //controllo i campi obbligatorietà dipendente
                var ListCampiObbligazioneDipendenzaNonTrovati = ListTuttiCampiObbligatorietaDipendenteTrovati.Where(p => ListRigheGriglia.All(p2 => p2.MetadatoDocumentoInformatico != p.MetadatoDocumentoInformatico));
                // Exact, case-sensitive match on VersioneDelDocumento here, whereas
                // PreEliminaCampi compares the upper-cased value.
                if (ListRigheGriglia.Find(x => x.MetadatoDocumentoInformatico == "VersioneDelDocumento") != null)
                {
                    foreach (ClsAS_MetadatiDocumentoInformatico campo in ListCampiObbligazioneDipendenzaNonTrovati)
                    {
                        errorCampiDipendenti.AppendLine(campo.MetadatoDocumentoInformatico);
                    }
                    if (errorCampiDipendenti.Length > 0)
                    {
                        ClsException.GestException(string.Format("I campi con obbligatorietà dipendente da altri campi: \r\n{0} \r\nnon sono stati inseriti nella colonna 'Metadato Documento Informatico'", errorCampiDipendenti), enumErrorType.ERRORE, "PreSalvaCampi");
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "PreSalvaCampi");
            }
            return false;
        }

        /// <summary>
        /// Decides whether a field row may be removed based on its metadata: rows with no metadata
        /// pass, a mandatory metadata blocks deletion, and a dependent-mandatory metadata blocks it
        /// while any grid row uses VERSIONEDELDOCUMENTO, compared without case.
        /// </summary>
        private bool PreEliminaCampi(CorpoTipoDocumento corpoTipoDocumento)
        {
            try
            {
                if (!string.IsNullOrEmpty(corpoTipoDocumento.MetadatoDocumentoInformatico))
                {
                    ElaboraCampiObbligatoriSelezTesta();
                    var ListCampiObbligatoriNonTrovati = ListTuttiCampiObbligaroriTrovati.Where(x => x.MetadatoDocumentoInformatico == corpoTipoDocumento.MetadatoDocumentoInformatico);
                    if (ListCampiObbligatoriNonTrovati != null && ListCampiObbligatoriNonTrovati.Count() > 0)
                    {
                        ClsException.GestException("Attenzione! La riga contiene il campo obbligatorio:\r\n" + corpoTipoDocumento.MetadatoDocumentoInformatico + " per il tipo documento selezionato. Non può essere eliminata dalla configurazione", enumErrorType.ERRORE, "PreEliminaCampi");
                        return false;
                    }
                    var ListCampiObbligatorietaDipendeteNonTrovati = ListTuttiCampiObbligatorietaDipendenteTrovati.Where(x => x.MetadatoDocumentoInformatico == corpoTipoDocumento.MetadatoDocumentoInformatico);
                    if (ListCampiObbligatorietaDipendeteNonTrovati != null && ListCampiObbligatorietaDipendeteNonTrovati.Count() > 0)
                    {
                        foreach (GridViewRowInfo row in this.grdCampi.MasterView.Rows)
                        {
                            if (((CorpoTipoDocumento)row.DataBoundItem).MetadatoDocumentoInformatico?.ToUpper() == "VERSIONEDELDOCUMENTO")
                            {
                                ClsException.GestException("Attenzione! La riga contiene il campo:\r\n" + corpoTipoDocumento.MetadatoDocumentoInformatico + " con obbligatorietà dipendente da altri campi per il tipo documento selezionato. Non può essere eliminata dalla configurazione", enumErrorType.ERRORE, "PreEliminaCampi");
                                return false;
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "PreEliminaCampi");
            }
            return false;
        }

        /// <summary>
        /// Rebuilds the two lists from ListTuttiCampi and narrows the mandatory one using the
        /// header snapshot: role Consegna drops SOGGETTO.CODICE and SOGGETTO.NOMINATIVO, and LUL
        /// without flgDocEasy drops DATIDIREGISTRAZIONE.NUMERODOCUMENTO; names are compared
        /// upper-cased.
        /// </summary>
        private void ElaboraCampiObbligatoriSelezTesta()
        {
            ListTuttiCampiObbligaroriTrovati = ListTuttiCampi.FindAll(delegate (ClsAS_MetadatiDocumentoInformatico x) { return x.Obbligatorio == "S"; });
            ListTuttiCampiObbligatorietaDipendenteTrovati = ListTuttiCampi.FindAll(delegate (ClsAS_MetadatiDocumentoInformatico x) { return x.ObbligatorietaDipendente == "S"; });
            if (ruoloDittaSelezRigaTesta == (ClsTipoDocumento.RuoloDitta.Consegna).ToString())
            {
                // Walks backwards so that RemoveAt does not shift entries not yet visited.
                for (Int32 i = ListTuttiCampiObbligaroriTrovati.Count - 1; i >= 0; i--)
                {
                    if (string.IsNullOrEmpty(ListTuttiCampiObbligaroriTrovati[i].MetadatoDocumentoInformatico))
                    {
                        continue;
                    }
                    if (ListTuttiCampiObbligaroriTrovati[i].MetadatoDocumentoInformatico.ToUpper() == "SOGGETTO.CODICE" ||
                        ListTuttiCampiObbligaroriTrovati[i].MetadatoDocumentoInformatico.ToUpper() == "SOGGETTO.NOMINATIVO")
                    {
                        ListTuttiCampiObbligaroriTrovati.RemoveAt(i);
                    }
                }
            }
            if (bTipoDoc_LUL == true && bTipoDoc_DocEasy == false)
            {
                for (Int32 i = ListTuttiCampiObbligaroriTrovati.Count - 1; i >= 0; i--)
                {
                    if (string.IsNullOrEmpty(ListTuttiCampiObbligaroriTrovati[i].MetadatoDocumentoInformatico))
                    {
                        continue;
                    }
                    if (ListTuttiCampiObbligaroriTrovati[i].MetadatoDocumentoInformatico.ToUpper() == "DATIDIREGISTRAZIONE.NUMERODOCUMENTO")
                    {
                        ListTuttiCampiObbligaroriTrovati.RemoveAt(i);
                    }
                }
            }

        }
        #endregion

        /// <summary>
        /// Saves one header row: EndEdit commits a pending cell value to the bound object, Valida
        /// checks it against collTipiDocumento_Campi, which holds the fields of the current header
        /// row, and Insert or Update runs by IsNew. Exceptions are returned as text in strErrore
        /// for the caller to show; a false from Valida leaves strErrore empty.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, bool validaCampi, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (row != null)
                {
                    grdTipologia.EndEdit();
                    TestaTipoDocumento testa = (TestaTipoDocumento)row.DataBoundItem;
                    testa.senderPerGestore = this;
                    if (testa.IsNew)
                    {
                        // New rows are validated together with their fields whatever the caller
                        // passed.
                        validaCampi = true;
                    }

                    if (!testa.Valida(this.collTipiDocumento_Campi, validaCampi))
                    {
                        return false;
                    }

                    if (testa.IsNew)
                    {
                        testa.Insert();
                        // Cleared after Insert so the next save of this row uses Update and Codice
                        // becomes read-only in the grid.
                        testa.IsNew = false;
                    }
                    else
                    {
                        testa.Update();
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

        /// <summary>
        /// Deletes the header row after two checks: Obbligatorio rows are refused with _1345 and
        /// types linked to categories with _2151. On success both grids are reloaded from storage,
        /// which also drops unsaved edits in other rows. A null row returns true without doing
        /// anything.
        /// </summary>
        private bool DeleteRiga(GridViewRowInfo row)
        {
            try
            {
                if (row != null)
                {
                    TestaTipoDocumento testa = (TestaTipoDocumento)row.DataBoundItem;
                    testa.senderPerGestore = this;
                    if (!testa.Obbligatorio)
                    {
                        if (IsTipologiaDocumentoAssociatoACategorie(testa))
                        {
                            ClsException.GestException(enumErrore._2151, enumErrorType.ERRORE);
                            return false;
                        }
                        testa.Delete();
                        LoadGrigliaTestata();
                        LoadGrigliaCampi();
                        ClsException.GestException(enumErrore._2650, enumErrorType.ATTENZIONE);//eliminato correttamente
                    }
                    else
                    {
                        ClsException.GestException(enumErrore._1345, enumErrorType.ATTENZIONE);//non cancellabile
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ATTENZIONE, "DeleteRiga");
                return false;
            }
        }

        /// <summary>
        /// Saves header rows one by one and stops at the first failure; rows saved before it stay
        /// saved. Besides new rows, only the current row is validated with its fields, matching the
        /// field collection loaded in grdCampi.
        /// </summary>
        private bool SalvaTestata()
        {
            try
            {

                foreach (GridViewRowInfo item in grdTipologia.MasterView.Rows)
                {
                    bool validaCampi = false;
                    if (item == this.grdTipologia.MasterView.CurrentRow)
                    {
                        validaCampi = true;
                    }
                    string strErrore = string.Empty;
                    if (!SalvaRiga(item, validaCampi, out strErrore))
                    {
                        if (strErrore.Length > 0)
                        {
                            ClsException.GestException(strErrore, enumErrorType.ERRORE, "SalvaTestata");
                        }
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaTestata");
                return false;
            }
        }

        /// <summary>
        /// Saves one field row: validates it, fills CodTipoDocumento from the current header row
        /// when missing, then inserts when CodCampo has no value and updates otherwise. Exceptions
        /// come back as text in err.
        /// </summary>
        private bool SalvaRigaCampo(GridViewRowInfo rowCampo, out string err)
        {
            err = string.Empty;
            try
            {
                if (rowCampo != null)
                {
                    CorpoTipoDocumento corpoTipoDocumento = (CorpoTipoDocumento)rowCampo.DataBoundItem;
                    corpoTipoDocumento.senderPerGestore = this;
                    string strErrore = string.Empty;
                    if (!corpoTipoDocumento.ValidaRigaCorpoTipoDocumento(out strErrore))
                    {
                        return false;
                    }

                    if (this.grdTipologia.CurrentRow == null)
                    {
                        ClsException.GestException(enumErrore._2714, enumErrorType.ATTENZIONE);
                    }

                    // Rows added in the grid may lack CodTipoDocumento; the current header's
                    // Codice is taken, and Salva stores the header rows before this runs.
                    if (!corpoTipoDocumento.CodTipoDocumento.HasValue)
                    {
                        TestaTipoDocumento testaTipoDocumento = new TestaTipoDocumento();
                        testaTipoDocumento = ((TestaTipoDocumento)this.grdTipologia.CurrentRow.DataBoundItem);
                        corpoTipoDocumento.CodTipoDocumento = testaTipoDocumento.Codice;
                    }
                    if (!corpoTipoDocumento.CodCampo.HasValue)
                    {
                        corpoTipoDocumento.Insert();
                        corpoTipoDocumento.IsNew = false;
                    }
                    else
                    {
                        corpoTipoDocumento.Update();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Removes a field: rows without a bound object as the existing comment says; otherwise
        /// Obbligatorio fields (_1345) and fields linked to categories (_2309) are refused, then
        /// PreEliminaCampi must agree before Delete runs and the fields grid is reloaded. The
        /// result is true also when PreEliminaCampi refuses; tlbCancellaRiga_Click ignores it.
        /// </summary>
        private bool DeleteRigaCampo(GridViewRowInfo rowCampo)
        {
            try
            {
                if (rowCampo != null)
                {
                    CorpoTipoDocumento c = rowCampo.DataBoundItem as CorpoTipoDocumento;
                    if (c == null)
                    {
                        grdCampi.Rows.Remove(rowCampo); // se si tratta di una riga aggiunta in griglia viene rimossa senza effettuare la scrittura sul db non avendo il codice del campo necessario.
                        return true;
                    }
                    c.senderPerGestore = this;
                    if (c.Obbligatorio)
                    {
                        ClsException.GestException(enumErrore._1345, enumErrorType.ATTENZIONE);//non cancellabile
                        return false;
                    }
                    else if (IsCampoAssociatoACategorie(c.CodCampo, c.CodTipoDocumento))
                    {
                        ClsException.GestException(enumErrore._2309, enumErrorType.ATTENZIONE);//'Attenzione! Il campo non può essere cancellato poichè associato ad una o più categorie.
                        return false;
                    }
                    else
                    {
                        if (PreEliminaCampi(c))
                        {
                            c.Delete();
                            LoadGrigliaCampi();
                            ClsException.GestException(enumErrore._2650, enumErrorType.ATTENZIONE);//eliminato correttamente
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.Message, enumErrorType.ATTENZIONE, "DeleteRigaCampo");
            }
            return false;
        }

        /// <summary>
        /// Writes the fields grid: PreSalvaCampi first, then each row through SalvaRigaCampo,
        /// stopping at the first failure; bEffettuateModificheCampi is cleared only when every row
        /// is saved.
        /// </summary>
        private bool SalvaCorpo()
        {
            try
            {
                if (PreSalvaCampi())
                {
                    foreach (GridViewRowInfo item in grdCampi.MasterView.Rows)
                    {
                        string strErrore = string.Empty;
                        if (!SalvaRigaCampo(item, out strErrore))
                        {
                            if (strErrore.Length > 0)
                            {
                                ClsException.GestException(strErrore, enumErrorType.ERRORE, "SalvaCorpo");
                            }
                            return false;
                        }
                    }
                    bEffettuateModificheCampi = false;
                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaCorpo");
            }
            return false;
        }

        /// <summary>
        /// Full save behind the Salva button. EndEdit on both grids moves values still in the
        /// editors into the bound objects before anything is checked; headers are saved first, then
        /// the snapshot is refreshed so the mandatory rules see the saved RuoloDitta, LUL and
        /// flgDocEasy, and only then are the fields checked and saved.
        /// </summary>
        private bool Salva()
        {
            grdTipologia.EndEdit();
            grdCampi.EndEdit();

            if (SalvaTestata())
            {
                RefresCampiSelezTestata();
                if (SalvaCorpo())
                {
                    ClsException.GestException(enumErrore._984, enumErrorType.ERRORE);// Operazione completata con successo.
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// True only when both codes are present and ClsCategorieAs returns at least one category
        /// for the field; an unsaved field has no CodCampo and counts as not linked.
        /// </summary>
        private bool IsCampoAssociatoACategorie(int? CodCampoTipoDocumento, int? CodTipoDocumento)
        {
            if (CodCampoTipoDocumento.HasValue && CodTipoDocumento.HasValue)
            {
                var lista = ClsCategorieAs.GetAllCollection(CodTipoDocumento.Value, CodCampoTipoDocumento.Value);
                if (lista != null && lista.Count > 0)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// True when the type has a Codice and ClsCategorieAs returns at least one of its
        /// categories tied to an open or closed lot.
        /// </summary>
        private bool IsTipologiaDocumentoAssociatoACategorieCollegateALottiApertiOChiusi(int? CodTipoDocumento)
        {
            if (CodTipoDocumento.HasValue)
            {
                var lista = ClsCategorieAs.GetAllCollectionCollegateALottiApertiOChiusi(CodTipoDocumento.Value);
                if (lista != null && lista.Count > 0)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// True when the type has a Codice and ClsCategorieAs returns at least one category for it;
        /// a null object or a missing Codice gives false.
        /// </summary>
        private bool IsTipologiaDocumentoAssociatoACategorie(TestaTipoDocumento testaTipoDocumento)
        {
            if (testaTipoDocumento != null && testaTipoDocumento.Codice.HasValue)
            {
                var listaP = ClsCategorieAs.GetByCodTipoDocumento(testaTipoDocumento.Codice.Value);
                if (listaP != null && listaP.Count > 0)
                {
                    return true;
                }
            }
            return false;
        }

        #endregion
        #endregion
    }
}
