/*
 * Shows a read-only grid that summarises document counts per category for the current company
 * code, loaded from ClsAS_LogConservazione. On load the form restores the size last saved for the
 * logged-in user and then binds the grid. When it closes, it saves its size again. The refresh
 * menu item binds the grid again and the close item closes the form. Each step shows a wait cursor
 * while it runs and passes any exception to ClsException.GestException instead of letting it
 * propagate.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public class frm_RiepilogoDatiConservazione : VELTADEX_RadForm
    {
        private IContainer components;
        private RadMenu radMenu;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadGridView grdDatiConservazione;
        private VELTADEX_RadMenuItem btnAggiorna;

        /// <summary>
        /// Keeps the form size per login under the key "FORM_RIEPILOGO_DATI_CONSERVAZIONE": Load
        /// reads it and FormClosed writes it back.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        
        public frm_RiepilogoDatiConservazione()
        {
            InitializeComponent();
            InitializeDesignComponent();
        }

        /// <summary>
        /// Replaces the designer texts of the title and of the refresh item with messages from
        /// GetMsg. The constructor calls it after InitializeComponent because the controls must
        /// exist first. If it fails, the error is logged and the designer texts stay.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("8AE72248-C361-46DA-833A-B81427577BB6");
                btnAggiorna.Text = GetMsg("E59F6452-12F3-4E0B-9D1B-236200CDE71F");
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

        private void frm_RiepilogoDatiConservazione_Load(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                int w, h;
                // A saved size is applied only when one exists, and the form is centred again
                // because resizing after the CenterScreen start position would leave it
                // off-centre; otherwise the designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_RIEPILOGO_DATI_CONSERVAZIONE", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    this.CenterToScreen();
                }

                // Binding shares the try block with the size restore, so an exception from
                // GetRecent skips loading the grid.
                this.BindGridView();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_RiepilogoDatiConservazione_Load");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void frm_RiepilogoDatiConservazione_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the size at closing time so that the next Load reopens the form at the
                // same dimensions.
                rec.SetRecent(ClsFramework.Login, "FORM_RIEPILOGO_DATI_CONSERVAZIONE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_RiepilogoDatiConservazione_FormClosed");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region BindGrid

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbRicarica_Click(object sender, EventArgs e)
        {
            this.BindGridView();
        }

        /// <summary>
        /// Each call creates a new data-access object inside a using block, queries it for
        /// ClsFramework.CodiceDitta and replaces the grid DataSource with the result. Both Load and
        /// the refresh item call it.
        /// </summary>
        private void BindGridView()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                using (var dal = new ClsAS_LogConservazione())
                {
                    grdDatiConservazione.MasterTemplate.AutoGenerateColumns = true;

                    grdDatiConservazione.DataSource = dal.GetAnalisiCategorieNumDocumenti(ClsFramework.CodiceDitta);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "BindGridView");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        /// <summary>
        /// Opens the custom message form modally and returns the choice held in its ret field once
        /// the form has closed.
        /// </summary>
        private static DialogResultBF Show(string messaggio, MessageBoxButtonsBF tipo)
        {
            var msg = new frm_Messaggio_Custom(messaggio, tipo);

            msg.ShowDialog();
            return msg.ret;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frm_RiepilogoDatiConservazione));
            GridViewTextBoxColumn gridViewTextBoxColumn1 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn2 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn3 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn4 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn5 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn6 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn7 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn8 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn9 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn10 = new GridViewTextBoxColumn();
            GridViewTextBoxColumn gridViewTextBoxColumn11 = new GridViewTextBoxColumn();
            SortDescriptor sortDescriptor1 = new SortDescriptor();
            TableViewDefinition tableViewDefinition1 = new TableViewDefinition();
            this.radMenu = new RadMenu();
            this.btnAggiorna = new VELTADEX_RadMenuItem();
            this.btnChiudi = new VELTADEX_RadMenuItem();
            this.grdDatiConservazione = new VELTADEX_RadGridView();
            ((ISupportInitialize)(this.radMenu)).BeginInit();
            ((ISupportInitialize)(this.grdDatiConservazione)).BeginInit();
            ((ISupportInitialize)(this.grdDatiConservazione.MasterTemplate)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new RadItem[] {
            this.btnAggiorna,
            this.btnChiudi});
            this.radMenu.Location = new Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new Size(692, 52);
            this.radMenu.TabIndex = 4;
            // 
            // btnAggiorna
            // 
            this.btnAggiorna.BorderHighlightColor = Color.White;
            this.btnAggiorna.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnAggiorna.Image = ((Image)(resources.GetObject("btnAggiorna.Image")));
            this.btnAggiorna.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiorna.Name = "btnAggiorna";
            this.btnAggiorna.Tag = "Aggiorna";
            this.btnAggiorna.Text = "Aggiorna";
            this.btnAggiorna.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnAggiorna.ToolTipText = "Aggiorna";
            this.btnAggiorna.Click += new EventHandler(this.tlbRicarica_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = Color.White;
            this.btnChiudi.DisplayStyle = DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new EventHandler(this.tlbEsci_Click);
            // 
            // grdDatiConservazione
            // 
            this.grdDatiConservazione.AutoScroll = true;
            this.grdDatiConservazione.BeginEditMode = RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdDatiConservazione.ColumnChooserSortOrder = RadSortOrder.Ascending;
            this.grdDatiConservazione.Cursor = Cursors.Default;
            this.grdDatiConservazione.Dock = DockStyle.Fill;
            this.grdDatiConservazione.ImeMode = ImeMode.NoControl;
            this.grdDatiConservazione.Location = new Point(0, 52);
            // 
            // 
            // 
            this.grdDatiConservazione.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grdDatiConservazione.MasterTemplate.AllowAddNewRow = false;
            this.grdDatiConservazione.MasterTemplate.AllowCellContextMenu = false;
            this.grdDatiConservazione.MasterTemplate.AllowDeleteRow = false;
            this.grdDatiConservazione.MasterTemplate.AllowEditRow = false;
            this.grdDatiConservazione.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grdDatiConservazione.MasterTemplate.ClipboardCutMode = GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "codiceCategoria";
            gridViewTextBoxColumn1.HeaderText = "Cod. Categoria";
            gridViewTextBoxColumn1.Name = "column1";
            gridViewTextBoxColumn1.Width = 113;
            gridViewTextBoxColumn2.FieldName = "descrizioneCategoria";
            gridViewTextBoxColumn2.HeaderText = "Descr. Categoria";
            gridViewTextBoxColumn2.Name = "column2";
            gridViewTextBoxColumn2.Width = 121;
            gridViewTextBoxColumn3.FieldName = "descrTipoDocumento";
            gridViewTextBoxColumn3.HeaderText = "Tipologia Doc. Archiv. Sost.";
            gridViewTextBoxColumn3.Name = "column11";
            gridViewTextBoxColumn3.Width = 183;
            gridViewTextBoxColumn4.FieldName = "totale";
            gridViewTextBoxColumn4.HeaderText = "Doc. Totali Cat.";
            gridViewTextBoxColumn4.Name = "column10";
            gridViewTextBoxColumn4.Width = 114;
            gridViewTextBoxColumn5.FieldName = "documentiConservati";
            gridViewTextBoxColumn5.HeaderText = "Conservati";
            gridViewTextBoxColumn5.Name = "column8";
            gridViewTextBoxColumn5.Width = 89;
            gridViewTextBoxColumn6.FieldName = "documentiFirmati";
            gridViewTextBoxColumn6.HeaderText = "Firmati";
            gridViewTextBoxColumn6.Name = "column3";
            gridViewTextBoxColumn6.Width = 69;
            gridViewTextBoxColumn7.FieldName = "documentiNonFirmati";
            gridViewTextBoxColumn7.HeaderText = "Non firmati";
            gridViewTextBoxColumn7.Name = "column4";
            gridViewTextBoxColumn7.Width = 94;
            gridViewTextBoxColumn8.FieldName = "documentiNonInLotto";
            gridViewTextBoxColumn8.HeaderText = "Non in lotto";
            gridViewTextBoxColumn8.Name = "column5";
            gridViewTextBoxColumn8.Width = 98;
            gridViewTextBoxColumn9.FieldName = "documentiInLottoAperto";
            gridViewTextBoxColumn9.HeaderText = "In lotto aperto";
            gridViewTextBoxColumn9.Name = "column6";
            gridViewTextBoxColumn9.Width = 111;
            gridViewTextBoxColumn10.FieldName = "documentiInLottoChiusi";
            gridViewTextBoxColumn10.HeaderText = "In lotto chiuso";
            gridViewTextBoxColumn10.Name = "column7";
            gridViewTextBoxColumn10.Width = 110;
            gridViewTextBoxColumn11.FieldName = "dataProssimaScadenza";
            gridViewTextBoxColumn11.HeaderText = "Scadenza certificato";
            gridViewTextBoxColumn11.Name = "column9";
            gridViewTextBoxColumn11.Width = 142;
            this.grdDatiConservazione.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3,
            gridViewTextBoxColumn4,
            gridViewTextBoxColumn5,
            gridViewTextBoxColumn6,
            gridViewTextBoxColumn7,
            gridViewTextBoxColumn8,
            gridViewTextBoxColumn9,
            gridViewTextBoxColumn10,
            gridViewTextBoxColumn11});
            this.grdDatiConservazione.MasterTemplate.EnableFiltering = true;
            this.grdDatiConservazione.MasterTemplate.EnableGrouping = false;
            this.grdDatiConservazione.MasterTemplate.MultiSelect = true;
            this.grdDatiConservazione.MasterTemplate.ShowFilteringRow = false;
            this.grdDatiConservazione.MasterTemplate.ShowHeaderCellButtons = true;
            sortDescriptor1.PropertyName = "Seleziona";
            this.grdDatiConservazione.MasterTemplate.SortDescriptors.AddRange(new SortDescriptor[] {
            sortDescriptor1});
            this.grdDatiConservazione.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdDatiConservazione.Name = "grdDatiConservazione";
            this.grdDatiConservazione.RightToLeft = RightToLeft.No;
            this.grdDatiConservazione.ShowHeaderCellButtons = true;
            this.grdDatiConservazione.Size = new Size(692, 315);
            this.grdDatiConservazione.TabIndex = 5;
            // 
            // frm_RiepilogoDatiConservazione
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = Color.Transparent;
            this.ClientSize = new Size(692, 367);
            this.Controls.Add(this.grdDatiConservazione);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_RiepilogoDatiConservazione";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Riepilogo dati conservazione";
            this.FormClosed += new FormClosedEventHandler(this.frm_RiepilogoDatiConservazione_FormClosed);
            this.Load += new EventHandler(this.frm_RiepilogoDatiConservazione_Load);
            ((ISupportInitialize)(this.radMenu)).EndInit();
            ((ISupportInitialize)(this.grdDatiConservazione.MasterTemplate)).EndInit();
            ((ISupportInitialize)(this.grdDatiConservazione)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

    }
}
