/*
 * Edits the notification settings of a category, chosen in a dropdown: a header record (NumCampo
 * -1) holds the subject, body and recipients of a new-document notification, and a grid holds
 * per-field records. On load the dropdown is bound with automatic reloading suppressed, then the
 * selected category is loaded once explicitly. CaricaCategoria fills the text boxes, fetches the
 * field records and the category body, records the current code and rebinds the grid; selection
 * changes, Ripristina and a successful save all go through it. Saving deletes the header record,
 * reinserts it if the box is ticked, then updates or inserts every grid row. Most methods catch
 * their exceptions and report them through GestException instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

using MESS = Lanveren.BusinessObject.Utilities.Utility.enumErrore;

namespace TelerikWinFormGriglie
{
    public class frmCampiNotifiche : VELTADEX_RadForm
    {
        const string NomeClasse = "frmCampiNotifiche";

        #region Propertis
        //Layout client
        private bool bCaricaAutomaticaCategorie = true;
        /// <summary>
        /// Stores and restores the window size under the key "FORM_CAMPI_NOTIFICHE" for the current
        /// login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Field records of the loaded category; the grid binds to it directly, and each
        /// CaricaCategoria replaces it.
        /// </summary>
        private ClsCampiNotifiche_Collection collCampi = new ClsCampiNotifiche_Collection();
        /// <summary>
        /// Lookup list for the Campo combo column, shown by Descrizione and stored as NumCampo.
        /// </summary>
        List<CorpoCategoria> _corpoCategoria;
        /// <summary>
        /// Stays -1 until a category loads; Salva uses it both to find the header record and as
        /// CodScheda for every insert.
        /// </summary>
        int codcategoriaCorrente = -1;
        #endregion

        #region Constructor
        /// <summary>
        /// An exception from either initialization step is logged under ".ctor" and not rethrown,
        /// so construction still returns a form.
        /// </summary>
        public frmCampiNotifiche()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion

        /// <summary>
        /// Replaces the designer captions with messages looked up by key; the finally block
        /// restores the cursor even if a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.chkNotificaNuovo.Text = this.GetMsg("0A1735BF-4A83-4C71-B01C-9562DEF64D73");
                this.Text = this.GetMsg("EED7B18D-5A71-42A9-A22E-F1EDEEA26018");
                this.lblCodice.Text = this.GetMsg("D7242448-DD4B-4297-8055-94E020F66803");
                this.radLabel1.Text = this.GetMsg("F5440BD2-5FD3-4264-9604-D636D8B94645");
                this.radLabel2.Text = this.GetMsg("7FD50F03-D1AF-42F3-BAA9-03B512E994DD");
                this.radLabel3.Text = this.GetMsg("42632639-1427-491D-A95F-7223E6A8E3DE");
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        #region Carica
        /// <summary>
        /// Loads one category into the form, header fields first and grid second, and is the single
        /// reload path for the dropdown, Ripristina and Salva.
        /// </summary>
        private void CaricaCategoria(int codCategoria)
        {
            try
            {
                // Form load clears this flag while binding the dropdown, so any selection change
                // raised by binding does nothing and load then calls this method once itself.
                if (!this.bCaricaAutomaticaCategorie)
                {
                    return; // serve per bloccare il doppio carica dalla funzione CaricaCategoria
                }

                // NumCampo -1 selects the header record; its presence alone decides the checkbox
                // state.
                ClsCampiNotifiche cln = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(codCategoria, -1);
                if (cln == null)
                {
                    // Cleared so values from the previously shown category do not remain; setting
                    // Checked also raises ToggleStateChanged, which switches the text boxes to
                    // read-only.
                    this.chkNotificaNuovo.Checked = false;
                    this.txtOggetto.Text = string.Empty;
                    this.txtTestEmail.Text = string.Empty;
                    this.txtIndirizzoEmail.Text = string.Empty;
                }
                else
                {
                    this.chkNotificaNuovo.Checked = true;
                    this.txtOggetto.Text = cln.TestoOggetto;
                    this.txtTestEmail.Text = cln.TestoEmail;
                    this.txtIndirizzoEmail.Text = cln.indirizziEmail;
                }

                // Example: selecting category 12 replaces collCampi with its records and
                // _corpoCategoria with its body, then rebinds the grid to both.
                collCampi = ClsCampiNotifiche.GetByCodiceCategoria(codCategoria);
                ClsCategoria categoria = new ClsCategoria(this);
                _corpoCategoria = categoria.GetByCodice(codCategoria);
                // Assigned only after both fetches return; if either throws, the catch below
                // leaves the previous code in place.
                this.codcategoriaCorrente = codCategoria;
                LoadGrid();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "CaricaCategoria");
            }
        }

        /// <summary>
        /// Applies the grid settings and then rebinds the data, reading collCampi and
        /// _corpoCategoria as CaricaCategoria left them.
        /// </summary>
        public void LoadGrid()
        {
            try
            {
                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "LoadGrid");
            }
        }

        /// <summary>
        /// Fill sizing and disabled grouping repeat the designer settings; hot tracking and the
        /// hidden group panel are set only here.
        /// </summary>
        private void SetPreferences()
        {
            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "SetPreferences");
            }
        }

        /// <summary>
        /// Binds to custom objects.
        /// </summary>
        private void BindToCustomObjects()
        {
            try
            {
                // The designer gives the Campo column no FieldName; here it is bound to NumCampo
                // and given its lookup list.
                Telerik.WinControls.UI.GridViewComboBoxColumn comboColumn = grd.Columns["Campo"] as Telerik.WinControls.UI.GridViewComboBoxColumn;

                comboColumn.DisplayMember = "Descrizione";
                comboColumn.ValueMember = "NumCampo";
                comboColumn.FieldName = "NumCampo";

                comboColumn.DataSource = this._corpoCategoria;

                // Designer columns are marked IsAutoGenerated, and any other public properties of
                // the records get generated columns.
                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = collCampi;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BindToCustomObjects");
            }
        }

        /// <summary>
        /// DisplayMember and ValueMember are set before DataSource, so SelectedValue carries the
        /// category Codice as soon as the list is bound.
        /// </summary>
        private void CaricaCategorie()
        {
            try
            {
                this.ddlCategoria.DisplayMember = "Descrizione";
                this.ddlCategoria.ValueMember = "Codice";
                this.ddlCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "CaricaCategorie");
            }
        }
        #endregion

        #region Formload
        /// <summary>
        /// Handles the SelectedIndexChanged event of the ddlCategoria control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="Telerik.WinControls.UI.Data.PositionChangedEventArgs"/> instance containing the event data.</param>
        private void ddlCategoria_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                // SelectedValue is parsed through its string form: Codice 12 gives "12" and then
                // 12, while a null or non-numeric value loads nothing and raises no error.
                if ((this.ddlCategoria.SelectedValue != null) && (int.TryParse(this.ddlCategoria.SelectedValue.ToString(), out int codCategoria)))
                {
                    CaricaCategoria(codCategoria);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ddlCategoria_SelectedIndexChanged");
            }
        }

        /// <summary>
        /// Binds the categories, loads the first selection, then applies the saved window size.
        /// </summary>
        private void frmCampiNotifiche_Load(object sender, EventArgs e)
        {
            try
            {
                // The flag is set back to true straight after binding, so later selection changes
                // reload normally.
                this.bCaricaAutomaticaCategorie = false;
                CaricaCategorie();
                this.bCaricaAutomaticaCategorie = true;

                // Needed because the reload raised during binding was suppressed above.
                if (this.ddlCategoria.SelectedValue != null)
                {
                    int codCategoria = 0;
                    if (int.TryParse(this.ddlCategoria.SelectedValue.ToString(), out codCategoria))
                    {
                        CaricaCategoria(codCategoria);
                    }
                }

                // GetRecent returns true only when a size was stored; the form is then recentred
                // for the new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CAMPI_NOTIFICHE", out int w, out int h))
                {
                    this.Width = w;
                    this.Height = h;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frmCampiNotifiche_Load");
            }
        }

        /// <summary>
        /// Stores the size read back in Load and saves the layout of the form's grids; failures are
        /// logged and do not stop closing.
        /// </summary>
        private void frmCampiNotifiche_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_CAMPI_NOTIFICHE", this.Width, this.Height);
                ClsUtilityLayoutGrid.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frmCampiNotifiche_FormClosed");
            }
        }


        /// <summary>
        /// The three notification text boxes are editable only while the box is ticked; the
        /// designer starts them read-only and unticked, and CaricaCategoria sets Checked for every
        /// category it loads.
        /// </summary>
        private void chkNotificaNuovo_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.txtTestEmail.ReadOnly = !this.chkNotificaNuovo.Checked;
            this.txtOggetto.ReadOnly = !this.chkNotificaNuovo.Checked;
            this.txtIndirizzoEmail.ReadOnly = !this.chkNotificaNuovo.Checked;
        }
        #endregion

        private void btnEsci_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnEsci_Click");
            }
        }

        /// <summary>
        /// Discards unsaved edits by reloading the selected category from storage.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                int codCategoria = 0;
                if ((this.ddlCategoria.SelectedValue != null) && int.TryParse(this.ddlCategoria.SelectedValue.ToString(), out codCategoria))
                {
                    CaricaCategoria(codCategoria);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAnnulla_Click");
            }
        }

        /// <summary>
        /// Rows that are null or have no bound record count as saved. A null Progressivo marks a
        /// row not yet stored: it is given the current category and inserted, otherwise it is
        /// updated. Either call returning -1 means failure. Exceptions become strErrore and false,
        /// and Salva reports them.
        /// </summary>
        private bool SalvaRiga(Telerik.WinControls.UI.GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (row != null)
                {
                    ClsCampiNotifiche CampiNotifiche = (ClsCampiNotifiche)row.DataBoundItem;
                    if (CampiNotifiche != null)
                    {
                        if (CampiNotifiche.Progressivo != null)
                        {
                            return (CampiNotifiche.Update() != -1);
                        }
                        else
                        {
                            CampiNotifiche.CodScheda = codcategoriaCorrente;
                            return (CampiNotifiche.Insert() != -1);
                        }
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                strErrore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Works in a fixed order: header record first, then each grid row, stopping at the first
        /// failure, so rows before that one are already written.
        /// </summary>
        private bool Salva()
        {
            try
            {
                string strErrore = string.Empty;
                // Deleting before inserting means unticking the box removes the notification, and
                // ticking it replaces the stored text with the current field values.
                ClsCampiNotifiche campoNotifica = ClsCampiNotifiche.GetByCodiceCategoriaNumCampo(codcategoriaCorrente, -1);
                if (campoNotifica != null)
                {
                    campoNotifica.Delete();
                }

                if (chkNotificaNuovo.Checked)
                {
                    ClsCampiNotifiche campoNuovo = new ClsCampiNotifiche();
                    campoNuovo.TestoOggetto = this.txtOggetto.Text;
                    campoNuovo.TestoEmail = this.txtTestEmail.Text;
                    campoNuovo.indirizziEmail = txtIndirizzoEmail.Text;
                    campoNuovo.CodScheda = this.codcategoriaCorrente;
                    // The header is marked by NumCampo -1, with Progressivo 0 and ValoreCampo a
                    // single space.
                    campoNuovo.NumCampo = -1;
                    campoNuovo.Progressivo = 0;
                    campoNuovo.ValoreCampo = " ";
                    if (campoNuovo.Insert() == -1)
                    {
                        Utility.ClsException.GestException(MESS._1653, Utility.enumErrorType.ERRORE, new string[] { strErrore });
                        return false;
                    }
                }

                foreach (Telerik.WinControls.UI.GridViewRowInfo row in this.grd.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out strErrore))
                    {
                        Utility.ClsException.GestException(MESS._1653, Utility.enumErrorType.ERRORE, new string[] { strErrore });
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Salva");
                return false;
            }
        }

        /// <summary>
        /// Validate and EndEdit commit pending text box and grid cell edits before Salva reads
        /// them. On success, an information message is shown and the category is reloaded so the
        /// form shows stored data.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            this.Validate();
            this.grd.EndEdit();

            if (Salva())
            {
                Utility.ClsException.GestException(Utility.enumErrore.C2303_OPERAZIONECONCLUSA, Utility.enumErrorType.INFORMAZIONE);
                int codCategoria = 0;
                if ((this.ddlCategoria.SelectedValue != null) && int.TryParse(this.ddlCategoria.SelectedValue.ToString(), out codCategoria))
                {
                    CaricaCategoria(codCategoria);
                }
            }
        }

        /// <summary>
        /// Acts on the current row only, even when several rows are selected. After confirmation,
        /// the record is deleted from storage and then the row is removed from the grid. The
        /// designer sets AllowDeleteRow to false, so rows are removed here.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                if ((grd.SelectedRows.Count > 0) && (grd.MasterView.CurrentRow != null))
                {
                    if (ClsMessaggioCustom.showOptionSiNo(MESS.ConfermareCancellaRighe) == Utility.DialogResultBF.Yes)
                    {
                        ClsCampiNotifiche campoEliminare = (ClsCampiNotifiche)grd.MasterView.CurrentRow.DataBoundItem;
                        if (campoEliminare != null)
                        {
                            campoEliminare.Delete();
                            grd.MasterView.CurrentRow.Delete();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnElimina_Click");
            }
        }

        #region Designer
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// components holds the binding source created in InitializeComponent.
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
        /// Builds the menu, header panel and grid. CodiceDitta, CodScheda and Progressivo are
        /// hidden columns, the Campo combo is bound later in BindToCustomObjects, and new rows are
        /// added at the bottom. btnChiudi is wired to btnEsci_Click. The captions set here are
        /// replaced in InitializeDesignComponent.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCampiNotifiche));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewComboBoxColumn gridViewComboBoxColumn1 = new Telerik.WinControls.UI.GridViewComboBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnAnnulla = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnElimina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.txtIndirizzoEmail = new Telerik.WinControls.UI.RadTextBox();
            this.chkNotificaNuovo = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.txtTestEmail = new Telerik.WinControls.UI.RadTextBox();
            this.lblCodice = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtOggetto = new Telerik.WinControls.UI.RadTextBox();
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.clsCampiNotificheBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.txtIndirizzoEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotificaNuovo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsCampiNotificheBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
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
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            //
            // btnAnnulla
            //
            this.btnAnnulla.BorderHighlightColor = System.Drawing.Color.White;
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Tag = "Ripristina";
            this.btnAnnulla.Text = "Ripristina";
            this.btnAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnAnnulla.ToolTipText = "Ripristina";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            //
            // btnElimina
            //
            this.btnElimina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina";
            this.btnElimina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnElimina.ToolTipText = "Elimina";
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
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
            // txtIndirizzoEmail
            //
            this.txtIndirizzoEmail.Location = new System.Drawing.Point(90, 40);
            this.txtIndirizzoEmail.Name = "txtIndirizzoEmail";
            this.txtIndirizzoEmail.ReadOnly = true;
            this.txtIndirizzoEmail.Size = new System.Drawing.Size(356, 23);
            this.txtIndirizzoEmail.TabIndex = 4;
            this.txtIndirizzoEmail.TabStop = false;
            //
            // chkNotificaNuovo
            //
            this.chkNotificaNuovo.Location = new System.Drawing.Point(89, 179);
            this.chkNotificaNuovo.Name = "chkNotificaNuovo";
            this.chkNotificaNuovo.Size = new System.Drawing.Size(200, 18);
            this.chkNotificaNuovo.TabIndex = 9;
            this.chkNotificaNuovo.Text = "Notifica inserimento documento";
            this.chkNotificaNuovo.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkNotificaNuovo_ToggleStateChanged);
            //
            // radLabel3
            //
            this.radLabel3.Location = new System.Drawing.Point(12, 44);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(72, 19);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Destinatario";
            //
            // radLabel1
            //
            this.radLabel1.Location = new System.Drawing.Point(12, 73);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(52, 19);
            this.radLabel1.TabIndex = 5;
            this.radLabel1.Text = "Oggetto";
            //
            // ddlCategoria
            //
            this.ddlCategoria.Location = new System.Drawing.Point(90, 11);
            this.ddlCategoria.Name = "ddlCategoria";
            this.ddlCategoria.Size = new System.Drawing.Size(355, 23);
            this.ddlCategoria.TabIndex = 2;
            this.ddlCategoria.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlCategoria_SelectedIndexChanged);
            //
            // txtTestEmail
            //
            this.txtTestEmail.Location = new System.Drawing.Point(90, 98);
            this.txtTestEmail.Multiline = true;
            this.txtTestEmail.Name = "txtTestEmail";
            this.txtTestEmail.ReadOnly = true;
            this.txtTestEmail.RootElement.StretchVertically = true;
            this.txtTestEmail.Size = new System.Drawing.Size(356, 75);
            this.txtTestEmail.TabIndex = 8;
            this.txtTestEmail.TabStop = false;
            //
            // lblCodice
            //
            this.lblCodice.Location = new System.Drawing.Point(12, 15);
            this.lblCodice.Name = "lblCodice";
            this.lblCodice.Size = new System.Drawing.Size(59, 19);
            this.lblCodice.TabIndex = 1;
            this.lblCodice.Text = "Categoria";
            //
            // radLabel2
            //
            this.radLabel2.Location = new System.Drawing.Point(12, 99);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(41, 19);
            this.radLabel2.TabIndex = 7;
            this.radLabel2.Text = "E-mail";
            //
            // txtOggetto
            //
            this.txtOggetto.Location = new System.Drawing.Point(89, 69);
            this.txtOggetto.Name = "txtOggetto";
            this.txtOggetto.ReadOnly = true;
            this.txtOggetto.Size = new System.Drawing.Size(356, 23);
            this.txtOggetto.TabIndex = 6;
            this.txtOggetto.TabStop = false;
            //
            // grd
            //
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 263);
            //
            //
            //
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "CodiceDitta";
            gridViewTextBoxColumn1.HeaderText = "Codice Ditta";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.IsVisible = false;
            gridViewTextBoxColumn1.Name = "CodiceDitta";
            gridViewTextBoxColumn1.Width = 48;
            gridViewDecimalColumn1.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn1.FieldName = "CodScheda";
            gridViewDecimalColumn1.HeaderText = "Codice Scheda";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "CodScheda";
            gridViewDecimalColumn1.Width = 48;
            gridViewDecimalColumn2.DataType = typeof(System.Nullable<int>);
            gridViewDecimalColumn2.FieldName = "Progressivo";
            gridViewDecimalColumn2.HeaderText = "Progressivo";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.IsVisible = false;
            gridViewDecimalColumn2.Name = "Progressivo";
            gridViewDecimalColumn2.Width = 48;
            gridViewComboBoxColumn1.HeaderText = "Campo";
            gridViewComboBoxColumn1.Name = "Campo";
            gridViewComboBoxColumn1.Width = 72;
            gridViewTextBoxColumn2.FieldName = "ValoreCampo";
            gridViewTextBoxColumn2.HeaderText = "Valore Campo";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "ValoreCampo";
            gridViewTextBoxColumn2.Width = 113;
            gridViewTextBoxColumn3.FieldName = "TestoOggetto";
            gridViewTextBoxColumn3.HeaderText = "Testo Oggetto";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "TestoOggetto";
            gridViewTextBoxColumn3.Width = 115;
            gridViewTextBoxColumn4.FieldName = "TestoEmail";
            gridViewTextBoxColumn4.HeaderText = "Testo Email";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.Name = "TestoEmail";
            gridViewTextBoxColumn4.Width = 97;
            gridViewTextBoxColumn5.FieldName = "indirizziEmail";
            gridViewTextBoxColumn5.HeaderText = "Indirizzi E-mail";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.Name = "indirizziEmail";
            gridViewTextBoxColumn5.Width = 265;
            this.grd.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewDecimalColumn1,
            gridViewDecimalColumn2,
            gridViewComboBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5});
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 204);
            this.grd.TabIndex = 10;
            //
            // clsCampiNotificheBindingSource
            //
            this.clsCampiNotificheBindingSource.DataSource = typeof(Lanveren.BusinessObject.GestoreFramework.ClsCampiNotifiche);
            //
            // radPanel2
            //
            this.radPanel2.Controls.Add(this.txtIndirizzoEmail);
            this.radPanel2.Controls.Add(this.chkNotificaNuovo);
            this.radPanel2.Controls.Add(this.radLabel3);
            this.radPanel2.Controls.Add(this.radLabel1);
            this.radPanel2.Controls.Add(this.ddlCategoria);
            this.radPanel2.Controls.Add(this.txtTestEmail);
            this.radPanel2.Controls.Add(this.lblCodice);
            this.radPanel2.Controls.Add(this.radLabel2);
            this.radPanel2.Controls.Add(this.txtOggetto);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel2.Location = new System.Drawing.Point(0, 50);
            this.radPanel2.MinimumSize = new System.Drawing.Size(25, 25);
            this.radPanel2.Name = "radPanel2";
            //
            //
            //
            this.radPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radPanel2.Size = new System.Drawing.Size(692, 213);
            this.radPanel2.TabIndex = 1;
            //
            // radMenu
            //
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnAnnulla,
            this.btnElimina,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 6;
            //
            // frmCampiNotifiche
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 467);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radPanel2);
            this.Controls.Add(this.radMenu);
            this.Name = "frmCampiNotifiche";
            //
            //
            //
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Notifiche campi";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmCampiNotifiche_FormClosed);
            this.Load += new System.EventHandler(this.frmCampiNotifiche_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtIndirizzoEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNotificaNuovo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTestEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCodice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsCampiNotificheBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private Telerik.WinControls.UI.RadDropDownList ddlCategoria;
        private Telerik.WinControls.UI.RadLabel lblCodice;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView grd;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnSalva;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnAnnulla;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadTextBox txtTestEmail;
        private Telerik.WinControls.UI.RadCheckBox chkNotificaNuovo;
        private Telerik.WinControls.UI.RadTextBox txtOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private System.Windows.Forms.BindingSource clsCampiNotificheBindingSource;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadTextBox txtIndirizzoEmail;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private Telerik.WinControls.UI.RadMenu radMenu;
        #endregion
    }
}
