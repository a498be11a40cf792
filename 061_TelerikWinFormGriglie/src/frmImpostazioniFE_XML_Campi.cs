/*
 * Shows a form where the user picks a category from a drop-down and maps each of its fields to an
 * XML field, chosen in the grid's combo column, and then saves that mapping. The constructor
 * builds the controls and applies translated texts. Load fills the category list and restores the
 * saved window size. Each category change reloads the grid through LoadGrigilia, which sets both
 * CodiceCategoriaCorrente and FE_Dettaglio. Save passes that same pair to
 * Cls_FE_Mappature_Dettaglio.Salva, and closing the form stores the window size again.
 */
using System;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class frmImpostazioniFE_XML_Campi : VELTADEX_RadForm
    {
        const string NomeClasse = "frmImpostazioniFE_XML_Campi";
        #region "Metodi e funzioni di utilita'"
        /// <summary>
        /// Inizializza le label ed il titolo del form
        /// con informazioni tradotte presenti sulle tavole del db.
        /// </summary>
        /// <remarks>
        /// Viene richiamato nel costruttore del form, e lo setta in base al 
        /// linguaggio corrente.
        /// </remarks>
        public void InitializeDesignComponent()
        {
            // The finally block restores the default cursor even when a text lookup throws, and
            // the catch reports the error instead of letting it reach the constructor.
            Cursor.Current = Cursors.WaitCursor;
            try {
                    this.Text = GetMsg("75E9774E-7AF2-4DAC-99B7-9E085DAA3CBE");

                    radLabel3.Text = GetMsg("9DD1FD49-49E9-4E99-AC4F-5003EC791B8A");

            }
            catch (Exception Err) {
                ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        /// <summary>
        /// Code of the category shown in the grid. It stays 0 until a category with a numeric value
        /// is selected, and it is the code passed to the save.
        /// </summary>
        int CodiceCategoriaCorrente = 0;
        /// <summary>
        /// Load and FormClosed use the same login and key, so the size written on close is the one
        /// read on the next open.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        private System.ComponentModel.IContainer components;
        private RadMenu radMenu;
        private VELTADEX_RadMenuItem btnSalvaEsci;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadLabel radLabel3;
        private RadDropDownList ddlcategorie;
        private VELTADEX_RadGridView grGrid;
        private BindingSource clsFEMappatureDettaglioCollectionBindingSource;
        private RadPanel radPanel1;

        public frmImpostazioniFE_XML_Campi()
        {
            InitializeComponent();

            // Aggiorniamo la grafica del form con la lingua corrente.
            InitializeDesignComponent();

        }

        private void frmImpostazioniFE_XML_Campi_Load(object sender, EventArgs e)
        {
            try
            {

                LoadComboCategoria();

                int width;
                int height;
                // When GetRecent returns false, the designer size of 692x367 and the CenterScreen
                // start position stay in effect.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_MAPPATURA_FE_XML", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }


            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "frmImpostazioniFE_XML_Campi_Load");
            }
        }

        private void frmImpostazioniOutlook_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {

                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_MAPPATURA_FE_XML", this.Width, this.Height);

            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "frmImpostazioniOutlook_FormClosed");
            }

        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            // Chiusura

            this.Close();

        }

        /// <summary>
        /// This collection is bound to the grid and is the one object the save writes. Before any
        /// category is selected it is an empty new collection, so the save then sends no rows with
        /// code 0.
        /// </summary>
        Cls_FE_Mappature_Dettaglio_Collection FE_Dettaglio = new Cls_FE_Mappature_Dettaglio_Collection();

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            // Salva
            string errore = "";
            // On failure, Salva returns false and puts its message in errore, which is wrapped
            // into the error description below.
            if (Cls_FE_Mappature_Dettaglio.Salva(FE_Dettaglio, CodiceCategoriaCorrente, "", out errore))
            {
                ClsException.GestException(Utility.enumErrore.SalvataggioEffettuato, Utility.enumErrorType.ERRORE);
            }
            else
            {
                errore = Utility.clsErrori.GetErrorDescription(Utility.enumErrore.SalvataggioConErroreDesc, new string[] { errore });
                ClsException.GestException(errore, Utility.enumErrorType.ERRORE, "tlbSalvaEdEsci_Click");
            }
        }

        private void LoadGrigilia(int codScheda)
        {
            this.CodiceCategoriaCorrente = codScheda;

            // The column is looked up by its Name "CampoFE", not by its FieldName
            // "FE_Codice_Campo". Renaming it in InitializeComponent makes this lookup fail.
            GridViewComboBoxColumn myCbCampiFE = (GridViewComboBoxColumn)this.grGrid.Columns["CampoFE"];

            Cls_FE_Campi_Import_Collection campi = Cls_FE_Campi_Import.GetAllCollection();

            // A blank entry with ID 0 is put first, so a row whose FE_Codice_Campo is 0 shows
            // empty and the user can clear a mapping. The property name Descizione matches the
            // column's DisplayMember.
            Cls_FE_Campi_Import nullValue = new Cls_FE_Campi_Import();
            nullValue.ID = 0;
            nullValue.Descizione = "";

            campi.Insert(0, nullValue);


            myCbCampiFE.DataSource = campi;

            // The grid is bound straight to the new collection, replacing the BindingSource set by
            // the designer.
            FE_Dettaglio = Cls_FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli(codScheda);
            this.grGrid.DataSource = FE_Dettaglio;
        }

        private bool LoadComboCategoria()
        {
            try
            {
                TestaCategoria objs = new TestaCategoria(this);
                ddlcategorie.Width = 200;

                ddlcategorie.DisplayMember = "Descrizione";
                ddlcategorie.ValueMember = "Codice";
                // Items show Descrizione and carry Codice as the value read in
                // ddlcategorie_SelectedIndexChanged.
                ddlcategorie.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
                return true;
            }
            catch (Exception Err)
            {
                ClsException.GestException(Err.ToString(), Utility.enumErrorType.ERRORE, "LoadComboCategoria");
                return false;
            }
        }

        private void ddlcategorie_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {

            if (this.ddlcategorie.SelectedValue != null)
            {
                int coment;
                // The value goes through ToString and TryParse, so Codice 12 becomes "12" and then
                // LoadGrigilia(12). A non-numeric value leaves the grid and the current code
                // unchanged.
                if (int.TryParse(this.ddlcategorie.SelectedValue.ToString(), out coment))
                {
                    this.LoadGrigilia(coment);
                }
            }
        }

        private void grGrid_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Only the mapping combo can be edited. For example, a click on "nomeCampoCategoria"
            // is cancelled, and the compare ignores case and spaces.
            if (e.Column.Name.Trim().ToLower() != "CampoFE".Trim().ToLower())
            {
                e.Cancel = true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The grid fills the form below the panel, enters edit mode on click and allows no adding
        /// or deleting of rows.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmImpostazioniFE_XML_Campi));
            GridViewTextBoxColumn gridViewTextBoxColumn1 = new GridViewTextBoxColumn();
            GridViewComboBoxColumn gridViewComboBoxColumn1 = new GridViewComboBoxColumn();
            TableViewDefinition tableViewDefinition1 = new TableViewDefinition();
            this.radMenu = new RadMenu();
            this.btnSalvaEsci = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.radLabel3 = new RadLabel();
            this.ddlcategorie = new RadDropDownList();
            this.grGrid = new VELTADEX_RadGridView();
            this.clsFEMappatureDettaglioCollectionBindingSource = new BindingSource(this.components);
            this.radPanel1 = new RadPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsFEMappatureDettaglioCollectionBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(692, 50);
            this.radMenu.TabIndex = 9;
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "Salva";
            this.btnSalvaEsci.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnSalvaEsci.ToolTipText = "Salva";
            this.btnSalvaEsci.Click += new EventHandler(this.tlbSalvaEdEsci_Click);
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
            this.btnChiudi.Click += new EventHandler(this.tlbEsci_Click);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 22);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(59, 19);
            this.radLabel3.TabIndex = 30;
            this.radLabel3.Text = "Categoria";
            // 
            // ddlcategorie
            // 
            this.ddlcategorie.Location = new System.Drawing.Point(77, 18);
            this.ddlcategorie.Name = "ddlcategorie";
            this.ddlcategorie.Size = new System.Drawing.Size(200, 23);
            this.ddlcategorie.TabIndex = 29;
            this.ddlcategorie.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlcategorie_SelectedIndexChanged);
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnClick;
            this.grGrid.ColumnChooserSortOrder = RadSortOrder.Ascending;
            this.grGrid.Dock = DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 110);
            // 
            // 
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowCellContextMenu = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grGrid.MasterTemplate.ClipboardCutMode = GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "nomeCampoCategoria";
            gridViewTextBoxColumn1.HeaderText = "Campo Categoria";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "nomeCampoCategoria";
            gridViewTextBoxColumn1.Width = 130;
            gridViewComboBoxColumn1.DataType = typeof(int);
            gridViewComboBoxColumn1.DisplayMember = "Descizione";
            gridViewComboBoxColumn1.FieldName = "FE_Codice_Campo";
            gridViewComboBoxColumn1.HeaderText = "Campo XML";
            gridViewComboBoxColumn1.Name = "CampoFE";
            gridViewComboBoxColumn1.ValueMember = "ID";
            gridViewComboBoxColumn1.Width = 532;
            this.grGrid.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewComboBoxColumn1});
            this.grGrid.MasterTemplate.DataSource = this.clsFEMappatureDettaglioCollectionBindingSource;
            this.grGrid.MasterTemplate.EnableFiltering = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowFilteringRow = false;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(692, 257);
            this.grGrid.TabIndex = 3;
            this.grGrid.CellBeginEdit += new GridViewCellCancelEventHandler(this.grGrid_CellBeginEdit);
            // 
            // clsFEMappatureDettaglioCollectionBindingSource
            // 
            this.clsFEMappatureDettaglioCollectionBindingSource.DataSource = typeof(Cls_FE_Mappature_Dettaglio_Collection);
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.ddlcategorie);
            this.radPanel1.Controls.Add(this.radLabel3);
            this.radPanel1.Dock = DockStyle.Top;
            this.radPanel1.Location = new System.Drawing.Point(0, 50);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(692, 60);
            this.radPanel1.TabIndex = 1;
            // 
            // frmImpostazioniFE_XML_Campi
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.radPanel1);
            this.Controls.Add(this.radMenu);
            this.Name = "frmImpostazioniFE_XML_Campi";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Impostazioni categoria - xml";
            this.FormClosed += new FormClosedEventHandler(this.frmImpostazioniOutlook_FormClosed);
            this.Load += new EventHandler(this.frmImpostazioniFE_XML_Campi_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlcategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsFEMappatureDettaglioCollectionBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

    }
}
