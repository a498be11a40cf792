/*
 * A popup form shows a grid of allowed values for one field and returns the one the user picks
 * through ValoreSelezionato. Each constructor fills the grid differently: straight from a given
 * DataTable, from the distinct values of one category column, or from base-table association
 * records. On Load the form moves to the coordinates passed in, but if a size was saved for the
 * current login it takes that size and recenters instead. Closing the form saves its size under
 * the same key. Double-clicking a cell or pressing Salva sets the result and closes the form,
 * while Chiudi clears the result.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.Drawing;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frm_SelezionaValoreCampo : VELTADEX_RadForm
    {
        /// <summary>
        /// Coordinates are kept from the constructor until Load, where they are applied to
        /// Location.
        /// </summary>
        private int LocationX;
        private int LocationY;

        /// <summary>
        /// Reads and writes the form size per login under a fixed key, shared by Load and
        /// FormClosed.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// The caller reads this after the form closes; it stays an empty string when the user
        /// cancels or no cell value could be read.
        /// </summary>
        public String ValoreSelezionato = "";

        public frm_SelezionaValoreCampo(System.Data.DataTable dtValoriAmmessi, int _LocationX, int _LocationY)
        {
            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;

                InitializeComponent();
                InitializeDesignComponent();
                string tabella = dtValoriAmmessi.TableName;
                this.grdSelezionaCampo.DataSource = dtValoriAmmessi;
            }
            catch (Exception err)
            {
                // Errors are reported and the form is still built, possibly with an unbound grid.
                ClsException.GestException(err, enumErrorType.ERRORE, ".ctor");
            }
        }

        public frm_SelezionaValoreCampo(ValoriCorpoDocumento valoriCampo, int _LocationX, int _LocationY, List<ClsFiltroGenerico> filtro)
        {
            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;

                DataTable dtValoriAmmessi = new DataTable();

                InitializeComponent();
                InitializeDesignComponent();

                string nomeColonna = String.Empty;

                ClsCategoria catDoc = new ClsCategoria(this);

                // The category is loaded by its code before its records are queried below.
                catDoc.ValorizzaClasseCategoriaByCodice(valoriCampo.CorpoCat.CodCategoria.Value);

                dtValoriAmmessi = catDoc.GetRecordCategoria(false, 0, filtro, " AND ", null, "[" + valoriCampo.CorpoCat.Nome + "]");

                // A null result leaves the grid unbound.
                if (dtValoriAmmessi != null)
                {
                    nomeColonna = valoriCampo.CorpoCat.Nome;

                    // Fields of type "D" are treated as dates and sorted newest first; every other
                    // type sorts ascending.
                    if (valoriCampo.CorpoCat.Tipo.Equals("D"))
                        dtValoriAmmessi.DefaultView.Sort = nomeColonna + " DESC";
                    else
                        dtValoriAmmessi.DefaultView.Sort = nomeColonna + " ASC";

                    dtValoriAmmessi.Columns[0].Caption = valoriCampo.CorpoCat.Descrizione;

                    // ToTable(true, ...) keeps one copy of each value in the view's sort order, so
                    // column values 3, 1, 3 sorted ASC show as 1, 3.
                    this.grdSelezionaCampo.DataSource = dtValoriAmmessi.DefaultView.ToTable(true, nomeColonna);

                    // This is set after binding, once the grid has created the column named after
                    // the field.
                    if (valoriCampo.CorpoCat.Tipo.Equals("D"))
                        this.grdSelezionaCampo.Columns[nomeColonna].FormatString = "{0:dd/MM/yyyy}";
                }
            }
            catch (Exception err)
            {
                ClsException.GestException(err, enumErrorType.ERRORE, ".ctor");
            }

        }

        public frm_SelezionaValoreCampo(CorpoTabellaBase valoriTabBase, int _LocationX, int _LocationY, List<ClsFiltroGenerico> lstFiltro, int IdCategoria, int IdDocumento, Guid KeyDinanamica, string statoDocumento)
        {
            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;

                DataTable dtValoriAmmessi = new DataTable();

                InitializeComponent();
                InitializeDesignComponent();

                string nomeColonna = String.Empty;

                ClsTabellaBase tabBase = new ClsTabellaBase(null);

                tabBase.ValorizzaClasseTabellaByCodice(valoriTabBase.CodTabella);

                string[] colonna = new string[1] { valoriTabBase.Nome };

                // Unlike the category constructor, the rows are bound as returned, so duplicates
                // are kept.
                dtValoriAmmessi = tabBase.GetTabellaBaseAssociazione(0, lstFiltro, " AND ", IdCategoria, IdDocumento, valoriTabBase.Nome, KeyDinanamica, statoDocumento, false);

                if (dtValoriAmmessi != null)
                {
                    nomeColonna = valoriTabBase.Nome;

                    // Only date fields get a sort, newest first; it is set on DefaultView, which
                    // is what a bound DataTable presents.
                    if (valoriTabBase.Tipo.Equals("D"))
                        dtValoriAmmessi.DefaultView.Sort = nomeColonna + " DESC";

                    this.grdSelezionaCampo.DataSource = dtValoriAmmessi;

                    if (valoriTabBase.Tipo.Equals("D"))
                        this.grdSelezionaCampo.Columns[nomeColonna].FormatString = "{0:dd/MM/yyyy}";
                }
            }
            catch (Exception err)
            {
                ClsException.GestException(err, enumErrorType.ERRORE, ".ctor");
            }
        }

        private void frm_SelezionaValoreCampo_Load(object sender, EventArgs e)
        {
            try
            {
                this.Location = new Point(LocationX, LocationY);

                string window = string.Empty;
                int width, height;

                // When a saved size exists, CenterToScreen replaces the location set just above.
                if (rec.GetRecent(ClsFramework.Login, "FORM_SELEZIONA_VALORE_CAMPO_FILTRO", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception err)
            {
                ClsException.GestException(err, enumErrorType.ERRORE, "frm_SelezionaValoreCampo_Load");
            }
        }

        private void frm_SelezionaValoreCampo_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saving under the key read in Load makes the next opening restore this size.
                rec.SetRecent(ClsFramework.Login, "FORM_SELEZIONA_VALORE_CAMPO_FILTRO", this.Width, this.Height);
            }
            catch (Exception err)
            {
                ClsException.GestException(err, enumErrorType.ERRORE, "frm_SelezionaValoreCampo_FormClosed");
            }
        }

        private void grdSelezionaCampo_Click(object sender, EventArgs e)
        {
        }

        private void grdSelezionaCampo_CellDoubleClick(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            try
            {
                // If the value is null or the cast fails, the exception is swallowed, so the form
                // stays open and ValoreSelezionato keeps its previous value.
                ValoreSelezionato = ((Telerik.WinControls.UI.GridDataCellElement)sender).Value.ToString();

                this.Close();
            }
            catch (Exception)
            {

            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Clearing the value first makes cancelling return an empty string even if a value was
            // set earlier.
            ValoreSelezionato = "";
            this.Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // With no current cell or a null value this throws, and the catch keeps the form
                // open with the result unchanged.
                ValoreSelezionato = this.grdSelezionaCampo.CurrentCell.Value.ToString();

                this.Close();
            }
            catch (Exception)
            {

            }
        }

        #region METODI PER DESIGN

        /// <summary>
        /// Inizializzazione componenti designer solo visuali
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The finally block puts the cursor back even if the message lookup throws.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;

            try
            {
                // The title comes from a message lookup by fixed key and replaces the designer's
                // default text.
                this.Text = this.GetMsg("4CABB66A-243C-4204-A020-D4A4B0542A2B");
            }
            catch (Exception err)
            {
                ClsException.GestException(err, enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #endregion METODI PER DESIGN

    }
}
