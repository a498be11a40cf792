/*
 * A settings window for Outlook mappings. It lists category-to-email-direction mappings in a
 * read-only grid and lets the user add a mapping for the chosen category as incoming or outgoing.
 * The user can also delete the current mapping, or open a dialog of fields or of business defaults
 * for it. On load it fills the category drop-down and the grid, then restores a remembered window
 * size; on close it stores the size under the same key. Adding and deleting reload the whole grid
 * from the business layer instead of editing the bound collection in place.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public class frmImpostazioniOutlook : VELTADEX_RadForm
    {
        /// <summary>
        /// Assigned to the form's Name in InitializeComponent.
        /// </summary>
        private const string NomeClasse = "frmImpostazioniOutlook";

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnDelete;
        private VELTADEX_RadMenuItem tlbViewCampi;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadButton cmdAggiungi;
        private Telerik.WinControls.UI.RadDropDownList ddlcategorie;
        private Telerik.WinControls.UI.RadGroupBox groupBox1;
        private Telerik.WinControls.UI.RadRadioButton optUscita;
        private Telerik.WinControls.UI.RadRadioButton opIngresso;
        private VELTADEX_RadGridView grGrid;
        private VELTADEX_RadMenuItem btnDefultbusiess;
        private Telerik.WinControls.UI.RadPanel radPanel2;
        private VELTADEX_RadMenuItem btnStrumenti;
        private Telerik.WinControls.UI.RadMenuSeparatorItem radMenuSeparatorItem1;

        public frmImpostazioniOutlook()
        {
            this.InitializeComponent();
            // Must follow InitializeComponent, because the texts it sets belong to controls
            // created there.
            this.InitializeDesignComponent();
        }

        /// <summary>
        /// Replaces designer texts with messages looked up by key. If one lookup throws, the error
        /// is reported and the remaining controls keep their designer texts. The wait cursor is
        /// restored in finally either way.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("BC0E12B2-688E-4CBC-99CC-DD0AC303D387");
                this.btnDefultbusiess.Text = GetMsg("BB289D4E-E4BE-4B2A-B539-FFC4F9844D22");
                this.ddlcategorie.Text = GetMsg("39A3514C-3282-46FC-96EB-56AD4E69CB75");
                this.groupBox1.Text = GetMsg("6856E806-3B1E-457B-82EF-8658E6FE9F7F");
                this.opIngresso.Text = GetMsg("22DEBE10-6424-45ED-BF14-5E1F9C7133DF");
                this.optUscita.Text = GetMsg("48860299-A8B1-4A8F-A247-6139CC4EC819");
                this.radLabel3.Text = GetMsg("4179E7D0-038A-4CAA-BD2B-FCAF7AFE379C");
                this.tlbViewCampi.Text = GetMsg("4406BFCD-B0B8-4179-BF26-E8D2DBFD3899");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Shows Descrizione and uses Codice as the value, which cmdAggiungi_Click later parses as
        /// an int. On error it reports and returns false; the Load handler ignores the result.
        /// </summary>
        private bool LoadComboCategoria()
        {
            try
            {
                TestaCategoria objCat = new TestaCategoria(this);

                this.ddlcategorie.DisplayMember = "Descrizione";
                this.ddlcategorie.ValueMember = "Codice";
                this.ddlcategorie.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadComboCategoria");
                return false;
            }
        }

        /// <summary>
        /// Replaced, not merged, each time LoadGriglia runs.
        /// </summary>
        ClsOutlook_Mappatura_Testata_Collection outlookTestata = new ClsOutlook_Mappatura_Testata_Collection();
        /// <summary>
        /// Rereads every mapping and rebinds the grid. The handlers below cast DataSource back to
        /// this collection type.
        /// </summary>
        private void LoadGriglia()
        {
            outlookTestata = ClsOutlook_Mappatura_Testata.GetAllCollection();
            this.grGrid.DataSource = outlookTestata;
        }

        /// <summary>
        /// Keeps the window size per login and form key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        private void frmImpostazioniOutlook_Load(object sender, EventArgs e)
        {
            try
            {
                LoadComboCategoria();
                LoadGriglia();
                int w;
                int h;
                // Resizes only when a size was stored; otherwise the designer size and
                // CenterScreen start stay. CenterToScreen recenters after the resize.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                // Failures are logged as information and the form still opens.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmImpostazioniOutlook_Load");
            }
        }

        private void frmImpostazioniOutlook_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Uses the same key as Load, so the next opening restores this size.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmImpostazioniOutlook_FormClosed");
            }
        }

        /// <summary>
        /// Does nothing when no category is selected or its value is not an int. The type is USCITA
        /// only when optUscita is checked; any other state gives INGRESSO. If Insert fails, its
        /// message is reported and the grid is not reloaded.
        /// </summary>
        private void cmdAggiungi_Click(object sender, EventArgs e)
        {
            if (this.ddlcategorie.SelectedValue != null)
            {
                int nIdCategoria = 0;
                if (int.TryParse(this.ddlcategorie.SelectedValue.ToString(), out nIdCategoria) == true)
                {
                    ClsOutlook_Mappatura_Testata objOut = new ClsOutlook_Mappatura_Testata();
                    objOut.Codicecategoria = nIdCategoria;

                    if (this.optUscita.IsChecked == true)
                        objOut.TipoEmail = "USCITA";
                    else
                        objOut.TipoEmail = "INGRESSO";

                    string stMessaggio = "";
                    if (objOut.Insert(out stMessaggio) == false)
                    {
                        ClsException.GestException(stMessaggio, enumErrorType.INFORMAZIONE, "cmdAggiungi_Click");
                        return;
                    }

                    LoadGriglia();
                }

            }
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            // Returns early on an unbound or empty grid or when no row is current.
            ClsOutlook_Mappatura_Testata_Collection coll = (ClsOutlook_Mappatura_Testata_Collection)this.grGrid.DataSource;
            if (coll == null || coll.Count == 0 || this.grGrid.CurrentRow == null)
                return;

            // Only the current row is deleted, even though the grid allows multiple selection.
            ClsOutlook_Mappatura_Testata objOut = (ClsOutlook_Mappatura_Testata)this.grGrid.CurrentRow.DataBoundItem;

            string stMessaggio = "";
            if (objOut.Delete(out stMessaggio) == false)
            {
                ClsException.GestException(stMessaggio, enumErrorType.INFORMAZIONE, "btnDelete_Click");
                return;
            }

            LoadGriglia();
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Bound to the Save item, but only closes; additions and deletions went through Insert and
        /// Delete when made.
        /// </summary>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbViewCampi_Click(object sender, EventArgs e)
        {
            ClsOutlook_Mappatura_Testata_Collection coll = (ClsOutlook_Mappatura_Testata_Collection)this.grGrid.DataSource;
            if (coll == null || coll.Count == 0 || this.grGrid.CurrentRow == null)
                return;

           // Opens modally on the current row's mapping, then reloads the grid so edits show. A
           // form shown with ShowDialog is not disposed on close, hence the explicit Dispose.
           frmImpostazioniOutlookCampi objImpCam = new frmImpostazioniOutlookCampi((ClsOutlook_Mappatura_Testata)this.grGrid.CurrentRow.DataBoundItem);
            objImpCam.ShowDialog();
            
            LoadGriglia();
            objImpCam.Dispose();
        }

        private void btnDefultbusiess_Click(object sender, EventArgs e)
        {
            ClsOutlook_Mappatura_Testata_Collection coll = (ClsOutlook_Mappatura_Testata_Collection)this.grGrid.DataSource;
            if (coll == null || coll.Count == 0 || this.grGrid.CurrentRow == null)
                return;

            // Same guard and modal pattern as the fields dialog, but the grid is not reloaded
            // afterwards.
            frmImpostazioniBusinessDefault objBus = new frmImpostazioniBusinessDefault((ClsOutlook_Mappatura_Testata)this.grGrid.CurrentRow.DataBoundItem);
            objBus.ShowDialog();
            objBus.Dispose();
        }

        /// <summary>
        /// Disposes designer components only when called from Dispose(), not from the finalizer.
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
        /// Lays out the menu on top, a top-docked panel with the category, direction and add
        /// button, and the grid filling the rest. The grid is read-only with columns
        /// Codicecategoria (hidden), Descrizione, TipoEmail and DefaultArchiviazioneManuale. The
        /// Strumenti submenu holds fields, business and delete, and Load and FormClosed are wired
        /// here.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniOutlook));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new VELTADEX_RadMenuItem();
            this.btnStrumenti = new VELTADEX_RadMenuItem();
            this.tlbViewCampi = new VELTADEX_RadMenuItem();
            this.btnDefultbusiess = new VELTADEX_RadMenuItem();
            this.btnDelete = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.groupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.optUscita = new Telerik.WinControls.UI.RadRadioButton();
            this.opIngresso = new Telerik.WinControls.UI.RadRadioButton();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.cmdAggiungi = new Telerik.WinControls.UI.RadButton();
            this.ddlcategorie = new Telerik.WinControls.UI.RadDropDownList();
            this.grGrid = new VELTADEX_RadGridView();
            this.radPanel2 = new Telerik.WinControls.UI.RadPanel();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox1)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optUscita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.opIngresso)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).BeginInit();
            this.radPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 7;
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
            this.btnSalva.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbViewCampi,
            this.btnDefultbusiess,
            this.radMenuSeparatorItem1,
            this.btnDelete});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // tlbViewCampi
            // 
            this.tlbViewCampi.BorderHighlightColor = System.Drawing.Color.White;
            this.tlbViewCampi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.tlbViewCampi.Image = null;
            this.tlbViewCampi.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.tlbViewCampi.Name = "tlbViewCampi";
            this.tlbViewCampi.Tag = "Dettaglio campi visibili";
            this.tlbViewCampi.Text = "Dettaglio campi visibili";
            this.tlbViewCampi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.tlbViewCampi.ToolTipText = "Dettaglio campi visibili";
            this.tlbViewCampi.Click += new System.EventHandler(this.tlbViewCampi_Click);
            // 
            // btnDefultbusiess
            // 
            this.btnDefultbusiess.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDefultbusiess.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDefultbusiess.Image = null;
            this.btnDefultbusiess.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDefultbusiess.Name = "btnDefultbusiess";
            this.btnDefultbusiess.Tag = "Business";
            this.btnDefultbusiess.Text = "Oggetti di Business";
            this.btnDefultbusiess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDefultbusiess.ToolTipText = "Oggetti di Business";
            this.btnDefultbusiess.Click += new System.EventHandler(this.btnDefultbusiess_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDelete.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDelete.Image = ((System.Drawing.Image)(resources.GetObject("btnDelete.Image")));
            this.btnDelete.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Tag = "Elimina";
            this.btnDelete.Text = "Elimina";
            this.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDelete.ToolTipText = "Elimina";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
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
            this.btnChiudi.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.groupBox1.Controls.Add(this.optUscita);
            this.groupBox1.Controls.Add(this.opIngresso);
            this.groupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.groupBox1.HeaderText = "Parametri di posta elettronica";
            this.groupBox1.Location = new System.Drawing.Point(77, 44);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(295, 73);
            this.groupBox1.TabIndex = 29;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Parametri di posta elettronica";
            // 
            // optUscita
            // 
            this.optUscita.Location = new System.Drawing.Point(89, 30);
            this.optUscita.Name = "optUscita";
            this.optUscita.Size = new System.Drawing.Size(54, 19);
            this.optUscita.TabIndex = 28;
            this.optUscita.Text = "Uscita";
            // 
            // opIngresso
            // 
            this.opIngresso.CheckState = System.Windows.Forms.CheckState.Checked;
            this.opIngresso.Location = new System.Drawing.Point(15, 30);
            this.opIngresso.Name = "opIngresso";
            this.opIngresso.Size = new System.Drawing.Size(68, 19);
            this.opIngresso.TabIndex = 24;
            this.opIngresso.Text = "Ingresso";
            this.opIngresso.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 18);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(59, 19);
            this.radLabel3.TabIndex = 28;
            this.radLabel3.Text = "Categoria";
            // 
            // cmdAggiungi
            // 
            this.cmdAggiungi.Location = new System.Drawing.Point(378, 13);
            this.cmdAggiungi.Name = "cmdAggiungi";
            this.cmdAggiungi.Size = new System.Drawing.Size(24, 24);
            this.cmdAggiungi.TabIndex = 4;
            this.cmdAggiungi.Text = "+";
            this.cmdAggiungi.Click += new System.EventHandler(this.cmdAggiungi_Click);
            // 
            // ddlcategorie
            // 
            this.ddlcategorie.Location = new System.Drawing.Point(77, 14);
            this.ddlcategorie.Name = "ddlcategorie";
            this.ddlcategorie.Size = new System.Drawing.Size(295, 23);
            this.ddlcategorie.TabIndex = 3;
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 184);
            // 
            // 
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowCellContextMenu = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grGrid.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "Codicecategoria";
            gridViewDecimalColumn1.HeaderText = "Codicecategoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.IsVisible = false;
            gridViewDecimalColumn1.Name = "Codicecategoria";
            gridViewDecimalColumn1.Width = 10;
            gridViewTextBoxColumn1.FieldName = "Descrizione";
            gridViewTextBoxColumn1.HeaderText = "Categoria";
            gridViewTextBoxColumn1.Name = "Descrizione";
            gridViewTextBoxColumn1.Width = 86;
            gridViewTextBoxColumn2.FieldName = "TipoEmail";
            gridViewTextBoxColumn2.HeaderText = "Tipo Email";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "TipoEmail";
            gridViewTextBoxColumn2.Width = 90;
            gridViewCheckBoxColumn1.FieldName = "DefaultArchiviazioneManuale";
            gridViewCheckBoxColumn1.HeaderText = "Default";
            gridViewCheckBoxColumn1.IsAutoGenerated = true;
            gridViewCheckBoxColumn1.Name = "DefaultArchiviazioneManuale";
            gridViewCheckBoxColumn1.Width = 486;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewCheckBoxColumn1});
            this.grGrid.MasterTemplate.EnableFiltering = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowFilteringRow = false;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grGrid.Name = "grGrid";
            this.grGrid.ReadOnly = true;
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 183);
            this.grGrid.TabIndex = 1;
            // 
            // radPanel2
            // 
            this.radPanel2.Controls.Add(this.groupBox1);
            this.radPanel2.Controls.Add(this.radLabel3);
            this.radPanel2.Controls.Add(this.cmdAggiungi);
            this.radPanel2.Controls.Add(this.ddlcategorie);
            this.radPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.radPanel2.Location = new System.Drawing.Point(0, 50);
            this.radPanel2.MinimumSize = new System.Drawing.Size(25, 25);
            this.radPanel2.Name = "radPanel2";
            // 
            // 
            // 
            this.radPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radPanel2.Size = new System.Drawing.Size(692, 134);
            this.radPanel2.TabIndex = 1;
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // frmImpostazioniOutlook
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.radPanel2);
            this.Controls.Add(this.radMenu);
            this.Name = NomeClasse;
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Impostazioni Outlook";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmImpostazioniOutlook_FormClosed);
            this.Load += new System.EventHandler(this.frmImpostazioniOutlook_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupBox1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.optUscita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.opIngresso)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAggiungi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel2)).EndInit();
            this.radPanel2.ResumeLayout(false);
            this.radPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
