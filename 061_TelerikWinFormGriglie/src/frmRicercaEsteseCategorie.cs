/*
 * Lets the user tick categories in a grid and hands the choice back through sElencoCategorie as a
 * semicolon-separated string of codes. The constructor stores the incoming string. On load the
 * category list is fetched, entries whose codes appear in that string are marked Selected, and the
 * list is bound to the grid. The select button rebuilds the string from the ticked items before
 * closing, while the close button leaves it as it came in. Window size is restored on load and
 * saved on close for the current login.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaEsteseCategorie : VELTADEX_RadForm
    {
        /// <summary>
        /// Both input and output: btnSalvaEsci_Click rewrites it, so ticking codes 3 and 7 yields
        /// "3;7;" with a trailing separator.
        /// </summary>
        public string sElencoCategorie;
        List<TestaCategoria> elencoCategorie = new List<TestaCategoria>();
        private const string NomeClasse = "frmRicercaEstesa";
        public ClsRecent rec = new ClsRecent();

        private void frmRicercaEsteseCategorie_Load(object sender, EventArgs e)
        {
            ClsParametri oParametri = ClsParametri.GetRecordParametri();
            try
            {

                // The parameter chooses between all categories and only the visible ones, both
                // sorted by description.
                if (oParametri.VisualizzaTutteCategorieInRicerca)
                {
                    elencoCategorie = ClsCategoria.GetTestateOrderBy("Descrizione");
                }
                else
                {
                    elencoCategorie = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false, null);
                }
                // Codes from the incoming string are matched by Codice value against the loaded
                // list, so codes not present in it are ignored.
                if (!String.IsNullOrEmpty(sElencoCategorie.Trim()))
                {
                    var testateSelezionate = TestaCategoria.GetCategorieTestataInLista(sElencoCategorie.Split(';').ToArray());
                    foreach (var item in testateSelezionate)
                    {
                        TestaCategoria tst = elencoCategorie.Find(x => x.Codice.Value == item.Codice.Value);
                        if (tst != null)
                            tst.Selected = true;
                    }
                }

                int w, h;
                // When GetRecent returns true, the stored width and height replace the designer
                // size.
                bool caricaFirstTime = rec.GetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA_ELENCO_CATEGORIE", out w, out h);
                if (caricaFirstTime)
                {
                    Width = w;
                    Height = h;
                    CenterToScreen();
                }

                // Binding comes after the marking so the grid opens with the earlier choice
                // already ticked.
                grdElncoCategorie.DataSource = elencoCategorie;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmRicercaEsteseCategorie_Load");
            }

            finally { oParametri = null; }
        }

        private void frmRicercaEsteseCategorie_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA_ELENCO_CATEGORIE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmRicercaEsteseCategorie_FormClosed");
            }
        }

        public frmRicercaEsteseCategorie(string elencoCategorie)
        {
            try
            {
                InitializeComponent();
                sElencoCategorie = elencoCategorie;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            sElencoCategorie = "";
            // Commits a checkbox still in edit so the last click is reflected in Selected before
            // the list is read.
            grdElncoCategorie.EditorManager.EndEdit();
            foreach (var item in elencoCategorie)
            {
                if (item.Selected == true)
                {
                    sElencoCategorie += item.Codice.ToString() + ";";
                }
            }
            Close();
        }

        /// <summary>
        /// Cancels edits on every column except Selected.
        /// </summary>
        private void grdElncoCategorie_CellBeginEdit(object sender, Telerik.WinControls.UI.GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "Selected")
            {
                e.Cancel = true;
            }
        }
    }
}
