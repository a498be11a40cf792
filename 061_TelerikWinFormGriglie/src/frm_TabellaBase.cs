/*
 * Shows the base table headers in the left grid and the fields of the current table in the right
 * grid, both read-only. Loading the form and the Aggiorna item fill the left grid sorted by
 * Descrizione, then refresh the right grid, and every change of the current left row refreshes it
 * again. The Alimenta item opens a modal dialog for the current table's Codice, while the
 * categories dialog opens whatever is selected.
 */
using System;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Structure of the base tables: the tables on the left, the fields of the current one on the right;
    /// from here a table is fed (frm_AlimentaTabellaBase) and linked to categories (frmCategoriaTabBase).
    /// </summary>
    public class frm_TabellaBase : VELTADEX_RadForm
    {
        private RadMenu rdmMenu;
        private VELTADEX_RadMenuItem rdmnuStrumenti;
        private VELTADEX_RadMenuItem btnAlimenta;
        private VELTADEX_RadMenuItem btnCategorie;
        private VELTADEX_RadMenuItem btnAggiorna;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadSplitContainer splitContainer;
        private SplitPanel splitTabelle;
        private SplitPanel splitCampi;
        private VELTADEX_RadGridView grdTabelle;
        private VELTADEX_RadGridView grdCampi;

        public frm_TabellaBase()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.rdmMenu = new RadMenu();
            this.rdmnuStrumenti = new VELTADEX_RadMenuItem { Text = "Strumenti" };
            this.btnAlimenta = new VELTADEX_RadMenuItem { Text = "Alimenta tabella" };
            this.btnCategorie = new VELTADEX_RadMenuItem { Text = "Categorie collegate" };
            this.btnAggiorna = new VELTADEX_RadMenuItem { Text = "Aggiorna" };
            this.btnChiudi = new VELTADEX_RadMenuItem { Text = "Chiudi" };
            this.splitContainer = new RadSplitContainer();
            this.splitTabelle = new SplitPanel();
            this.splitCampi = new SplitPanel();
            this.grdTabelle = new VELTADEX_RadGridView();
            this.grdCampi = new VELTADEX_RadGridView();
            this.SuspendLayout();
            this.rdmMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { this.rdmnuStrumenti });
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnAlimenta, this.btnCategorie, this.btnAggiorna, this.btnChiudi });
            this.rdmMenu.Dock = DockStyle.Top;
            this.grdTabelle.Name = "grdTabelle";
            this.grdTabelle.Dock = DockStyle.Fill;
            this.grdTabelle.ReadOnly = true;
            this.grdTabelle.AllowAddNewRow = false;
            this.grdCampi.Name = "grdCampi";
            this.grdCampi.Dock = DockStyle.Fill;
            this.grdCampi.ReadOnly = true;
            this.grdCampi.AllowAddNewRow = false;
            this.splitTabelle.Controls.Add(this.grdTabelle);
            this.splitCampi.Controls.Add(this.grdCampi);
            this.splitContainer.SplitPanels.Add(this.splitTabelle);
            this.splitContainer.SplitPanels.Add(this.splitCampi);
            this.splitContainer.Dock = DockStyle.Fill;
            this.Controls.Add(this.splitContainer);
            this.Controls.Add(this.rdmMenu);
            this.btnAlimenta.Click += this.btnAlimenta_Click;
            this.btnCategorie.Click += this.btnCategorie_Click;
            this.btnAggiorna.Click += this.btnAggiorna_Click;
            this.btnChiudi.Click += this.btnChiudi_Click;
            this.grdTabelle.CurrentRowChanged += this.grdTabelle_CurrentRowChanged;
            this.Load += this.frm_TabellaBase_Load;
            this.ClientSize = new System.Drawing.Size(1000, 600);
            this.Name = "frm_TabellaBase";
            this.Text = "Struttura tabelle base";
            this.ResumeLayout(false);
        }

        private void frm_TabellaBase_Load(object sender, EventArgs e) { CaricaTabelle(); }

        private void CaricaTabelle()
        {
            try
            {
                // Fields are reloaded right after binding so the right grid follows the row that
                // is current in the new list, or is cleared when the list is empty.
                grdTabelle.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
                CaricaCampi();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CaricaTabelle");
            }
        }

        /// <summary>
        /// Yields null when no row is current or its bound item is not a TestaTabellaBase; both
        /// callers check for that.
        /// </summary>
        private TestaTabellaBase Corrente()
        {
            return grdTabelle.CurrentRow == null ? null : grdTabelle.CurrentRow.DataBoundItem as TestaTabellaBase;
        }

        /// <summary>The fields of the current table, system fields included.</summary>
        private void CaricaCampi()
        {
            TestaTabellaBase tab = Corrente();
            // A table whose Codice has no value clears the grid instead of leaving the previous
            // table's fields on screen.
            grdCampi.DataSource = tab == null || !tab.Codice.HasValue ? null : new ClsTabellaBase(this).GetListaCampiTabellaByCodice(tab.Codice.Value);
        }

        private void grdTabelle_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e) { CaricaCampi(); }

        private void btnAlimenta_Click(object sender, EventArgs e)
        {
            TestaTabellaBase tab = Corrente();
            // Without a selected table that has a Codice, the item silently does nothing.
            if (tab == null || !tab.Codice.HasValue) return;
            using (frm_AlimentaTabellaBase frm = new frm_AlimentaTabellaBase(tab.Codice.Value)) frm.ShowDialog(this);
        }

        private void btnCategorie_Click(object sender, EventArgs e)
        {
            using (frmCategoriaTabBase frm = new frmCategoriaTabBase()) frm.ShowDialog(this);
        }

        private void btnAggiorna_Click(object sender, EventArgs e) { CaricaTabelle(); }

        private void btnChiudi_Click(object sender, EventArgs e) { this.Close(); }
    }
}
