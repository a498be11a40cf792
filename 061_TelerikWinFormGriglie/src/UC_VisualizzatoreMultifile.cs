/*
 * Shows one base table's records in a grid, with a leading tick column that starts ticked where
 * the document has a non-cancelled association for this table. A filter box narrows the rows to
 * those whose text columns contain the typed text, and it raises OpenFilter when it gets focus.
 * The AssociazioneMultifile getter turns the ticks back into associations: existing ones keep
 * their object with Cancella set from the tick, ticked rows with no association get a new one, and
 * associations matching no row are appended unchanged. The constructor needs InitializeComponent
 * before Carica, because Carica fills the label and the grid.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// One base table of a multi-file association (frmAssociazioneMultiplaEspansa): its records with a
    /// tick for those linked to the document, a filter box, and the document's associations for this
    /// table as the ticks stand (new ones added, unticked ones marked Cancella).
    /// </summary>
    public class UC_VisualizzatoreMultifile : VELTADEX_UserControl
    {
        /// <summary>A value the table presets: it must be ticked (idBus is its record).</summary>
        public class ValorePredefinito
        {
            public string Valore;
            public int idBus;
        }

        private const string COL_SELEZIONATO = "Selezionato";

        public readonly int idCodTabellaBase;
        /// <summary>Preset values of the table; null when it has none.</summary>
        public List<ValorePredefinito> ElencoPredefiniti;
        public event EventHandler OpenFilter;

        private readonly ClsDocumento docCorrente;
        private readonly bool bVisualizza;
        private string nomeChiave;
        private DataTable dtRecord;

        private RadLabel lblTabella;
        private RadTextBox txtFiltro;
        private VELTADEX_RadGridView grdRecord;

        public UC_VisualizzatoreMultifile(ClsDocumento doc, Form form, bool sdk, int codTabellaBase, bool visualizza)
        {
            docCorrente = doc;
            idCodTabellaBase = codTabellaBase;
            bVisualizza = visualizza;
            InitializeComponent();
            Carica();
        }

        private void InitializeComponent()
        {
            this.lblTabella = new RadLabel { Dock = DockStyle.Top };
            this.txtFiltro = new RadTextBox { Name = "txtFiltro", Dock = DockStyle.Top, NullText = "Filtro" };
            this.grdRecord = new VELTADEX_RadGridView { Name = "grdRecord", Dock = DockStyle.Fill, AllowAddNewRow = false, AllowDeleteRow = false };
            this.Controls.Add(this.grdRecord);
            this.Controls.Add(this.txtFiltro);
            this.Controls.Add(this.lblTabella);
            this.Height = 220;
            this.txtFiltro.Enter += this.txtFiltro_Enter;
            this.txtFiltro.TextChanged += this.txtFiltro_TextChanged;
            this.grdRecord.CellBeginEdit += this.grdRecord_CellBeginEdit;
        }

        /// <summary>The records of the table; those the document is linked to come ticked.</summary>
        private void Carica()
        {
            try
            {
                ClsTabellaBase tb = new ClsTabellaBase(idCodTabellaBase);
                lblTabella.Text = tb.TestataTB == null ? "" : tb.TestataTB.Descrizione;
                CorpoTabellaBase chiave = ClsTabellaBase.GetCampo_Autoinc(idCodTabellaBase);
                dtRecord = tb.GetTabellaBase(false, new List<ClsFiltroGenerico>()) ?? new DataTable();
                // The key is the auto-increment field if the table has that column, otherwise the
                // first column, or null for a table with no columns; a null key leaves every row
                // unticked.
                nomeChiave = chiave != null && dtRecord.Columns.Contains(chiave.Nome) ? chiave.Nome : (dtRecord.Columns.Count > 0 ? dtRecord.Columns[0].ColumnName : null);
                // The tick column is added after the key is chosen, so the first-column fallback
                // never picks it; SetOrdinal(0) shows it first.
                dtRecord.Columns.Add(COL_SELEZIONATO, typeof(bool)).SetOrdinal(0);
                // Keys are trimmed on both sides, so an association value "12 " matches a record
                // key "12".
                List<string> collegati = (docCorrente.AssociazioneMultifile ?? new ClsMultiFile_Associazione_Collection())
                    .Where(a => a.CodiceTabBase == idCodTabellaBase && !a.Cancella).Select(a => a.ValoreKeyTabBase.Trim()).ToList();
                foreach (DataRow r in dtRecord.Rows)
                    r[COL_SELEZIONATO] = nomeChiave != null && collegati.Contains(Convert.ToString(r[nomeChiave]).Trim());
                grdRecord.DataSource = dtRecord;
            }
            catch (Exception ex)
            {
                // On failure the error is reported and the control stays as far as it got,
                // possibly with an unbound grid.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Carica");
            }
        }

        private void grdRecord_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Only the tick cell can be edited, and nothing at all when bVisualizza is set.
            e.Cancel = bVisualizza || e.Column == null || e.Column.Name != COL_SELEZIONATO;
        }

        private void txtFiltro_Enter(object sender, EventArgs e)
        {
            OpenFilter?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Shows the records whose text columns contain the filter.</summary>
        private void txtFiltro_TextChanged(object sender, EventArgs e)
        {
            if (dtRecord == null) return;
            // Doubling quotes and bracketing [, % and * makes them match literally, so "50%"
            // becomes "50[%]".
            string f = txtFiltro.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]");
            // With columns Nome and Citta and the text "ro" this gives "[Nome] LIKE '%ro%' OR
            // [Citta] LIKE '%ro%'"; with no string columns Join yields "" and every row shows.
            dtRecord.DefaultView.RowFilter = f.Length == 0 ? "" : string.Join(" OR ",
                dtRecord.Columns.Cast<DataColumn>().Where(c => c.DataType == typeof(string)).Select(c => "[" + c.ColumnName + "] LIKE '%" + f + "%'"));
        }

        /// <summary>Closes the filter: all the records again.</summary>
        public void ChiudiFiltro()
        {
            // Setting Text raises TextChanged, which clears the RowFilter.
            txtFiltro.Text = "";
        }

        /// <summary>The document's associations with this table as the ticks stand.</summary>
        public ClsMultiFile_Associazione_Collection AssociazioneMultifile
        {
            get
            {
                // Commits a tick still held in the editor, so the row values below include it.
                grdRecord.EndEdit();
                ClsMultiFile_Associazione_Collection ret = new ClsMultiFile_Associazione_Collection();
                List<ClsMultiFile_Associazione> esistenti = (docCorrente.AssociazioneMultifile ?? new ClsMultiFile_Associazione_Collection())
                    .Where(a => a.CodiceTabBase == idCodTabellaBase).ToList();
                if (dtRecord == null || nomeChiave == null) { ret.AddRange(esistenti); return ret; }
                foreach (DataRow r in dtRecord.Rows)
                {
                    string valore = Convert.ToString(r[nomeChiave]).Trim();
                    // A DBNull tick counts as unticked.
                    bool sel = r[COL_SELEZIONATO] is bool && (bool)r[COL_SELEZIONATO];
                    ClsMultiFile_Associazione a = esistenti.FirstOrDefault(x => x.ValoreKeyTabBase.Trim() == valore);
                    // Removing the match stops a second row with the same key from reusing it;
                    // that row would instead get a new association if ticked.
                    if (a != null) { a.Cancella = !sel; ret.Add(a); esistenti.Remove(a); }
                    else if (sel)
                        ret.Add(new ClsMultiFile_Associazione
                        {
                            CodiceCategoria = docCorrente.IdCategoria.GetValueOrDefault(),
                            CodCampoCategoria = docCorrente.IdDocumento.GetValueOrDefault(),
                            CodiceDittaCategoria = ClsFramework.CodiceDitta,
                            CodiceTabBase = idCodTabellaBase,
                            CodiceDittaTabBase = ClsFramework.CodiceDitta,
                            ValoreKeyTabBase = valore
                        });
                }
                // Associations whose key matches no row, such as a record no longer in the table,
                // are kept with their current Cancella.
                ret.AddRange(esistenti);
                return ret;
            }
        }
    }
}
