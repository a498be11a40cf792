/*
 * Collects search criteria for electronic invoices in a Telerik WinForms control and turns them
 * into a list of ClsFiltroFatturaElettronica filters. At run time the constructor localizes the
 * labels; on Load the control fills the lookup drop-downs, fills each operator drop-down with its
 * operator set, and sets every date picker to now. A row counts as active only when its drop-down
 * holds a non-empty value. GetFiltriImpostati walks the rows in a fixed order and emits one filter
 * per active row, mapping operator strings to TipoFiltro values. The button handler raises
 * currentFilterChanged with that list wrapped in ChangedFilterEventArgs.
 */
namespace TelerikWinFormGriglie.FatturaElettronica
{
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using Telerik.WinControls.UI;

    /// <summary>
    /// The base class supplies GetMsg, which InitializeDesignComponent uses to localize the labels.
    /// </summary>
    public class UC_FE_FiltroConsolle : VELTADEX_UserControl
    {
        /// <summary>
        /// Disposed in Dispose, but only when it is not null.
        /// </summary>
        private IContainer components = null;
        /// <summary>
        /// Second operator of the Data Invio SDI row. The designer gives it a blank item and an
        /// item labelled "a". It stays hidden unless the first operator is "da".
        /// </summary>
        private RadDropDownList ddlOperatore2DataInvioSdi;
        private RadLabel radLabel10;
        private RadDropDownList ddlOperatoreNomeFileOriginale;
        private RadTextBox txtNomeFileOriginale;
        /// <summary>
        /// First operator of the Data Invio SDI row. Its SelectedValue decides whether the row
        /// yields a filter, and which TipoFiltro it uses.
        /// </summary>
        private RadDropDownList ddlOperatore1DataInvioSdi;
        /// <summary>
        /// Upper bound of the Data Invio SDI range, copied into Value1 of the filter.
        /// </summary>
        private VELTADEX_RadDateTimePicker dtDataInvioSdiA;
        private RadLabel radLabel7;
        private RadLabel radLabel1;
        /// <summary>
        /// Lower or single bound of the Data Invio SDI row, copied into Value of the filter.
        /// </summary>
        private VELTADEX_RadDateTimePicker dtDataInvioSdiDA;
        /// <summary>
        /// Company lookup. It is bound to ClsASZalveNixAnagrafiDitte with ValueMember "Codice", and
        /// its selected code becomes an equality filter.
        /// </summary>
        private RadDropDownList ddlDittaZalveNixormatica;
        /// <summary>
        /// Status lookup bound to ClsFE_Stati.GetAllCollection. Its "codice" value feeds the
        /// StatoCodice filter.
        /// </summary>
        private RadDropDownList ddlStatoCodice;
        private RadLabel radLabel3;
        private RadDropDownList ddlStatoSdi;
        private RadLabel radLabel4;
        private RadDropDownList ddlstatoPA;
        private RadLabel radLabel5;
        /// <summary>
        /// Operator for the Id Sdi text row. It is filled by CaricaComboTesto, and txtSdi supplies
        /// the compared text.
        /// </summary>
        private RadDropDownList ddlOperatoreIdSdi;
        private RadTextBox txtSdi;
        private RadDropDownList ddloperatore2DataPresaInCaricoPA;
        private RadDropDownList ddloperatore1DataPresaInCaricoPA;
        private VELTADEX_RadDateTimePicker dtDataPresaInCaricoPA_A;
        private RadLabel radLabel2;
        private VELTADEX_RadDateTimePicker dtDataPresaInCaricoPA_DA;
        private RadDropDownList ddlOperatore2DataGenerazioneXML;
        private RadDropDownList ddlOperatore1DataGenerazioneXML;
        private VELTADEX_RadDateTimePicker dtDataGenerazioneXML_A;
        private RadLabel radLabel8;
        private VELTADEX_RadDateTimePicker dtDataGenerazioneXML_DA;
        private RadLabel radLabel9;
        private RadLabel radLabel11;
        private RadDropDownList ddlOperatoreU_MsgIdPec;
        private RadTextBox txtU_MsgIdPec;
        private RadLabel radLabel12;
        private RadDropDownList ddlOperatoreNote;
        private RadTextBox txtNote;
        private RadDropDownList ddlOperatore2DocData;
        private RadDropDownList ddlOperatore1DocData;
        private VELTADEX_RadDateTimePicker dtDocDataA;
        private RadLabel radLabel13;
        private VELTADEX_RadDateTimePicker dtDocDataDA;
        /// <summary>
        /// Second operator of the document number range. It is shown or hidden together with
        /// txtDocNumeroA.
        /// </summary>
        private RadDropDownList ddlOperatore2DocNumero;
        private RadDropDownList ddlOperatore1DocNumero;
        private RadLabel radLabel14;
        /// <summary>
        /// Lower or single bound of the document number, passed to the filter as raw text with no
        /// numeric parsing.
        /// </summary>
        private RadTextBox txtDocNumeroDa;
        private RadTextBox txtDocNumeroA;
        private RadLabel radLabel15;
        private RadDropDownList ddlDocTipo;
        private RadTextBox txtDocTipo;
        private RadLabel radLabel16;
        private RadDropDownList ddlDocCliente;
        private RadTextBox txtDocCliente;
        private RadLabel radLabel17;
        private RadDropDownList ddlDocClienteRagioneSociale;
        private RadTextBox txtDocClienteRagioneSociale;
        private RadLabel radLabel18;
        private RadDropDownList ddlDocSerie;
        private RadTextBox txtDocSerie;
        /// <summary>
        /// Archive type lookup. Unlike the other lookups, it is filled with fixed items rather than
        /// a data source.
        /// </summary>
        private RadDropDownList ddlTipoArchiviazione;
        private RadLabel radLabel19;
        /// <summary>
        /// Raises currentFilterChanged when clicked. The designer hides it, so the event can only
        /// fire once something makes the button visible.
        /// </summary>
        private RadButton btnChiudiApriFiltro;
        private RadPanel radPanel1;

        /// <summary>
        /// Generato quando si chiede una ricerca.
        /// </summary>
        [Category("Action"), Description("Generato quando si chiede una ricerca.")]
        public event EventHandler currentFilterChanged;

        /// <summary>
        /// Costruttore.
        /// </summary>
        public UC_FE_FiltroConsolle()
        {
            // Builds every control and its designer-time text before any label is localized.
            this.InitializeComponent();
            // Label localization via GetMsg runs only at run time, not while the control is hosted
            // in the designer.
            if (LicenseManager.UsageMode != LicenseUsageMode.Designtime)
            {
                this.InitializeDesignComponent();
            }
        }

        private void UC_FE_FiltroConsolle_Load(object sender, EventArgs e)
        {
            // Same design-time guard as the constructor. Lookup data loading and date defaults
            // happen only when the control runs for real.
            if (LicenseManager.UsageMode != LicenseUsageMode.Designtime)
            {
                // Order matters. Lookups are bound first, then the operator combos are filled,
                // then SetDataCorrente sets the dates. SetDataCorrente refills the operator combos
                // itself, so on Load they are built twice and end on the blank item.
                this.LoadDatiCombo();
                this.LoadOperatoriCombo();
                this.SetDataCorrente();
            }
        }

        public void InitializeDesignComponent()
        {
            // Shows the wait cursor while labels are localized. The finally block restores the
            // default cursor even when a lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each of the eighteen labels gets its text from GetMsg, using a fixed key. This
                // overwrites the Italian text set in InitializeComponent.
                this.radLabel1.Text = base.GetMsg("A2B3810F-3EDB-4ECC-8565-C80D9147698A");
                this.radLabel10.Text = base.GetMsg("07D02D27-EE9D-402D-82D1-4952F008AAEB");
                this.radLabel11.Text = base.GetMsg("C732A4EF-02AA-4AF8-9D7F-3304877820B0");
                this.radLabel12.Text = base.GetMsg("82E7062E-F202-45EE-A5D2-A2F435A3CADB");
                this.radLabel13.Text = base.GetMsg("791A1981-28FF-45F6-B464-7BD61EA43873");
                this.radLabel14.Text = base.GetMsg("F18599EC-A277-455C-8DAF-8B3AEAE58033");
                this.radLabel15.Text = base.GetMsg("0C600D33-D585-4CB4-96F1-E1D4941ED5E2");
                this.radLabel16.Text = base.GetMsg("B4349D79-A040-47E6-89F3-C19496F0F22A");
                this.radLabel17.Text = base.GetMsg("1F77C6BE-85FF-4604-9A71-87FB51A982C9");
                this.radLabel18.Text = base.GetMsg("84B19CC7-D6BE-4EE6-AFEB-310BE5736B26");
                this.radLabel19.Text = base.GetMsg("80D97DEE-95FC-43E9-B303-BC69D502B060");
                this.radLabel2.Text = base.GetMsg("AB5DDBE3-B438-49C1-9F30-8C013D639544");
                this.radLabel3.Text = base.GetMsg("5CC536DB-2AA2-47DD-98EF-C53088CB5406");
                this.radLabel4.Text = base.GetMsg("BEF5646F-7ADE-488B-819A-0C89ECFBA90F");
                this.radLabel5.Text = base.GetMsg("697C67F1-FDA7-46DE-9E9C-D0A24FCBC2BC");
                this.radLabel7.Text = base.GetMsg("ACB66357-6EAE-425A-ADF0-4DCE86D3BC5E");
                this.radLabel8.Text = base.GetMsg("D29E15CC-85B2-4CA9-A974-3BFB4F7A1333");
                this.radLabel9.Text = base.GetMsg("3E457E18-8AE8-43D2-AC12-297F98A5B268");
            }
            catch (Exception exception)
            {
                // Any failure is logged through ClsException.GestException as ERRORE, tagged with
                // this method's name, and is not rethrown. Construction continues, and labels not
                // yet reached keep their designer text.
                ClsException.GestException(exception.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Puts the control into a neutral state: no operator is chosen, and every date picker
        /// shows the current moment.
        /// </summary>
        private void SetDataCorrente()
        {
            // Refilling the operator combos selects the blank item on each one, so after this call
            // no text, date or number row is active.
            this.LoadOperatoriCombo();
            // Both bounds of all four date rows start at DateTime.Now. The time part is kept here,
            // but GetFiltriImpostati later cuts it off.
            this.dtDataGenerazioneXML_A.Value = DateTime.Now;
            this.dtDataGenerazioneXML_DA.Value = DateTime.Now;
            this.dtDataInvioSdiA.Value = DateTime.Now;
            this.dtDataInvioSdiDA.Value = DateTime.Now;
            this.dtDataPresaInCaricoPA_A.Value = DateTime.Now;
            this.dtDataPresaInCaricoPA_DA.Value = DateTime.Now;
            this.dtDocDataA.Value = DateTime.Now;
            this.dtDocDataDA.Value = DateTime.Now;
        }

        /// <summary>
        /// Resetta il filtro
        /// </summary>
        public void ResetFiltro()
        {
            // Rebinds the four data-bound lookups and rebuilds the fixed archive type list, which
            // again offers "Tutti". Text boxes and date pickers keep whatever they held.
            this.LoadDatiCombo();
            // Returns every operator combo to its blank item, which turns off all text, date and
            // number rows.
            this.LoadOperatoriCombo();
        }

        /// <summary>
        /// Carica gli operatori della combo
        /// </summary>
        private void LoadOperatoriCombo()
        {
            // The text rows (cliente, ragione sociale, serie, tipo, Id Sdi, file name, note, PEC
            // id) get only blank, "=", "<>" and "contiene".
            this.CaricaComboTesto(this.ddlDocCliente);
            this.CaricaComboTesto(this.ddlDocClienteRagioneSociale);
            this.CaricaComboTesto(this.ddlDocSerie);
            this.CaricaComboTesto(this.ddlDocTipo);
            this.CaricaComboTesto(this.ddlOperatoreIdSdi);
            this.CaricaComboTesto(this.ddlOperatoreNomeFileOriginale);
            this.CaricaComboTesto(this.ddlOperatoreNote);
            this.CaricaComboTesto(this.ddlOperatoreU_MsgIdPec);
            // The four date rows and the document number row get the full comparison set,
            // including the "da" range operator.
            this.CaricaComboDataNumero(this.ddlOperatore1DataGenerazioneXML);
            this.CaricaComboDataNumero(this.ddlOperatore1DataInvioSdi);
            this.CaricaComboDataNumero(this.ddloperatore1DataPresaInCaricoPA);
            this.CaricaComboDataNumero(this.ddlOperatore1DocData);
            this.CaricaComboDataNumero(this.ddlOperatore1DocNumero);
        }

        /// <summary>
        /// Carica i dati delle combo
        /// </summary>
        private void LoadDatiCombo()
        {
            // The "Tutti" item added after binding carries an empty value. GetFiltriImpostati
            // treats an empty value as no filter on this field.
            this.ddlDittaZalveNixormatica.DataSource = ClsASZalveNixAnagrafiDitte.GetAllCollection();
            this.ddlDittaZalveNixormatica.Items.Add(new RadListDataItem("Tutti", ""));
            this.ddlDittaZalveNixormatica.DisplayMember = "Descrizione";
            this.ddlDittaZalveNixormatica.ValueMember = "Codice";

            // Three separate ClsFE_Stati collections feed the general, PA and SDI status combos.
            // All three show "descr" and use "codice" as the value.
            this.ddlStatoCodice.DataSource = ClsFE_Stati.GetAllCollection();
            this.ddlStatoCodice.Items.Add(new RadListDataItem("Tutti", ""));
            this.ddlStatoCodice.DisplayMember = "descr";
            this.ddlStatoCodice.ValueMember = "codice";

            this.ddlstatoPA.DataSource = ClsFE_Stati.GetAllCollectionPa();
            this.ddlstatoPA.Items.Add(new RadListDataItem("Tutti", ""));
            this.ddlstatoPA.DisplayMember = "descr";
            this.ddlstatoPA.ValueMember = "codice";

            this.ddlStatoSdi.DataSource = ClsFE_Stati.GetAllCollectionSDI();
            this.ddlStatoSdi.Items.Add(new RadListDataItem("Tutti", ""));
            this.ddlStatoSdi.DisplayMember = "descr";
            this.ddlStatoSdi.ValueMember = "codice";

            // Clearing first keeps repeated ResetFiltro calls from stacking duplicate items.
            this.ddlTipoArchiviazione.Items.Clear();
            // Blank value means no filter. "M" and "A" are sent as equality filters on
            // TipoArchiviazione. The trailing space in "Manuale " only affects the displayed text,
            // not the value.
            this.ddlTipoArchiviazione.Items.Add(new RadListDataItem("Tutti", ""));
            this.ddlTipoArchiviazione.Items.Add(new RadListDataItem("Manuale ", "M"));
            this.ddlTipoArchiviazione.Items.Add(new RadListDataItem("Automatica", "A"));
        }

        /// <summary>
        /// Carica Combo Data Numero
        /// </summary>
        /// <param name="ddl"></param>
        private void CaricaComboDataNumero(RadDropDownList ddl)
        {
            // Clearing first matters because this runs several times for the same combo: twice on
            // Load and again on each ResetFiltro.
            ddl.Items.Clear();
            // The leading blank item has the value "" and is selected. That empty SelectedValue is
            // what marks the row as inactive in GetFiltriImpostati.
            RadListDataItem item = new RadListDataItem("");
            item.Value = "";
            item.Selected = true;
            ddl.Items.Add(item);
            // Each item's value is identical to its display text. GetTipoFiltroDataNumero switches
            // on these exact strings, so changing one here needs the same change there.
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            // "da" marks a range. Choosing it reveals the second operator and the A field, and
            // GetTipoFiltroDataNumero maps it to TipoFiltro.Between.
            ddl.Items.Add(new RadListDataItem("da", "da"));
        }

        /// <summary>
        /// Carica Combo Testo
        /// </summary>
        /// <param name="ddl"></param>
        private void CaricaComboTesto(RadDropDownList ddl)
        {
            // Same reset and blank-first rule as CaricaComboDataNumero. The blank item is selected
            // so the text row starts inactive.
            ddl.Items.Clear();
            RadListDataItem item = new RadListDataItem("");
            item.Value = "";
            item.Selected = true;
            ddl.Items.Add(item);
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            // "contiene" maps to AddWhereLike, and GetFiltriImpostati then wraps the typed text in
            // % on both sides.
            ddl.Items.Add(new RadListDataItem("contiene", "contiene"));
        }

        /// <summary>
        /// Abilita/Disabilita seconda data
        /// </summary>
        private void ddlOperatore1DataInvioSdi_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Hides the range controls first, then shows them only for "da". Any other choice,
            // including the blank one, leaves only the single-value picker visible. The check
            // reads Text, which works because each item's text equals its value.
            this.ddlOperatore2DataInvioSdi.Visible = false;
            this.dtDataInvioSdiA.Visible = false;
            if (this.ddlOperatore1DataInvioSdi.Text == "da")
            {
                this.ddlOperatore2DataInvioSdi.Visible = true;
                this.dtDataInvioSdiA.Visible = true;
            }
        }

        /// <summary>
        /// Abilita/Disabilita seconda data
        /// </summary>
        private void ddloperatore1DataPresaInCaricoPA_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Same show-or-hide rule for the presa in carico PA row, driven by its own first
            // operator.
            this.ddloperatore2DataPresaInCaricoPA.Visible = false;
            this.dtDataPresaInCaricoPA_A.Visible = false;
            if (this.ddloperatore1DataPresaInCaricoPA.Text == "da")
            {
                this.ddloperatore2DataPresaInCaricoPA.Visible = true;
                this.dtDataPresaInCaricoPA_A.Visible = true;
            }
        }

        /// <summary>
        /// Abilita/Disabilita seconda data
        /// </summary>
        private void ddlOperatore1DataGenerazioneXML_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Same range toggle for the XML generation date row.
            this.ddlOperatore2DataGenerazioneXML.Visible = false;
            this.dtDataGenerazioneXML_A.Visible = false;
            if (this.ddlOperatore1DataGenerazioneXML.Text == "da")
            {
                this.dtDataGenerazioneXML_A.Visible = true;
                this.ddlOperatore2DataGenerazioneXML.Visible = true;
            }
        }

        /// <summary>
        /// Abilita/Disabilita seconda data
        /// </summary>
        private void ddlOperatore1DocData_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Same range toggle for the document date row.
            this.ddlOperatore2DocData.Visible = false;
            this.dtDocDataA.Visible = false;
            if (this.ddlOperatore1DocData.Text == "da")
            {
                this.dtDocDataA.Visible = true;
                this.ddlOperatore2DocData.Visible = true;
            }
        }

        /// <summary>
        /// Abilita/Disabilita secondo numero
        /// </summary>
        private void ddlOperatore1DocNumero_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Same range toggle, except the upper bound here is the txtDocNumeroA text box rather
            // than a date picker.
            this.ddlOperatore2DocNumero.Visible = false;
            this.txtDocNumeroA.Visible = false;
            if (this.ddlOperatore1DocNumero.Text == "da")
            {
                this.txtDocNumeroA.Visible = true;
                this.ddlOperatore2DocNumero.Visible = true;
            }
        }

        /// <summary>
        /// Restituisce la lista dei filtri impostati
        /// </summary>
        /// <returns></returns>
        public System.Collections.Generic.List<ClsFiltroFatturaElettronica> GetFiltriImpostati()
        {
            // Returns an empty list when no lookup has a non-empty value and every operator is on
            // its blank item. Filters are added in a fixed order: lookups first, then text rows,
            // date rows, and the document number.
            System.Collections.Generic.List<ClsFiltroFatturaElettronica> retVal = new System.Collections.Generic.List<ClsFiltroFatturaElettronica>();

            // The null check comes before ToString because SelectedValue can be null when nothing
            // is selected. An empty string, such as from "Tutti", also skips the field.
            if (this.ddlDittaZalveNixormatica.SelectedValue != null && !String.IsNullOrEmpty(this.ddlDittaZalveNixormatica.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.Value = this.ddlDittaZalveNixormatica.SelectedValue.ToString();
                // Lookup fields always use equality, with the selected code as the compared value.
                newItem.TipoFiltro = TipoFiltro.AddWhereUguale;
                newItem.Campo = NomeColonna.CodiceDittaZalveNixormatica;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlStatoCodice.SelectedValue != null && !String.IsNullOrEmpty(this.ddlStatoCodice.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.Value = this.ddlStatoCodice.SelectedValue.ToString();
                newItem.TipoFiltro = TipoFiltro.AddWhereUguale;
                newItem.Campo = NomeColonna.StatoCodice;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlstatoPA.SelectedValue != null && !String.IsNullOrEmpty(this.ddlstatoPA.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.Value = this.ddlstatoPA.SelectedValue.ToString();
                newItem.TipoFiltro = TipoFiltro.AddWhereUguale;
                newItem.Campo = NomeColonna.StatoPA;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlStatoSdi.SelectedValue != null && !String.IsNullOrEmpty(this.ddlStatoSdi.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.Value = this.ddlStatoSdi.SelectedValue.ToString();
                newItem.TipoFiltro = TipoFiltro.AddWhereUguale;
                newItem.Campo = NomeColonna.StatoSDI;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Yields an equality filter with value "M" or "A", and nothing for "Tutti".
            if (this.ddlTipoArchiviazione.SelectedValue != null && !String.IsNullOrEmpty(this.ddlTipoArchiviazione.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.Value = this.ddlTipoArchiviazione.SelectedValue.ToString();
                newItem.TipoFiltro = TipoFiltro.AddWhereUguale;
                newItem.Campo = NomeColonna.TipoArchiviazione;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Text rows pass through GetTipoFiltroString. Example: operator "contiene" with text
            // "ABC" gives AddWhereLike and value "%ABC%", while "=" with "ABC" gives
            // AddWhereUguale and value "ABC". An empty text box still yields a filter once an
            // operator is chosen.
            if (this.ddlOperatoreNomeFileOriginale.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatoreNomeFileOriginale.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlOperatoreNomeFileOriginale.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtNomeFileOriginale.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtNomeFileOriginale.Text;
                }
                newItem.Campo = NomeColonna.NomeFileOriginale;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Same text-row pattern for the Id Sdi field, reading txtSdi.
            if (this.ddlOperatoreIdSdi.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatoreIdSdi.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlOperatoreIdSdi.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtSdi.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtSdi.Text;
                }
                newItem.Campo = NomeColonna.IdSdi;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Same text-row pattern for the PEC message id.
            if (this.ddlOperatoreU_MsgIdPec.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatoreU_MsgIdPec.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlOperatoreU_MsgIdPec.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtU_MsgIdPec.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtU_MsgIdPec.Text;
                }
                newItem.Campo = NomeColonna.U_MsgIdPec;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Same text-row pattern for the note field.
            if (this.ddlOperatoreNote.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatoreNote.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlOperatoreNote.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtNote.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtNote.Text;
                }
                newItem.Campo = NomeColonna.Note;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Same text-row pattern for document type, followed by cliente, ragione sociale and
            // serie below.
            if (this.ddlDocTipo.SelectedValue != null && !String.IsNullOrEmpty(this.ddlDocTipo.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlDocTipo.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtDocTipo.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtDocTipo.Text;
                }
                newItem.Campo = NomeColonna.DocTipo;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlDocCliente.SelectedValue != null && !String.IsNullOrEmpty(this.ddlDocCliente.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlDocCliente.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtDocCliente.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtDocCliente.Text;
                }
                newItem.Campo = NomeColonna.DocCliente;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlDocClienteRagioneSociale.SelectedValue != null && !String.IsNullOrEmpty(this.ddlDocClienteRagioneSociale.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlDocClienteRagioneSociale.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtDocClienteRagioneSociale.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtDocClienteRagioneSociale.Text;
                }
                newItem.Campo = NomeColonna.DocClienteRagioneSociale;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            if (this.ddlDocSerie.SelectedValue != null && !String.IsNullOrEmpty(this.ddlDocSerie.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroString(this.ddlDocSerie.SelectedValue.ToString());
                if (newItem.TipoFiltro == TipoFiltro.AddWhereLike)
                {
                    newItem.Value = "%" + this.txtDocSerie.Text + "%";
                }
                else
                {
                    newItem.Value = this.txtDocSerie.Text;
                }
                newItem.Campo = NomeColonna.DocSerie;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // Date rows always fill both Value and Value1, whatever the operator. Only Between
            // needs Value1, and it holds the hidden picker's date otherwise.
            if (this.ddlOperatore1DataInvioSdi.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatore1DataInvioSdi.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroDataNumero(this.ddlOperatore1DataInvioSdi.SelectedValue.ToString());
                // Formatting with ToShortDateString and parsing back with Convert.ToDateTime cuts
                // off the time. Both steps use the current culture. Example: 21/04/2020 13:13:24
                // becomes 21/04/2020 00:00:00.
                newItem.Value = Convert.ToDateTime(this.dtDataInvioSdiDA.Value.ToShortDateString());
                newItem.Value1 = Convert.ToDateTime(this.dtDataInvioSdiA.Value.ToShortDateString());
                newItem.Campo = NomeColonna.DataInvioSdi;
                // TipoCampoData true marks the date rows. The lookups, text rows and document
                // number all set it to false.
                newItem.TipoCampoData = true;
                retVal.Add(newItem);
            }

            if (this.ddloperatore1DataPresaInCaricoPA.SelectedValue != null && !String.IsNullOrEmpty(this.ddloperatore1DataPresaInCaricoPA.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroDataNumero(this.ddloperatore1DataPresaInCaricoPA.SelectedValue.ToString());
                newItem.Value = Convert.ToDateTime(this.dtDataPresaInCaricoPA_DA.Value.ToShortDateString());
                newItem.Value1 = Convert.ToDateTime(this.dtDataPresaInCaricoPA_A.Value.ToShortDateString());
                newItem.Campo = NomeColonna.DataPresaInCaricoPA;
                newItem.TipoCampoData = true;
                retVal.Add(newItem);
            }

            if (this.ddlOperatore1DataGenerazioneXML.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatore1DataGenerazioneXML.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroDataNumero(this.ddlOperatore1DataGenerazioneXML.SelectedValue.ToString());
                newItem.Value = Convert.ToDateTime(this.dtDataGenerazioneXML_DA.Value.ToShortDateString());
                newItem.Value1 = Convert.ToDateTime(this.dtDataGenerazioneXML_A.Value.ToShortDateString());
                newItem.Campo = NomeColonna.DataGenerazioneXML;
                newItem.TipoCampoData = true;
                retVal.Add(newItem);
            }

            if (this.ddlOperatore1DocData.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatore1DocData.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroDataNumero(this.ddlOperatore1DocData.SelectedValue.ToString());
                newItem.Value = Convert.ToDateTime(this.dtDocDataDA.Value.ToShortDateString());
                newItem.Value1 = Convert.ToDateTime(this.dtDocDataA.Value.ToShortDateString());
                newItem.Campo = NomeColonna.DocData;
                newItem.TipoCampoData = true;
                retVal.Add(newItem);
            }

            // The document number row uses the numeric operator set but sends raw strings.
            // Example: "da" with "10" and "20" gives Between, Value "10" and Value1 "20".
            if (this.ddlOperatore1DocNumero.SelectedValue != null && !String.IsNullOrEmpty(this.ddlOperatore1DocNumero.SelectedValue.ToString()))
            {
                ClsFiltroFatturaElettronica newItem = new ClsFiltroFatturaElettronica();
                newItem.TipoFiltro = this.GetTipoFiltroDataNumero(this.ddlOperatore1DocNumero.SelectedValue.ToString());
                newItem.Value = this.txtDocNumeroDa.Text;
                newItem.Value1 = this.txtDocNumeroA.Text;
                newItem.Campo = NomeColonna.DocNum;
                newItem.TipoCampoData = false;
                retVal.Add(newItem);
            }

            // The caller receives a new list on every call. Nothing is cached between calls.
            return retVal;
        }

        /// <summary>
        /// Restituisce il Tipo Filtro
        /// </summary>
        /// <param name="p"></param>
        /// <returns></returns>
        private TipoFiltro GetTipoFiltroString(string p)
        {
            // Any string other than "<>" or "contiene", including "=", falls back to equality.
            switch (p)
            {
                case "=":
                    return TipoFiltro.AddWhereUguale;

                case "<>":
                    return TipoFiltro.AddWhereDiverso;

                case "contiene":
                    return TipoFiltro.AddWhereLike;

                default:
                    return TipoFiltro.AddWhereUguale;
            }
        }

        /// <summary>
        /// Restituisce il Tipo Filtro
        /// </summary>
        /// <param name="p"></param>
        /// <returns></returns>
        private TipoFiltro GetTipoFiltroDataNumero(string p)
        {
            // Any string outside the seven listed falls to AddWhereUguale. Only "da" yields
            // Between, the one type that uses both Value and Value1.
            switch (p)
            {
                case "=":
                    return TipoFiltro.AddWhereUguale;

                case "<":
                    return TipoFiltro.AddWhereMinore;

                case "<=":
                    return TipoFiltro.AddWhereMinoreUguale;

                case ">=":
                    return TipoFiltro.AddWhereMaggioreUguale;

                case ">":
                    return TipoFiltro.AddWhereMaggiore;

                case "<>":
                    return TipoFiltro.AddWhereDiverso;

                case "da":
                    return TipoFiltro.Between;

                default:
                    return TipoFiltro.AddWhereUguale;
            }
        }

        /// <summary>
        /// The filters are computed only when a subscriber is attached. With no handler, the click
        /// does nothing.
        /// </summary>
        private void btnChiudiApriFiltro_Click(object sender, EventArgs e)
        {
            if (this.currentFilterChanged != null)
            {
                // The sender is this control, and the args carry the list just built from the
                // current state of the controls.
                this.currentFilterChanged(this, new ChangedFilterEventArgs(this.GetFiltriImpostati()));
            }
        }

        /// <summary>
        /// Disposes the components container only during explicit disposal and only when it exists.
        /// The base class then disposes the child controls.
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
        /// Builds the layout: every row sits inside the auto-scrolling radPanel1, which fills the
        /// control. The range controls start hidden, and the pickers get fixed design-time dates
        /// that SetDataCorrente replaces on Load.
        /// </summary>
        private void InitializeComponent()
        {
            RadListDataItem radListDataItem1 = new RadListDataItem();
            RadListDataItem radListDataItem2 = new RadListDataItem();
            RadListDataItem radListDataItem3 = new RadListDataItem();
            RadListDataItem radListDataItem4 = new RadListDataItem();
            RadListDataItem radListDataItem5 = new RadListDataItem();
            RadListDataItem radListDataItem6 = new RadListDataItem();
            RadListDataItem radListDataItem7 = new RadListDataItem();
            RadListDataItem radListDataItem8 = new RadListDataItem();
            RadListDataItem radListDataItem9 = new RadListDataItem();
            RadListDataItem radListDataItem10 = new RadListDataItem();
            this.ddlOperatore2DataInvioSdi = new RadDropDownList();
            this.radLabel10 = new RadLabel();
            this.ddlOperatoreNomeFileOriginale = new RadDropDownList();
            this.txtNomeFileOriginale = new RadTextBox();
            this.ddlOperatore1DataInvioSdi = new RadDropDownList();
            this.dtDataInvioSdiA = new VELTADEX_RadDateTimePicker();
            this.radLabel7 = new RadLabel();
            this.radLabel1 = new RadLabel();
            this.dtDataInvioSdiDA = new VELTADEX_RadDateTimePicker();
            this.ddlDittaZalveNixormatica = new RadDropDownList();
            this.ddlStatoCodice = new RadDropDownList();
            this.radLabel3 = new RadLabel();
            this.ddlStatoSdi = new RadDropDownList();
            this.radLabel4 = new RadLabel();
            this.ddlstatoPA = new RadDropDownList();
            this.radLabel5 = new RadLabel();
            this.ddlOperatoreIdSdi = new RadDropDownList();
            this.txtSdi = new RadTextBox();
            this.ddloperatore2DataPresaInCaricoPA = new RadDropDownList();
            this.ddloperatore1DataPresaInCaricoPA = new RadDropDownList();
            this.dtDataPresaInCaricoPA_A = new VELTADEX_RadDateTimePicker();
            this.radLabel2 = new RadLabel();
            this.dtDataPresaInCaricoPA_DA = new VELTADEX_RadDateTimePicker();
            this.ddlOperatore2DataGenerazioneXML = new RadDropDownList();
            this.ddlOperatore1DataGenerazioneXML = new RadDropDownList();
            this.dtDataGenerazioneXML_A = new VELTADEX_RadDateTimePicker();
            this.radLabel8 = new RadLabel();
            this.dtDataGenerazioneXML_DA = new VELTADEX_RadDateTimePicker();
            this.radLabel9 = new RadLabel();
            this.radLabel11 = new RadLabel();
            this.ddlOperatoreU_MsgIdPec = new RadDropDownList();
            this.txtU_MsgIdPec = new RadTextBox();
            this.radLabel12 = new RadLabel();
            this.ddlOperatoreNote = new RadDropDownList();
            this.txtNote = new RadTextBox();
            this.ddlOperatore2DocData = new RadDropDownList();
            this.ddlOperatore1DocData = new RadDropDownList();
            this.dtDocDataA = new VELTADEX_RadDateTimePicker();
            this.radLabel13 = new RadLabel();
            this.dtDocDataDA = new VELTADEX_RadDateTimePicker();
            this.ddlOperatore2DocNumero = new RadDropDownList();
            this.ddlOperatore1DocNumero = new RadDropDownList();
            this.radLabel14 = new RadLabel();
            this.txtDocNumeroDa = new RadTextBox();
            this.txtDocNumeroA = new RadTextBox();
            this.radLabel15 = new RadLabel();
            this.ddlDocTipo = new RadDropDownList();
            this.txtDocTipo = new RadTextBox();
            this.radLabel16 = new RadLabel();
            this.ddlDocCliente = new RadDropDownList();
            this.txtDocCliente = new RadTextBox();
            this.radLabel17 = new RadLabel();
            this.ddlDocClienteRagioneSociale = new RadDropDownList();
            this.txtDocClienteRagioneSociale = new RadTextBox();
            this.radLabel18 = new RadLabel();
            this.ddlDocSerie = new RadDropDownList();
            this.txtDocSerie = new RadTextBox();
            this.ddlTipoArchiviazione = new RadDropDownList();
            this.radLabel19 = new RadLabel();
            this.btnChiudiApriFiltro = new RadButton();
            this.radPanel1 = new RadPanel();
            ((ISupportInitialize)(this.ddlOperatore2DataInvioSdi)).BeginInit();
            ((ISupportInitialize)(this.radLabel10)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatoreNomeFileOriginale)).BeginInit();
            ((ISupportInitialize)(this.txtNomeFileOriginale)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore1DataInvioSdi)).BeginInit();
            ((ISupportInitialize)(this.dtDataInvioSdiA)).BeginInit();
            ((ISupportInitialize)(this.radLabel7)).BeginInit();
            ((ISupportInitialize)(this.radLabel1)).BeginInit();
            ((ISupportInitialize)(this.dtDataInvioSdiDA)).BeginInit();
            ((ISupportInitialize)(this.ddlDittaZalveNixormatica)).BeginInit();
            ((ISupportInitialize)(this.ddlStatoCodice)).BeginInit();
            ((ISupportInitialize)(this.radLabel3)).BeginInit();
            ((ISupportInitialize)(this.ddlStatoSdi)).BeginInit();
            ((ISupportInitialize)(this.radLabel4)).BeginInit();
            ((ISupportInitialize)(this.ddlstatoPA)).BeginInit();
            ((ISupportInitialize)(this.radLabel5)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatoreIdSdi)).BeginInit();
            ((ISupportInitialize)(this.txtSdi)).BeginInit();
            ((ISupportInitialize)(this.ddloperatore2DataPresaInCaricoPA)).BeginInit();
            ((ISupportInitialize)(this.ddloperatore1DataPresaInCaricoPA)).BeginInit();
            ((ISupportInitialize)(this.dtDataPresaInCaricoPA_A)).BeginInit();
            ((ISupportInitialize)(this.radLabel2)).BeginInit();
            ((ISupportInitialize)(this.dtDataPresaInCaricoPA_DA)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore2DataGenerazioneXML)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore1DataGenerazioneXML)).BeginInit();
            ((ISupportInitialize)(this.dtDataGenerazioneXML_A)).BeginInit();
            ((ISupportInitialize)(this.radLabel8)).BeginInit();
            ((ISupportInitialize)(this.dtDataGenerazioneXML_DA)).BeginInit();
            ((ISupportInitialize)(this.radLabel9)).BeginInit();
            ((ISupportInitialize)(this.radLabel11)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatoreU_MsgIdPec)).BeginInit();
            ((ISupportInitialize)(this.txtU_MsgIdPec)).BeginInit();
            ((ISupportInitialize)(this.radLabel12)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatoreNote)).BeginInit();
            ((ISupportInitialize)(this.txtNote)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore2DocData)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore1DocData)).BeginInit();
            ((ISupportInitialize)(this.dtDocDataA)).BeginInit();
            ((ISupportInitialize)(this.radLabel13)).BeginInit();
            ((ISupportInitialize)(this.dtDocDataDA)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore2DocNumero)).BeginInit();
            ((ISupportInitialize)(this.ddlOperatore1DocNumero)).BeginInit();
            ((ISupportInitialize)(this.radLabel14)).BeginInit();
            ((ISupportInitialize)(this.txtDocNumeroDa)).BeginInit();
            ((ISupportInitialize)(this.txtDocNumeroA)).BeginInit();
            ((ISupportInitialize)(this.radLabel15)).BeginInit();
            ((ISupportInitialize)(this.ddlDocTipo)).BeginInit();
            ((ISupportInitialize)(this.txtDocTipo)).BeginInit();
            ((ISupportInitialize)(this.radLabel16)).BeginInit();
            ((ISupportInitialize)(this.ddlDocCliente)).BeginInit();
            ((ISupportInitialize)(this.txtDocCliente)).BeginInit();
            ((ISupportInitialize)(this.radLabel17)).BeginInit();
            ((ISupportInitialize)(this.ddlDocClienteRagioneSociale)).BeginInit();
            ((ISupportInitialize)(this.txtDocClienteRagioneSociale)).BeginInit();
            ((ISupportInitialize)(this.radLabel18)).BeginInit();
            ((ISupportInitialize)(this.ddlDocSerie)).BeginInit();
            ((ISupportInitialize)(this.txtDocSerie)).BeginInit();
            ((ISupportInitialize)(this.ddlTipoArchiviazione)).BeginInit();
            ((ISupportInitialize)(this.radLabel19)).BeginInit();
            ((ISupportInitialize)(this.btnChiudiApriFiltro)).BeginInit();
            ((ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // ddlOperatore2DataInvioSdi
            // 
            this.ddlOperatore2DataInvioSdi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            radListDataItem2.Text = "a";
            this.ddlOperatore2DataInvioSdi.Items.Add(radListDataItem1);
            this.ddlOperatore2DataInvioSdi.Items.Add(radListDataItem2);
            this.ddlOperatore2DataInvioSdi.Location = new Point(379, 149);
            this.ddlOperatore2DataInvioSdi.Name = "ddlOperatore2DataInvioSdi";
            this.ddlOperatore2DataInvioSdi.Size = new Size(46, 23);
            this.ddlOperatore2DataInvioSdi.TabIndex = 174;
            this.ddlOperatore2DataInvioSdi.Visible = false;
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new Point(3, 66);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new Size(111, 19);
            this.radLabel10.TabIndex = 168;
            this.radLabel10.Text = "Nome file originale";
            this.radLabel10.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlOperatoreNomeFileOriginale
            // 
            this.ddlOperatoreNomeFileOriginale.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreNomeFileOriginale.Location = new Point(141, 62);
            this.ddlOperatoreNomeFileOriginale.Name = "ddlOperatoreNomeFileOriginale";
            this.ddlOperatoreNomeFileOriginale.Size = new Size(106, 23);
            this.ddlOperatoreNomeFileOriginale.TabIndex = 165;
            // 
            // txtNomeFileOriginale
            // 
            this.txtNomeFileOriginale.Location = new Point(253, 62);
            this.txtNomeFileOriginale.Name = "txtNomeFileOriginale";
            this.txtNomeFileOriginale.Size = new Size(120, 23);
            this.txtNomeFileOriginale.TabIndex = 164;
            this.txtNomeFileOriginale.TabStop = false;
            // 
            // ddlOperatore1DataInvioSdi
            // 
            this.ddlOperatore1DataInvioSdi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DataInvioSdi.Location = new Point(141, 149);
            this.ddlOperatore1DataInvioSdi.Name = "ddlOperatore1DataInvioSdi";
            this.ddlOperatore1DataInvioSdi.Size = new Size(106, 23);
            this.ddlOperatore1DataInvioSdi.TabIndex = 161;
            this.ddlOperatore1DataInvioSdi.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DataInvioSdi_SelectedIndexChanged);
            // 
            // dtDataInvioSdiA
            // 
            this.dtDataInvioSdiA.CalendarSize = new Size(290, 320);
            this.dtDataInvioSdiA.CustomFormat = "dd/MM/yyyy";
            this.dtDataInvioSdiA.Format = DateTimePickerFormat.Custom;
            this.dtDataInvioSdiA.Location = new Point(431, 149);
            this.dtDataInvioSdiA.Name = "dtDataInvioSdiA";
            this.dtDataInvioSdiA.Size = new Size(120, 23);
            this.dtDataInvioSdiA.TabIndex = 156;
            this.dtDataInvioSdiA.TabStop = false;
            this.dtDataInvioSdiA.Text = "21/04/2020";
            this.dtDataInvioSdiA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 431);
            this.dtDataInvioSdiA.Visible = false;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new Point(3, 8);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new Size(125, 19);
            this.radLabel7.TabIndex = 154;
            this.radLabel7.Text = "Ditta Imp. Informatica";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new Point(3, 153);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new Size(84, 19);
            this.radLabel1.TabIndex = 150;
            this.radLabel1.Text = "Data Invio SDI";
            // 
            // dtDataInvioSdiDA
            // 
            this.dtDataInvioSdiDA.CalendarSize = new Size(290, 320);
            this.dtDataInvioSdiDA.CustomFormat = "dd/MM/yyyy";
            this.dtDataInvioSdiDA.Format = DateTimePickerFormat.Custom;
            this.dtDataInvioSdiDA.Location = new Point(253, 149);
            this.dtDataInvioSdiDA.Name = "dtDataInvioSdiDA";
            this.dtDataInvioSdiDA.Size = new Size(120, 23);
            this.dtDataInvioSdiDA.TabIndex = 151;
            this.dtDataInvioSdiDA.TabStop = false;
            this.dtDataInvioSdiDA.Text = "21/04/2020";
            this.dtDataInvioSdiDA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 415);
            // 
            // ddlDittaZalveNixormatica
            // 
            this.ddlDittaZalveNixormatica.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDittaZalveNixormatica.Location = new Point(141, 4);
            this.ddlDittaZalveNixormatica.Name = "ddlDittaZalveNixormatica";
            this.ddlDittaZalveNixormatica.Size = new Size(232, 23);
            this.ddlDittaZalveNixormatica.TabIndex = 176;
            // 
            // ddlStatoCodice
            // 
            this.ddlStatoCodice.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStatoCodice.Location = new Point(141, 33);
            this.ddlStatoCodice.Name = "ddlStatoCodice";
            this.ddlStatoCodice.Size = new Size(232, 23);
            this.ddlStatoCodice.TabIndex = 178;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new Point(3, 37);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new Size(76, 19);
            this.radLabel3.TabIndex = 177;
            this.radLabel3.Text = "Stato Codice";
            // 
            // ddlStatoSdi
            // 
            this.ddlStatoSdi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlStatoSdi.Location = new Point(141, 497);
            this.ddlStatoSdi.Name = "ddlStatoSdi";
            this.ddlStatoSdi.Size = new Size(232, 23);
            this.ddlStatoSdi.TabIndex = 180;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new Point(3, 501);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new Size(57, 19);
            this.radLabel4.TabIndex = 179;
            this.radLabel4.Text = "Stato SDI";
            // 
            // ddlstatoPA
            // 
            this.ddlstatoPA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlstatoPA.Location = new Point(141, 439);
            this.ddlstatoPA.Name = "ddlstatoPA";
            this.ddlstatoPA.Size = new Size(232, 23);
            this.ddlstatoPA.TabIndex = 182;
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new Point(3, 443);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new Size(53, 19);
            this.radLabel5.TabIndex = 181;
            this.radLabel5.Text = "Stato PA";
            // 
            // ddlOperatoreIdSdi
            // 
            this.ddlOperatoreIdSdi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreIdSdi.Location = new Point(141, 91);
            this.ddlOperatoreIdSdi.Name = "ddlOperatoreIdSdi";
            this.ddlOperatoreIdSdi.Size = new Size(106, 23);
            this.ddlOperatoreIdSdi.TabIndex = 184;
            // 
            // txtSdi
            // 
            this.txtSdi.Location = new Point(253, 91);
            this.txtSdi.Name = "txtSdi";
            this.txtSdi.Size = new Size(120, 23);
            this.txtSdi.TabIndex = 183;
            this.txtSdi.TabStop = false;
            // 
            // ddloperatore2DataPresaInCaricoPA
            // 
            this.ddloperatore2DataPresaInCaricoPA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            radListDataItem4.Text = "a";
            this.ddloperatore2DataPresaInCaricoPA.Items.Add(radListDataItem3);
            this.ddloperatore2DataPresaInCaricoPA.Items.Add(radListDataItem4);
            this.ddloperatore2DataPresaInCaricoPA.Location = new Point(379, 178);
            this.ddloperatore2DataPresaInCaricoPA.Name = "ddloperatore2DataPresaInCaricoPA";
            this.ddloperatore2DataPresaInCaricoPA.Size = new Size(46, 23);
            this.ddloperatore2DataPresaInCaricoPA.TabIndex = 190;
            this.ddloperatore2DataPresaInCaricoPA.Visible = false;
            // 
            // ddloperatore1DataPresaInCaricoPA
            // 
            this.ddloperatore1DataPresaInCaricoPA.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddloperatore1DataPresaInCaricoPA.Location = new Point(141, 178);
            this.ddloperatore1DataPresaInCaricoPA.Name = "ddloperatore1DataPresaInCaricoPA";
            this.ddloperatore1DataPresaInCaricoPA.Size = new Size(106, 23);
            this.ddloperatore1DataPresaInCaricoPA.TabIndex = 189;
            this.ddloperatore1DataPresaInCaricoPA.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddloperatore1DataPresaInCaricoPA_SelectedIndexChanged);
            // 
            // dtDataPresaInCaricoPA_A
            // 
            this.dtDataPresaInCaricoPA_A.CalendarSize = new Size(290, 320);
            this.dtDataPresaInCaricoPA_A.CustomFormat = "dd/MM/yyyy";
            this.dtDataPresaInCaricoPA_A.Format = DateTimePickerFormat.Custom;
            this.dtDataPresaInCaricoPA_A.Location = new Point(431, 178);
            this.dtDataPresaInCaricoPA_A.Name = "dtDataPresaInCaricoPA_A";
            this.dtDataPresaInCaricoPA_A.Size = new Size(120, 23);
            this.dtDataPresaInCaricoPA_A.TabIndex = 188;
            this.dtDataPresaInCaricoPA_A.TabStop = false;
            this.dtDataPresaInCaricoPA_A.Text = "21/04/2020";
            this.dtDataPresaInCaricoPA_A.Value = new DateTime(2020, 4, 21, 13, 13, 24, 524);
            this.dtDataPresaInCaricoPA_A.Visible = false;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new Point(3, 182);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new Size(132, 19);
            this.radLabel2.TabIndex = 186;
            this.radLabel2.Text = "Data presa in carico PA";
            // 
            // dtDataPresaInCaricoPA_DA
            // 
            this.dtDataPresaInCaricoPA_DA.CalendarSize = new Size(290, 320);
            this.dtDataPresaInCaricoPA_DA.CustomFormat = "dd/MM/yyyy";
            this.dtDataPresaInCaricoPA_DA.Format = DateTimePickerFormat.Custom;
            this.dtDataPresaInCaricoPA_DA.Location = new Point(253, 178);
            this.dtDataPresaInCaricoPA_DA.Name = "dtDataPresaInCaricoPA_DA";
            this.dtDataPresaInCaricoPA_DA.Size = new Size(120, 23);
            this.dtDataPresaInCaricoPA_DA.TabIndex = 187;
            this.dtDataPresaInCaricoPA_DA.TabStop = false;
            this.dtDataPresaInCaricoPA_DA.Text = "21/04/2020";
            this.dtDataPresaInCaricoPA_DA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 515);
            // 
            // ddlOperatore2DataGenerazioneXML
            // 
            this.ddlOperatore2DataGenerazioneXML.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            radListDataItem6.Text = "a";
            this.ddlOperatore2DataGenerazioneXML.Items.Add(radListDataItem5);
            this.ddlOperatore2DataGenerazioneXML.Items.Add(radListDataItem6);
            this.ddlOperatore2DataGenerazioneXML.Location = new Point(379, 207);
            this.ddlOperatore2DataGenerazioneXML.Name = "ddlOperatore2DataGenerazioneXML";
            this.ddlOperatore2DataGenerazioneXML.Size = new Size(46, 23);
            this.ddlOperatore2DataGenerazioneXML.TabIndex = 195;
            this.ddlOperatore2DataGenerazioneXML.Visible = false;
            // 
            // ddlOperatore1DataGenerazioneXML
            // 
            this.ddlOperatore1DataGenerazioneXML.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DataGenerazioneXML.Location = new Point(141, 207);
            this.ddlOperatore1DataGenerazioneXML.Name = "ddlOperatore1DataGenerazioneXML";
            this.ddlOperatore1DataGenerazioneXML.Size = new Size(106, 23);
            this.ddlOperatore1DataGenerazioneXML.TabIndex = 194;
            this.ddlOperatore1DataGenerazioneXML.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DataGenerazioneXML_SelectedIndexChanged);
            // 
            // dtDataGenerazioneXML_A
            // 
            this.dtDataGenerazioneXML_A.CalendarSize = new Size(290, 320);
            this.dtDataGenerazioneXML_A.CustomFormat = "dd/MM/yyyy";
            this.dtDataGenerazioneXML_A.Format = DateTimePickerFormat.Custom;
            this.dtDataGenerazioneXML_A.Location = new Point(431, 207);
            this.dtDataGenerazioneXML_A.Name = "dtDataGenerazioneXML_A";
            this.dtDataGenerazioneXML_A.Size = new Size(120, 23);
            this.dtDataGenerazioneXML_A.TabIndex = 193;
            this.dtDataGenerazioneXML_A.TabStop = false;
            this.dtDataGenerazioneXML_A.Text = "21/04/2020";
            this.dtDataGenerazioneXML_A.Value = new DateTime(2020, 4, 21, 13, 13, 24, 581);
            this.dtDataGenerazioneXML_A.Visible = false;
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new Point(3, 211);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new Size(130, 19);
            this.radLabel8.TabIndex = 191;
            this.radLabel8.Text = "Data generazione XML";
            // 
            // dtDataGenerazioneXML_DA
            // 
            this.dtDataGenerazioneXML_DA.CalendarSize = new Size(290, 320);
            this.dtDataGenerazioneXML_DA.CustomFormat = "dd/MM/yyyy";
            this.dtDataGenerazioneXML_DA.Format = DateTimePickerFormat.Custom;
            this.dtDataGenerazioneXML_DA.Location = new Point(253, 207);
            this.dtDataGenerazioneXML_DA.Name = "dtDataGenerazioneXML_DA";
            this.dtDataGenerazioneXML_DA.Size = new Size(120, 23);
            this.dtDataGenerazioneXML_DA.TabIndex = 192;
            this.dtDataGenerazioneXML_DA.TabStop = false;
            this.dtDataGenerazioneXML_DA.Text = "21/04/2020";
            this.dtDataGenerazioneXML_DA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 570);
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new Point(3, 95);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new Size(37, 19);
            this.radLabel9.TabIndex = 169;
            this.radLabel9.Text = "Id Sdi";
            this.radLabel9.TextAlignment = ContentAlignment.TopLeft;
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new Point(3, 124);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new Size(77, 19);
            this.radLabel11.TabIndex = 196;
            this.radLabel11.Text = "ID Mess. PEC";
            this.radLabel11.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlOperatoreU_MsgIdPec
            // 
            this.ddlOperatoreU_MsgIdPec.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreU_MsgIdPec.Location = new Point(141, 120);
            this.ddlOperatoreU_MsgIdPec.Name = "ddlOperatoreU_MsgIdPec";
            this.ddlOperatoreU_MsgIdPec.Size = new Size(106, 23);
            this.ddlOperatoreU_MsgIdPec.TabIndex = 198;
            // 
            // txtU_MsgIdPec
            // 
            this.txtU_MsgIdPec.Location = new Point(253, 120);
            this.txtU_MsgIdPec.Name = "txtU_MsgIdPec";
            this.txtU_MsgIdPec.Size = new Size(120, 23);
            this.txtU_MsgIdPec.TabIndex = 197;
            this.txtU_MsgIdPec.TabStop = false;
            // 
            // radLabel12
            // 
            this.radLabel12.Location = new Point(3, 240);
            this.radLabel12.Name = "radLabel12";
            this.radLabel12.Size = new Size(34, 19);
            this.radLabel12.TabIndex = 199;
            this.radLabel12.Text = "Note";
            this.radLabel12.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlOperatoreNote
            // 
            this.ddlOperatoreNote.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatoreNote.Location = new Point(141, 236);
            this.ddlOperatoreNote.Name = "ddlOperatoreNote";
            this.ddlOperatoreNote.Size = new Size(106, 23);
            this.ddlOperatoreNote.TabIndex = 201;
            // 
            // txtNote
            // 
            this.txtNote.Location = new Point(253, 236);
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new Size(120, 23);
            this.txtNote.TabIndex = 200;
            this.txtNote.TabStop = false;
            // 
            // ddlOperatore2DocData
            // 
            this.ddlOperatore2DocData.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            radListDataItem8.Text = "a";
            this.ddlOperatore2DocData.Items.Add(radListDataItem7);
            this.ddlOperatore2DocData.Items.Add(radListDataItem8);
            this.ddlOperatore2DocData.Location = new Point(379, 265);
            this.ddlOperatore2DocData.Name = "ddlOperatore2DocData";
            this.ddlOperatore2DocData.Size = new Size(46, 23);
            this.ddlOperatore2DocData.TabIndex = 206;
            this.ddlOperatore2DocData.Visible = false;
            // 
            // ddlOperatore1DocData
            // 
            this.ddlOperatore1DocData.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DocData.Location = new Point(141, 265);
            this.ddlOperatore1DocData.Name = "ddlOperatore1DocData";
            this.ddlOperatore1DocData.Size = new Size(106, 23);
            this.ddlOperatore1DocData.TabIndex = 205;
            this.ddlOperatore1DocData.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DocData_SelectedIndexChanged);
            // 
            // dtDocDataA
            // 
            this.dtDocDataA.CalendarSize = new Size(290, 320);
            this.dtDocDataA.CustomFormat = "dd/MM/yyyy";
            this.dtDocDataA.Format = DateTimePickerFormat.Custom;
            this.dtDocDataA.Location = new Point(431, 265);
            this.dtDocDataA.Name = "dtDocDataA";
            this.dtDocDataA.Size = new Size(120, 23);
            this.dtDocDataA.TabIndex = 204;
            this.dtDocDataA.TabStop = false;
            this.dtDocDataA.Text = "21/04/2020";
            this.dtDocDataA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 410);
            this.dtDocDataA.Visible = false;
            // 
            // radLabel13
            // 
            this.radLabel13.Location = new Point(3, 269);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.Size = new Size(60, 19);
            this.radLabel13.TabIndex = 202;
            this.radLabel13.Text = "Doc. Data";
            // 
            // dtDocDataDA
            // 
            this.dtDocDataDA.CalendarSize = new Size(290, 320);
            this.dtDocDataDA.CustomFormat = "dd/MM/yyyy";
            this.dtDocDataDA.Format = DateTimePickerFormat.Custom;
            this.dtDocDataDA.Location = new Point(253, 265);
            this.dtDocDataDA.Name = "dtDocDataDA";
            this.dtDocDataDA.Size = new Size(120, 23);
            this.dtDocDataDA.TabIndex = 203;
            this.dtDocDataDA.TabStop = false;
            this.dtDocDataDA.Text = "21/04/2020";
            this.dtDocDataDA.Value = new DateTime(2020, 4, 21, 13, 13, 24, 565);
            // 
            // ddlOperatore2DocNumero
            // 
            this.ddlOperatore2DocNumero.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            radListDataItem10.Text = "a";
            this.ddlOperatore2DocNumero.Items.Add(radListDataItem9);
            this.ddlOperatore2DocNumero.Items.Add(radListDataItem10);
            this.ddlOperatore2DocNumero.Location = new Point(379, 294);
            this.ddlOperatore2DocNumero.Name = "ddlOperatore2DocNumero";
            this.ddlOperatore2DocNumero.Size = new Size(46, 23);
            this.ddlOperatore2DocNumero.TabIndex = 209;
            this.ddlOperatore2DocNumero.Visible = false;
            // 
            // ddlOperatore1DocNumero
            // 
            this.ddlOperatore1DocNumero.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlOperatore1DocNumero.Location = new Point(141, 294);
            this.ddlOperatore1DocNumero.Name = "ddlOperatore1DocNumero";
            this.ddlOperatore1DocNumero.Size = new Size(106, 23);
            this.ddlOperatore1DocNumero.TabIndex = 208;
            this.ddlOperatore1DocNumero.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlOperatore1DocNumero_SelectedIndexChanged);
            // 
            // radLabel14
            // 
            this.radLabel14.Location = new Point(3, 298);
            this.radLabel14.Name = "radLabel14";
            this.radLabel14.Size = new Size(79, 19);
            this.radLabel14.TabIndex = 207;
            this.radLabel14.Text = "Doc. Numero";
            // 
            // txtDocNumeroDa
            // 
            this.txtDocNumeroDa.Location = new Point(253, 294);
            this.txtDocNumeroDa.Name = "txtDocNumeroDa";
            this.txtDocNumeroDa.Size = new Size(120, 23);
            this.txtDocNumeroDa.TabIndex = 210;
            this.txtDocNumeroDa.TabStop = false;
            // 
            // txtDocNumeroA
            // 
            this.txtDocNumeroA.Location = new Point(431, 294);
            this.txtDocNumeroA.Name = "txtDocNumeroA";
            this.txtDocNumeroA.Size = new Size(120, 23);
            this.txtDocNumeroA.TabIndex = 211;
            this.txtDocNumeroA.TabStop = false;
            this.txtDocNumeroA.Visible = false;
            // 
            // radLabel15
            // 
            this.radLabel15.Location = new Point(3, 327);
            this.radLabel15.Name = "radLabel15";
            this.radLabel15.Size = new Size(58, 19);
            this.radLabel15.TabIndex = 214;
            this.radLabel15.Text = "Doc. Tipo";
            this.radLabel15.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlDocTipo
            // 
            this.ddlDocTipo.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDocTipo.Location = new Point(141, 323);
            this.ddlDocTipo.Name = "ddlDocTipo";
            this.ddlDocTipo.Size = new Size(106, 23);
            this.ddlDocTipo.TabIndex = 213;
            // 
            // txtDocTipo
            // 
            this.txtDocTipo.Location = new Point(253, 323);
            this.txtDocTipo.Name = "txtDocTipo";
            this.txtDocTipo.Size = new Size(120, 23);
            this.txtDocTipo.TabIndex = 212;
            this.txtDocTipo.TabStop = false;
            // 
            // radLabel16
            // 
            this.radLabel16.Location = new Point(3, 356);
            this.radLabel16.Name = "radLabel16";
            this.radLabel16.Size = new Size(72, 19);
            this.radLabel16.TabIndex = 217;
            this.radLabel16.Text = "Doc. Cliente";
            this.radLabel16.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlDocCliente
            // 
            this.ddlDocCliente.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDocCliente.Location = new Point(141, 352);
            this.ddlDocCliente.Name = "ddlDocCliente";
            this.ddlDocCliente.Size = new Size(106, 23);
            this.ddlDocCliente.TabIndex = 216;
            // 
            // txtDocCliente
            // 
            this.txtDocCliente.Location = new Point(253, 352);
            this.txtDocCliente.Name = "txtDocCliente";
            this.txtDocCliente.Size = new Size(120, 23);
            this.txtDocCliente.TabIndex = 215;
            this.txtDocCliente.TabStop = false;
            // 
            // radLabel17
            // 
            this.radLabel17.Location = new Point(3, 385);
            this.radLabel17.Name = "radLabel17";
            this.radLabel17.Size = new Size(125, 19);
            this.radLabel17.TabIndex = 220;
            this.radLabel17.Text = "Doc. Cliente Rag. Soc.";
            this.radLabel17.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlDocClienteRagioneSociale
            // 
            this.ddlDocClienteRagioneSociale.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDocClienteRagioneSociale.Location = new Point(141, 381);
            this.ddlDocClienteRagioneSociale.Name = "ddlDocClienteRagioneSociale";
            this.ddlDocClienteRagioneSociale.Size = new Size(106, 23);
            this.ddlDocClienteRagioneSociale.TabIndex = 219;
            // 
            // txtDocClienteRagioneSociale
            // 
            this.txtDocClienteRagioneSociale.Location = new Point(253, 381);
            this.txtDocClienteRagioneSociale.Name = "txtDocClienteRagioneSociale";
            this.txtDocClienteRagioneSociale.Size = new Size(120, 23);
            this.txtDocClienteRagioneSociale.TabIndex = 218;
            this.txtDocClienteRagioneSociale.TabStop = false;
            // 
            // radLabel18
            // 
            this.radLabel18.Location = new Point(3, 414);
            this.radLabel18.Name = "radLabel18";
            this.radLabel18.Size = new Size(61, 19);
            this.radLabel18.TabIndex = 223;
            this.radLabel18.Text = "Doc. Serie";
            this.radLabel18.TextAlignment = ContentAlignment.TopLeft;
            // 
            // ddlDocSerie
            // 
            this.ddlDocSerie.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDocSerie.Location = new Point(141, 410);
            this.ddlDocSerie.Name = "ddlDocSerie";
            this.ddlDocSerie.Size = new Size(106, 23);
            this.ddlDocSerie.TabIndex = 222;
            // 
            // txtDocSerie
            // 
            this.txtDocSerie.Location = new Point(253, 410);
            this.txtDocSerie.Name = "txtDocSerie";
            this.txtDocSerie.Size = new Size(120, 23);
            this.txtDocSerie.TabIndex = 221;
            this.txtDocSerie.TabStop = false;
            // 
            // ddlTipoArchiviazione
            // 
            this.ddlTipoArchiviazione.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlTipoArchiviazione.Location = new Point(141, 468);
            this.ddlTipoArchiviazione.Name = "ddlTipoArchiviazione";
            this.ddlTipoArchiviazione.Size = new Size(232, 23);
            this.ddlTipoArchiviazione.TabIndex = 225;
            // 
            // radLabel19
            // 
            this.radLabel19.Location = new Point(3, 472);
            this.radLabel19.Name = "radLabel19";
            this.radLabel19.Size = new Size(105, 19);
            this.radLabel19.TabIndex = 224;
            this.radLabel19.Text = "Tipo archiviazione";
            // 
            // btnChiudiApriFiltro
            // 
            this.btnChiudiApriFiltro.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnChiudiApriFiltro.Location = new Point(514, 3);
            this.btnChiudiApriFiltro.Name = "btnChiudiApriFiltro";
            this.btnChiudiApriFiltro.Size = new Size(23, 23);
            this.btnChiudiApriFiltro.TabIndex = 226;
            this.btnChiudiApriFiltro.Text = "...";
            this.btnChiudiApriFiltro.Visible = false;
            this.btnChiudiApriFiltro.Click += new EventHandler(this.btnChiudiApriFiltro_Click);
            // 
            // radPanel1
            // 
            this.radPanel1.AutoScroll = true;
            this.radPanel1.Controls.Add(this.radLabel17);
            this.radPanel1.Controls.Add(this.dtDocDataA);
            this.radPanel1.Controls.Add(this.dtDataInvioSdiDA);
            this.radPanel1.Controls.Add(this.ddlOperatore2DocData);
            this.radPanel1.Controls.Add(this.radLabel1);
            this.radPanel1.Controls.Add(this.radLabel7);
            this.radPanel1.Controls.Add(this.ddlTipoArchiviazione);
            this.radPanel1.Controls.Add(this.dtDataInvioSdiA);
            this.radPanel1.Controls.Add(this.radLabel19);
            this.radPanel1.Controls.Add(this.ddlOperatore1DataInvioSdi);
            this.radPanel1.Controls.Add(this.radLabel18);
            this.radPanel1.Controls.Add(this.txtNomeFileOriginale);
            this.radPanel1.Controls.Add(this.ddlDocSerie);
            this.radPanel1.Controls.Add(this.ddlOperatoreNomeFileOriginale);
            this.radPanel1.Controls.Add(this.txtDocSerie);
            this.radPanel1.Controls.Add(this.radLabel10);
            this.radPanel1.Controls.Add(this.ddlOperatore2DataInvioSdi);
            this.radPanel1.Controls.Add(this.ddlDocClienteRagioneSociale);
            this.radPanel1.Controls.Add(this.ddlDittaZalveNixormatica);
            this.radPanel1.Controls.Add(this.txtDocClienteRagioneSociale);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Controls.Add(this.radLabel16);
            this.radPanel1.Controls.Add(this.ddlStatoCodice);
            this.radPanel1.Controls.Add(this.ddlDocCliente);
            this.radPanel1.Controls.Add(this.radLabel4);
            this.radPanel1.Controls.Add(this.txtDocCliente);
            this.radPanel1.Controls.Add(this.ddlStatoSdi);
            this.radPanel1.Controls.Add(this.radLabel15);
            this.radPanel1.Controls.Add(this.radLabel5);
            this.radPanel1.Controls.Add(this.ddlDocTipo);
            this.radPanel1.Controls.Add(this.ddlstatoPA);
            this.radPanel1.Controls.Add(this.txtDocTipo);
            this.radPanel1.Controls.Add(this.txtSdi);
            this.radPanel1.Controls.Add(this.txtDocNumeroA);
            this.radPanel1.Controls.Add(this.ddlOperatoreIdSdi);
            this.radPanel1.Controls.Add(this.txtDocNumeroDa);
            this.radPanel1.Controls.Add(this.ddlOperatore2DocNumero);
            this.radPanel1.Controls.Add(this.dtDataPresaInCaricoPA_DA);
            this.radPanel1.Controls.Add(this.ddlOperatore1DocNumero);
            this.radPanel1.Controls.Add(this.radLabel2);
            this.radPanel1.Controls.Add(this.radLabel14);
            this.radPanel1.Controls.Add(this.dtDataPresaInCaricoPA_A);
            this.radPanel1.Controls.Add(this.ddlOperatore1DocData);
            this.radPanel1.Controls.Add(this.ddloperatore1DataPresaInCaricoPA);
            this.radPanel1.Controls.Add(this.radLabel13);
            this.radPanel1.Controls.Add(this.ddloperatore2DataPresaInCaricoPA);
            this.radPanel1.Controls.Add(this.dtDocDataDA);
            this.radPanel1.Controls.Add(this.dtDataGenerazioneXML_DA);
            this.radPanel1.Controls.Add(this.radLabel12);
            this.radPanel1.Controls.Add(this.radLabel8);
            this.radPanel1.Controls.Add(this.ddlOperatoreNote);
            this.radPanel1.Controls.Add(this.dtDataGenerazioneXML_A);
            this.radPanel1.Controls.Add(this.txtNote);
            this.radPanel1.Controls.Add(this.ddlOperatore1DataGenerazioneXML);
            this.radPanel1.Controls.Add(this.radLabel11);
            this.radPanel1.Controls.Add(this.ddlOperatore2DataGenerazioneXML);
            this.radPanel1.Controls.Add(this.ddlOperatoreU_MsgIdPec);
            this.radPanel1.Controls.Add(this.radLabel9);
            this.radPanel1.Controls.Add(this.txtU_MsgIdPec);
            this.radPanel1.Dock = DockStyle.Fill;
            this.radPanel1.Location = new Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new Size(560, 533);
            this.radPanel1.TabIndex = 227;
            // 
            // UC_FE_FiltroConsolle
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.AutoSize = true;
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.btnChiudiApriFiltro);
            this.Name = "UC_FE_FiltroConsolle";
            this.Size = new Size(560, 533);
            this.Load += new EventHandler(this.UC_FE_FiltroConsolle_Load);
            ((ISupportInitialize)(this.ddlOperatore2DataInvioSdi)).EndInit();
            ((ISupportInitialize)(this.radLabel10)).EndInit();
            ((ISupportInitialize)(this.ddlOperatoreNomeFileOriginale)).EndInit();
            ((ISupportInitialize)(this.txtNomeFileOriginale)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore1DataInvioSdi)).EndInit();
            ((ISupportInitialize)(this.dtDataInvioSdiA)).EndInit();
            ((ISupportInitialize)(this.radLabel7)).EndInit();
            ((ISupportInitialize)(this.radLabel1)).EndInit();
            ((ISupportInitialize)(this.dtDataInvioSdiDA)).EndInit();
            ((ISupportInitialize)(this.ddlDittaZalveNixormatica)).EndInit();
            ((ISupportInitialize)(this.ddlStatoCodice)).EndInit();
            ((ISupportInitialize)(this.radLabel3)).EndInit();
            ((ISupportInitialize)(this.ddlStatoSdi)).EndInit();
            ((ISupportInitialize)(this.radLabel4)).EndInit();
            ((ISupportInitialize)(this.ddlstatoPA)).EndInit();
            ((ISupportInitialize)(this.radLabel5)).EndInit();
            ((ISupportInitialize)(this.ddlOperatoreIdSdi)).EndInit();
            ((ISupportInitialize)(this.txtSdi)).EndInit();
            ((ISupportInitialize)(this.ddloperatore2DataPresaInCaricoPA)).EndInit();
            ((ISupportInitialize)(this.ddloperatore1DataPresaInCaricoPA)).EndInit();
            ((ISupportInitialize)(this.dtDataPresaInCaricoPA_A)).EndInit();
            ((ISupportInitialize)(this.radLabel2)).EndInit();
            ((ISupportInitialize)(this.dtDataPresaInCaricoPA_DA)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore2DataGenerazioneXML)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore1DataGenerazioneXML)).EndInit();
            ((ISupportInitialize)(this.dtDataGenerazioneXML_A)).EndInit();
            ((ISupportInitialize)(this.radLabel8)).EndInit();
            ((ISupportInitialize)(this.dtDataGenerazioneXML_DA)).EndInit();
            ((ISupportInitialize)(this.radLabel9)).EndInit();
            ((ISupportInitialize)(this.radLabel11)).EndInit();
            ((ISupportInitialize)(this.ddlOperatoreU_MsgIdPec)).EndInit();
            ((ISupportInitialize)(this.txtU_MsgIdPec)).EndInit();
            ((ISupportInitialize)(this.radLabel12)).EndInit();
            ((ISupportInitialize)(this.ddlOperatoreNote)).EndInit();
            ((ISupportInitialize)(this.txtNote)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore2DocData)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore1DocData)).EndInit();
            ((ISupportInitialize)(this.dtDocDataA)).EndInit();
            ((ISupportInitialize)(this.radLabel13)).EndInit();
            ((ISupportInitialize)(this.dtDocDataDA)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore2DocNumero)).EndInit();
            ((ISupportInitialize)(this.ddlOperatore1DocNumero)).EndInit();
            ((ISupportInitialize)(this.radLabel14)).EndInit();
            ((ISupportInitialize)(this.txtDocNumeroDa)).EndInit();
            ((ISupportInitialize)(this.txtDocNumeroA)).EndInit();
            ((ISupportInitialize)(this.radLabel15)).EndInit();
            ((ISupportInitialize)(this.ddlDocTipo)).EndInit();
            ((ISupportInitialize)(this.txtDocTipo)).EndInit();
            ((ISupportInitialize)(this.radLabel16)).EndInit();
            ((ISupportInitialize)(this.ddlDocCliente)).EndInit();
            ((ISupportInitialize)(this.txtDocCliente)).EndInit();
            ((ISupportInitialize)(this.radLabel17)).EndInit();
            ((ISupportInitialize)(this.ddlDocClienteRagioneSociale)).EndInit();
            ((ISupportInitialize)(this.txtDocClienteRagioneSociale)).EndInit();
            ((ISupportInitialize)(this.radLabel18)).EndInit();
            ((ISupportInitialize)(this.ddlDocSerie)).EndInit();
            ((ISupportInitialize)(this.txtDocSerie)).EndInit();
            ((ISupportInitialize)(this.ddlTipoArchiviazione)).EndInit();
            ((ISupportInitialize)(this.radLabel19)).EndInit();
            ((ISupportInitialize)(this.btnChiudiApriFiltro)).EndInit();
            ((ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
