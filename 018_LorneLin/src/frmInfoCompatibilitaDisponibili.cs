/*
 * Shows a DataTable in a grid that fills the form and cannot be edited or extended. The form
 * builds its controls in the constructor, and the title depends on whether the rows are an update
 * log.
 */
using System;
using System.Data;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;

using Telerik.WinControls.UI;

namespace LorneLin
{
    /// <summary>
    /// Read-only list that frmImpostazioniConnessioni opens: the compatible integrations
    /// (GetElencoCompatibilita) or, with bLogAggiornamento, the integration's update log.
    /// </summary>
    public partial class frmInfoCompatibilitaDisponibili : VELTADEX_RadForm
    {
        private RadGridView grdElenco;

        /// <summary>
        /// With no flag given, this constructor passes false, so the form takes the
        /// compatible-integrations title.
        /// </summary>
        public frmInfoCompatibilitaDisponibili(DataTable dtElenco) : this(dtElenco, false)
        {
        }

        public frmInfoCompatibilitaDisponibili(DataTable dtElenco, bool bLogAggiornamento)
        {
            this.grdElenco = new RadGridView();
            this.grdElenco.Dock = DockStyle.Fill;
            this.grdElenco.ReadOnly = true;
            this.grdElenco.AllowAddNewRow = false;
            this.grdElenco.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.Controls.Add(this.grdElenco);
            this.Text = bLogAggiornamento ? "Log aggiornamento integrazione" : "Integrazioni compatibili disponibili";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Size = new System.Drawing.Size(700, 400);
            // Setting the source last builds the columns from the table and fills the grid's
            // width.
            this.grdElenco.DataSource = dtElenco;
        }

    }
}
