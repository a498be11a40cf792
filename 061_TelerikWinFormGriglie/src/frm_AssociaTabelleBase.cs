/*
 * Base-table headers load into a grid whose second column is a combo of visible business objects,
 * and saving writes back only the rows whose object code differs from the header stored in the
 * database. Carica binds the combo's list before the grid rows, so each row's stored code can find
 * a matching item when it is shown. Annulla and the return from the Campi dialog both call Carica,
 * which drops any unsaved grid edits.
 */
using System;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Links each base table to an object of the ERP (its CodiceOggettoBus): one row per table, the
    /// object chosen from the ERP's objects; Salva writes the changed rows. The fields of one table are
    /// linked in frm_TabelleBaseOggetti ("Campi").
    /// </summary>
    public class frm_AssociaTabelleBase : VELTADEX_RadForm
    {
        private RadMenu rdmMenu;
        private VELTADEX_RadMenuItem rdmnuFile;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnAnnulla;
        private VELTADEX_RadMenuItem btnCampi;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadGridView grdTabelle;

        public frm_AssociaTabelleBase()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.rdmMenu = new RadMenu();
            this.rdmnuFile = new VELTADEX_RadMenuItem { Text = "File" };
            this.btnSalva = new VELTADEX_RadMenuItem { Text = "Salva" };
            this.btnAnnulla = new VELTADEX_RadMenuItem { Text = "Annulla" };
            this.btnCampi = new VELTADEX_RadMenuItem { Text = "Campi" };
            this.btnChiudi = new VELTADEX_RadMenuItem { Text = "Chiudi" };
            this.grdTabelle = new VELTADEX_RadGridView();
            this.SuspendLayout();
            this.rdmMenu.Items.AddRange(new Telerik.WinControls.RadItem[] { this.rdmnuFile });
            this.rdmnuFile.Items.AddRange(new Telerik.WinControls.RadItem[] { this.btnSalva, this.btnAnnulla, this.btnCampi, this.btnChiudi });
            this.rdmMenu.Dock = DockStyle.Top;
            this.grdTabelle.Name = "grdTabelle";
            this.grdTabelle.Dock = DockStyle.Fill;
            this.grdTabelle.AllowAddNewRow = false;
            this.grdTabelle.AllowDeleteRow = false;
            this.grdTabelle.AutoGenerateColumns = false;
            GridViewTextBoxColumn colDescrizione = new GridViewTextBoxColumn { Name = "Descrizione", FieldName = "Descrizione", HeaderText = "Tabella base", ReadOnly = true, Width = 300 };
            GridViewComboBoxColumn colOggetto = new GridViewComboBoxColumn { Name = "CodiceOggettoBus", FieldName = "CodiceOggettoBus", HeaderText = "Oggetto gestionale", Width = 300, DisplayMember = "Descrizione", ValueMember = "Codice" };
            this.grdTabelle.Columns.Add(colDescrizione);
            this.grdTabelle.Columns.Add(colOggetto);
            this.Controls.Add(this.grdTabelle);
            this.Controls.Add(this.rdmMenu);
            this.btnSalva.Click += this.btnSalva_Click;
            this.btnAnnulla.Click += this.btnAnnulla_Click;
            this.btnCampi.Click += this.btnCampi_Click;
            this.btnChiudi.Click += this.btnChiudi_Click;
            this.Load += this.frm_AssociaTabelleBase_Load;
            this.ClientSize = new System.Drawing.Size(700, 500);
            this.Name = "frm_AssociaTabelleBase";
            this.Text = "Associazione tabelle base";
            this.ResumeLayout(false);
        }

        private void frm_AssociaTabelleBase_Load(object sender, EventArgs e) { Carica(); }

        private void Carica()
        {
            try
            {
                ((GridViewComboBoxColumn)grdTabelle.Columns["CodiceOggettoBus"]).DataSource = ClsBusOggetti.GetAllVisibleForCombo(true);
                // Rows are ordered by description. The combo column's DataSource is set first.
                grdTabelle.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Carica");
            }
        }

        /// <summary>Each table whose object changed is written (header of the table).</summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                // EndEdit commits a cell still being edited, so a combo choice left open is
                // included in the loop.
                grdTabelle.EndEdit();
                foreach (GridViewRowInfo row in grdTabelle.Rows)
                {
                    TestaTabellaBase tab = row.DataBoundItem as TestaTabellaBase;
                    // Rows with no bound header or no code are skipped.
                    if (tab == null || !tab.Codice.HasValue) continue;
                    clsTabelle testata = clsTabelle.GetByPKStatic(tab.Codice.Value);
                    string oggetto = tab.CodiceOggettoBus ?? "";
                    // Null and empty codes count as equal. For example, a stored null and a grid
                    // value of "" both become "", so the row is not written.
                    if (testata == null || (testata.CodiceOggettoBus ?? "") == oggetto) continue;
                    testata.CodiceOggettoBus = oggetto;
                    testata.Update();
                }
                // This message also appears when no row changed. An exception stops the loop, and
                // the rows updated before it stay saved.
                ClsException.GestException(enumErrore.SALVATAGGIO_RIUSCITO, enumErrorType.INFORMAZIONE);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e) { Carica(); }

        private void btnCampi_Click(object sender, EventArgs e)
        {
            using (frm_TabelleBaseOggetti frm = new frm_TabelleBaseOggetti()) frm.ShowDialog(this);
            // Reloading after the dialog closes shows any changes made there.
            Carica();
        }

        private void btnChiudi_Click(object sender, EventArgs e) { this.Close(); }
    }
}
