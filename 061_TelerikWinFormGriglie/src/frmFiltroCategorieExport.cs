/*
 * Shows a grid of categories where the user ticks the ones to keep, and returns the ticked codes
 * as a semicolon-separated string in sElencoCategorie. The constructor turns the full
 * semicolon-separated list into category objects. Load then ticks the preselected codes, binds the
 * grid and restores the saved window size. Save and exit rebuilds the string from the ticked rows.
 * FormClosed stores the window size under the same key that Load reads.
 */
using System;
using System.Linq;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class frmFiltroCategorieExport : VELTADEX_RadForm
    {
        #region Attributi

        //variabile della classe
        private const string NomeClasse = "frmFiltroCategorieExport";

        /// <summary>
        /// Holds the preselected codes given to the constructor. After a successful save it holds
        /// the new selection, for example "3;7;" with a trailing semicolon. Closing with the exit
        /// button leaves it unchanged.
        /// </summary>
        public string sElencoCategorie;

        /// <summary>
        /// Data source of the grid; the Selected flag of each item is the state the user edits.
        /// </summary>
        private TestaCategoria_Collection elencoCategorie = new TestaCategoria_Collection();

        public ClsRecent rec = new ClsRecent();

        #endregion

        #region Costruttori Pubblici

        public frmFiltroCategorieExport(string _elencoCategorieSelezionate, string _elencocaCategorie)
        {
            try
            {
                //Init delle componenti
                InitializeComponent();
                InitializeDesignComponent();

                this.sElencoCategorie = _elencoCategorieSelezionate;

                // Every piece from the split is passed on, including an empty one after a trailing
                // semicolon. If the string is null, the exception is logged and the list stays the
                // empty collection from the field initializer.
                this.elencoCategorie = TestaCategoria.GetCategorieTestataInLista(_elencocaCategorie.Split(Convert.ToChar(";")).ToArray());
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, ".ctor");
            }

        }
        #endregion

        #region Inizializzazioni

        /// <summary>
        /// Metodo che si occupa sei settare le traduzioni di tutte le strighe del form
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is put back in the finally block, even if getting the title fails.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("47C0112B-C0B3-484C-8D6B-B6AD03B928EE");

            }
            catch (Exception err)
            {
                //lancio l'eccezione e la loggo a video
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region Eventi

        private void btnEsci_Click(object sender, EventArgs e)
        {
            //chiudo il form
            this.Close();
        }

        /// <summary>
        /// Salvo le categorie selezionate nella griglia e chiudo il form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            //elenco delle categorie selezionate
            string sCategorieSelezionate = "";

            // Commits a checkbox edit still in progress so that item.Selected holds the last click
            // before the loop reads it. Without this, the last toggle could be lost.
            this.grdElncoCategorie.EditorManager.EndEdit();

            foreach (var item in elencoCategorie)
            {
                if (item.Selected == true)
                {
                    // With codes 3 and 7 ticked, the result is "3;7;".
                    sCategorieSelezionate = sCategorieSelezionate + item.Codice.ToString() + ";";

                }
            }
            // If nothing is ticked, a warning is shown and the form stays open, with
            // sElencoCategorie unchanged.
            if (string.IsNullOrEmpty(sCategorieSelezionate))
            {
                ClsException.GestException(enumErrore.DOC1079, enumErrorType.ATTENZIONE);
                return;
            }

            this.sElencoCategorie = sCategorieSelezionate;
            //aggiorno la variabiel di testo della form chiamante

            //chiudo il form
            this.Close();

        }

        private void grdElncoCategorie_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            // Only the Selected column can be edited; edits to any other column are cancelled.
            if (e.Column.Name != "Selected")
            {
                //blocco l'editing
                e.Cancel = true;
            }

        }

        /// <summary>
        /// Evento che viene lanciato al caricamento della finestra: inizializzo la griglia
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void frmFiltroCategorieExport_Load(object sender, EventArgs e)
        {
            try
            {
                //elenco degli elementi
                int x = 0; int y = 0;

                // A null or blank string means no category starts ticked.
                if (this.sElencoCategorie != null && !string.IsNullOrEmpty(this.sElencoCategorie.Trim()))
                {
                    foreach (var item in TestaCategoria.GetCategorieTestataInLista(sElencoCategorie.Split(Convert.ToChar(";")).ToArray()))
                    {
                        // Matches on the Codice value. Preselected codes that are not in the full
                        // list are skipped.
                        var categoria = elencoCategorie.Find(cat => cat.Codice.Value == item.Codice.Value);
                        if (categoria != null)
                        {
                            categoria.Selected = true;
                        }
                    }

                }
                // Binding happens after the flags are set, so the grid shows the preselection from
                // the start.
                this.grdElncoCategorie.DataSource = this.elencoCategorie;

                //Recupero le dimensioni del form
                if (rec.GetRecent(ClsFramework.Login, "FORM_FILTRO_CATEGORIA_EXPORT", out x, out y))
                {
                    this.Width = x;
                    this.Height = y;
                    this.CenterToScreen();
                }

            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "frmFiltroCategorieExport_Load");
            }
        }

        private void frmFiltroCategorieExport_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                //Memorizzo le dimensioni del form
                rec.SetRecent(ClsFramework.Login, "FORM_FILTRO_CATEGORIA_EXPORT", this.Width, this.Height);
            }
            catch (Exception err)
            {
                // A failure here is logged only as a warning, because the selection does not
                // depend on it.
                ClsException.GestException(err.ToString(), enumErrorType.ATTENZIONE, "frmFiltroCategorieExport_FormClosed");
            }
        }

        #endregion

        #region Dispose

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
