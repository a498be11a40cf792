/*
 * Loads e-invoice records into a read-only, multi-select grid, using the filters passed to the
 * constructor or, when none were passed, those set in the filter panel. The form's Load event runs
 * the first load. The note, SDI and company actions open a modal dialog and then reload the grid,
 * so changes made there appear. The notifications action does not reload. filtriFe is shared
 * state: a filter change from the panel overwrites the constructor's list, and every later reload
 * uses it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using TelerikWinFormGriglie.FatturaElettronica;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Console of the e-invoices: the filter panel (UC_FE_FiltroConsolle) above, the invoices it finds in
    /// the grid, and the actions on the current or ticked rows: notifications, note, SDI state update,
    /// change of the invoicing company.
    /// </summary>
    public class frm_FE_Consolle : VELTADEX_RadForm
    {
        /// <summary>
        /// Null means the panel's filters are read on each load. A non-null list takes priority
        /// over whatever the panel shows.
        /// </summary>
        private List<ClsFiltroFatturaElettronica> filtriFe;

        private RadMenu rdmMenu;
        private VELTADEX_RadMenuItem rdmnuStrumenti;
        private VELTADEX_RadMenuItem btnAggiorna;
        private VELTADEX_RadMenuItem btnNotifiche;
        private VELTADEX_RadMenuItem btnNote;
        private VELTADEX_RadMenuItem btnAggiornaStatoSDI;
        private VELTADEX_RadMenuItem btnCambioDitta;
        private VELTADEX_RadMenuItem btnChiudi;
        private UC_FE_FiltroConsolle ucFiltro;
        private VELTADEX_RadGridView grdConsolle;

        public frm_FE_Consolle() : this(null) { }

        public frm_FE_Consolle(List<ClsFiltroFatturaElettronica> filtri)
        {
            filtriFe = filtri;
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.rdmMenu = new RadMenu();
            this.rdmnuStrumenti = new VELTADEX_RadMenuItem { Text = "Strumenti" };
            this.btnAggiorna = new VELTADEX_RadMenuItem { Text = "Aggiorna" };
            this.btnNotifiche = new VELTADEX_RadMenuItem { Text = "Notifiche" };
            this.btnNote = new VELTADEX_RadMenuItem { Text = "Note" };
            this.btnAggiornaStatoSDI = new VELTADEX_RadMenuItem { Text = "Aggiorna stato SDI" };
            this.btnCambioDitta = new VELTADEX_RadMenuItem { Text = "Cambio ditta" };
            this.btnChiudi = new VELTADEX_RadMenuItem { Text = "Chiudi" };
            this.ucFiltro = new UC_FE_FiltroConsolle();
            this.grdConsolle = new VELTADEX_RadGridView();
            this.SuspendLayout();
            this.rdmMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { this.rdmnuStrumenti });
            this.rdmnuStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnAggiorna, this.btnNotifiche, this.btnNote, this.btnAggiornaStatoSDI, this.btnCambioDitta, this.btnChiudi });
            this.rdmMenu.Dock = DockStyle.Top;
            this.ucFiltro.Name = "ucFiltro";
            this.ucFiltro.Dock = DockStyle.Top;
            this.ucFiltro.Height = 160;
            this.grdConsolle.Name = "grdConsolle";
            this.grdConsolle.Dock = DockStyle.Fill;
            this.grdConsolle.ReadOnly = true;
            this.grdConsolle.AllowAddNewRow = false;
            this.grdConsolle.MultiSelect = true;
            this.Controls.Add(this.grdConsolle);
            this.Controls.Add(this.ucFiltro);
            this.Controls.Add(this.rdmMenu);
            this.btnAggiorna.Click += this.btnAggiorna_Click;
            this.btnNotifiche.Click += this.btnNotifiche_Click;
            this.btnNote.Click += this.btnNote_Click;
            this.btnAggiornaStatoSDI.Click += this.btnAggiornaStatoSDI_Click;
            this.btnCambioDitta.Click += this.btnCambioDitta_Click;
            this.btnChiudi.Click += this.btnChiudi_Click;
            this.ucFiltro.currentFilterChanged += this.ucFiltro_currentFilterChanged;
            this.grdConsolle.CellDoubleClick += this.grdConsolle_CellDoubleClick;
            this.Load += this.frm_FE_Consolle_Load;
            this.ClientSize = new System.Drawing.Size(1100, 700);
            this.Name = "frm_FE_Consolle";
            this.Text = "Console fatturazione elettronica";
            this.ResumeLayout(false);
        }

        private void frm_FE_Consolle_Load(object sender, EventArgs e)
        {
            Carica();
        }

        /// <summary>The invoices that the filters (the caller's, or the panel's) select.</summary>
        private void Carica()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                List<ClsFiltroFatturaElettronica> filtri = filtriFe ?? ucFiltro.GetFiltriImpostati();
                grdConsolle.DataSource = ClsFE_Consolle.GetAllCollection(null, filtri);
            }
            catch (Exception ex)
            {
                // When loading throws, the assignment is skipped, so the grid keeps its previous
                // rows.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Carica");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void ucFiltro_currentFilterChanged(object sender, EventArgs e)
        {
            ChangedFilterEventArgs args = e as ChangedFilterEventArgs;
            // Either way filtriFe is replaced, so a later Aggiorna click reuses this filter
            // instead of the constructor's.
            filtriFe = args != null ? args.NewValue : ucFiltro.GetFiltriImpostati();
            Carica();
        }

        private ClsFE_Consolle Corrente()
        {
            // Returns null with no current row, or when the row is not bound to a ClsFE_Consolle;
            // callers then do nothing.
            return grdConsolle.CurrentRow == null ? null : grdConsolle.CurrentRow.DataBoundItem as ClsFE_Consolle;
        }

        private void btnAggiorna_Click(object sender, EventArgs e) { Carica(); }

        private void btnNotifiche_Click(object sender, EventArgs e)
        {
            ClsFE_Consolle fe = Corrente();
            if (fe == null) return;
            using (frm_FE_Notifiche frm = new frm_FE_Notifiche(fe)) frm.ShowDialog(this);
        }

        /// <summary>
        /// Double-clicking a cell opens the same notifications dialog for the current row.
        /// </summary>
        private void grdConsolle_CellDoubleClick(object sender, GridViewCellEventArgs e) { btnNotifiche_Click(sender, e); }

        private void btnNote_Click(object sender, EventArgs e)
        {
            ClsFE_Consolle fe = Corrente();
            if (fe == null) return;
            using (frm_FE_Consolle_EditNote frm = new frm_FE_Consolle_EditNote(fe)) frm.ShowDialog(this);
            // Reloads after the dialog closes, even if the user cancelled, so an edited note shows
            // in the grid.
            Carica();
        }

        private void btnAggiornaStatoSDI_Click(object sender, EventArgs e)
        {
            // Needs no row: the SDI update dialog opens whatever is selected.
            using (frm_FE_AggiornaStatoSDI frm = new frm_FE_AggiornaStatoSDI()) frm.ShowDialog(this);
            Carica();
        }

        /// <summary>The selected invoices (or the current one) move to another invoicing company.</summary>
        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
            // Rows without ID_Record are skipped. For example, three selected rows where one has
            // no id give a list of two ids.
            List<int> elenco = grdConsolle.SelectedRows.Select(r => r.DataBoundItem as ClsFE_Consolle)
                .Where(fe => fe != null && fe.ID_Record.HasValue).Select(fe => fe.ID_Record.Value).ToList();
            // When no selected row has an id, no dialog opens and the grid is not reloaded.
            if (elenco.Count == 0) return;
            using (frm_FE_CambioDittaImpInf frm = new frm_FE_CambioDittaImpInf(elenco)) frm.ShowDialog(this);
            Carica();
        }

        private void btnChiudi_Click(object sender, EventArgs e) { this.Close(); }
    }
}
