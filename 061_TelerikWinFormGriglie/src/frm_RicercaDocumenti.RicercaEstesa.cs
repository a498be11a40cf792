using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// The extended search rows (saved searches list, header, rows drawn from the row models, moved
    /// and removed) and the result views (list, icons, details) with their ordering.
    /// </summary>
    public partial class frm_RicercaDocumenti
    {
        #region Ricerca estesa

        /// <summary>The AND/OR choice, the kinds of row (metadata, system field, categories), the metadata whose type
        /// gives a row its operators, and the saved searches; the first one is loaded.</summary>
        private void LoadRicercaEstesa()
        {
            TipofiltroRiga.Clear();
            TipofiltroRiga.Add("M", "Metadato");
            TipofiltroRiga.Add("S", "Campo di sistema");
            TipofiltroRiga.Add("C", "Categorie");
            collMetadati = new ClsMetadato().GetAllCollection();
            ddlTipoFiltro.Items.Clear();
            ddlTipoFiltro.Items.Add(new RadListDataItem("AND", "AND"));
            ddlTipoFiltro.Items.Add(new RadListDataItem("OR", "OR"));
            ddlTipoFiltro.SelectedIndex = 0;
            bAttivaCaricamento = false;
            LoadDll();
            bAttivaCaricamento = true;
            ddlRicerche_SelectedIndexChanged(this, null);
        }

        /// <summary>Fills the list of saved searches.</summary>
        private void LoadDll()
        {
            ddlRicerche.DataSource = null;
            ddlRicerche.DisplayMember = "Descrizione";
            ddlRicerche.ValueMember = "IdTestataRicerca";
            ddlRicerche.DataSource = ClsRicercaTestata.GetAllCollection();
        }

        /// <summary>Removes the drawn rows (the controls named prefix + progressive) and starts again from the first row.</summary>
        private void RimuoviControlli()
        {
            for (int i = radPanel3.Controls.Count - 1; i >= 0; i--)
            {
                Control c = radPanel3.Controls[i];
                if (GetProgressivo(c) > -1) radPanel3.Controls.RemoveAt(i);
            }
            numerofiltri = 0;
            iWidthFiltro = this.chkFiltro.Location.Y;
        }

        /// <summary>The search's own settings into the header controls.</summary>
        private void VisualizzaRicercaTestata()
        {
            if (ricercaCorrente == null) return;
            chkVisualizzaVersioni.Checked = ricercaCorrente.VisualizzaRevisioni;
            ckScaduti.Checked = ricercaCorrente.VisualizzaScaduti;
            ckFirmati.Checked = ricercaCorrente.VisualizzaFirmati;
            ckNonFirmati.Checked = ricercaCorrente.VisualizzaNonFirmati;
            if (!string.IsNullOrEmpty(ricercaCorrente.TipoQuery)) ddlTipoFiltro.SelectedValue = ricercaCorrente.TipoQuery;
            txtQuery.Text = ricercaCorrente.CodificaQuery;
        }

        /// <summary>One drawn row per filter row, one under the other.</summary>
        private void VisualizzaRicercaDettaglio()
        {
            RimuoviControlli();
            if (filtro == null) return;
            bAttivaEventi = false;
            radPanel3.SuspendLayout();
            foreach (ClsRicercaDettaglio item in filtro)
            {
                numerofiltri = numerofiltri + 1;
                CreaRiga(item);
                iWidthFiltro += 5 + AltezzaRiga(item) - 5;
            }
            radPanel3.ResumeLayout();
            bAttivaEventi = true;
        }

        private int AltezzaRiga(ClsRicercaDettaglio item)
        {
            return item.Tipo == "C" ? this.lvCategorie.Height + 5 + 5 + this.chkFiltro.Height : this.chkFiltro.Height + 5;
        }

        /// <summary>
        /// Draws one row again after its kind, field or metadata changed. A row that becomes (bCorr) or stops
        /// being (bPrec) a category row grows or shrinks by the category list, and the rows below follow.
        /// </summary>
        private void VisualizzaRiga(ClsRicercaDettaglio curRiga, bool bPrec, bool bCorr, int y)
        {
            if (curRiga == null) return;
            Control chk = radPanel3.Controls[CTL_CHK_FILTRO + curRiga.IdProgressivo];
            int yRiga = y >= 0 ? y : (chk != null ? chk.Location.Y : iWidthFiltro);
            for (int i = radPanel3.Controls.Count - 1; i >= 0; i--)
                if (GetProgressivo(radPanel3.Controls[i]) == curRiga.IdProgressivo) radPanel3.Controls.RemoveAt(i);

            int yFine = iWidthFiltro, nFiltri = numerofiltri;
            bAttivaEventi = false;
            iWidthFiltro = yRiga;
            numerofiltri = filtro.IndexOf(curRiga) + 1;
            CreaRiga(curRiga);
            iWidthFiltro = yFine;
            numerofiltri = nFiltri;
            bAttivaEventi = true;

            int delta = this.lvCategorie.Height + 5;
            if (bPrec && !bCorr) Sposta(curRiga.IdProgressivo.GetValueOrDefault(), true, false, delta);
            else if (bCorr && !bPrec) Sposta(curRiga.IdProgressivo.GetValueOrDefault(), false, true, delta);
        }

        /// <summary>Moves the rows after idprogr up (bSu) or down (bGiu) by ySposta, and the place of the next new row with them.</summary>
        private void Sposta(int idprogr, bool bSu, bool bGiu, int ySposta)
        {
            int d = bSu ? -ySposta : (bGiu ? ySposta : 0);
            if (d == 0) return;
            foreach (Control c in radPanel3.Controls)
                if (GetProgressivo(c) > idprogr) c.Top += d;
            iWidthFiltro += d;
        }

        #endregion

        #region Viste risultati

        private void btnListViewMenu_Click(object sender, EventArgs e) { ImpostaVista(true, ListViewType.ListView); }
        private void btnIconViewMenu_Click(object sender, EventArgs e) { ImpostaVista(true, ListViewType.IconsView); }
        private void btnDetailsViewMenu_Click(object sender, EventArgs e) { ImpostaVista(false, ListViewType.DetailsView); }

        /// <summary>List and icons show the list view, details the grid; the last search is shown again in it.</summary>
        private void ImpostaVista(bool listView, ListViewType tipo)
        {
            isListView = listView;
            rlwRicercaRet.ViewType = tipo;
            rlwRicercaRet.Visible = listView;
            grdRisulati.Visible = !listView;
            lv_ViewTypeChanged(this, EventArgs.Empty);
            AggiornaRicerca();
        }

        /// <summary>Icons get room for their picture, the list one line per document.</summary>
        private void lv_ViewTypeChanged(object sender, EventArgs e)
        {
            if (rlwRicercaRet.ViewType == ListViewType.IconsView)
                rlwRicercaRet.ItemSize = new Size(120, 120);
            else
                rlwRicercaRet.ItemSize = new Size(300, 24);
        }

        /// <summary>Orders the visible view by the chosen field.</summary>
        private void cmbOrdinamentoListView_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                rlwRicercaRet.SortDescriptors.Clear();
                grdRisulati.SortDescriptors.Clear();
                if (cmbOrdinamentoListView.SelectedValue == null || cmbOrdinamentoListView.SelectedValue.ToString() == "-") return;
                SortDescriptor sd = new SortDescriptor(cmbOrdinamentoListView.SelectedValue.ToString(), ListSortDirection.Ascending);
                if (rlwRicercaRet.Visible) { rlwRicercaRet.EnableSorting = true; rlwRicercaRet.SortDescriptors.Add(sd); }
                if (grdRisulati.Visible) grdRisulati.SortDescriptors.Add(sd);
            }
            catch (Exception x)
            {
                ClsException.GestException(x.ToString(), enumErrorType.ERRORE, "cmbOrdinamentoListView_SelectedIndexChanged");
            }
        }

        #endregion
    }
}
