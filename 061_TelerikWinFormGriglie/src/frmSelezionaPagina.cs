/*
 * Shows a small dialog where the user picks where to insert: first page, after a typed page
 * number, or last page, bounded by the page count passed to the constructor. The choice is left in
 * the public paginaSelezionata, which the caller reads once the form has closed. Labels come from
 * GetMsg, and every exception is passed to ClsException.GestException instead of being rethrown.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frmSelezionaPagina : VELTADEX_RadForm
    {
        #region Variabili di Classe
        private const string NomeClasse = "Frm_Seleziona";
        /// <summary>
        /// Upper bound for the typed page and the value returned for the last-page option. It stays
        /// -1 if the constructor fails before assigning it.
        /// </summary>
        private int maxPagine = -1;
        /// <summary>
        /// Result read by the caller. It remains -1 when the user cancels or types text that is not
        /// an integer.
        /// </summary>
        public int paginaSelezionata = -1;
        public ClsRecent rec = new ClsRecent();

        #endregion

        #region Costruttori / Destructors
        /// <summary>
        /// Costruttore
        /// </summary>
        public frmSelezionaPagina(int _maxPagine)
        {
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent, because it overwrites the Text of controls
                // that InitializeComponent creates.
                InitializeDesignComponent();

                maxPagine = _maxPagine;
            }
            catch (Exception objException)
            {
                ClsException.GestException(objException.ToString(),
                    enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion

        #region Metodi di Classe

        /// <summary>
        ///     Inizializzazione componenti grafici
        /// </summary>
        public void InitializeDesignComponent()
        {
            //Imposta il cursore a waiting
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Each caption is looked up by its key, replacing the fixed text set in the
                // designer.
                Text = GetMsg("79A28F88-6A6F-438C-8632-DE48F619D515");
                btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                btnConferma.Text = GetMsg("7156D7A9-6885-4653-A464-638EB0899EDD");
                optPaginaDopo.Text = GetMsg("044B2070-B738-4D22-98C0-912AD0F4AF54");
                optPrimaPagina.Text = GetMsg("04E67A37-3BFB-4AF3-A4AF-0DA2FD869FBF");
                optUltimaPagina.Text = GetMsg("D902B11F-D869-472E-9DF2-1649C597AD34");
            }
            catch (Exception objException)
            {
                ClsException.GestException(objException.ToString(),
                    enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // ripristino il cursore standard
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region Eventi
        private void btnConferma_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.optPrimaPagina.IsChecked)
                {
                    // The first-page option maps to 0, so 0 is the lowest value returned.
                    this.paginaSelezionata = 0;
                    this.Close();
                }
                else if (this.optUltimaPagina.IsChecked)
                {
                    // The last-page option returns maxPagine itself, so a count of 5 yields 5.
                    this.paginaSelezionata = this.maxPagine;
                    this.Close();
                }
                else
                {
                    int pagina = -1;
                    if (int.TryParse(txtPagina.Text, out pagina))
                    {
                        // Out-of-range values leave the form open for correction. With maxPagine
                        // 5, typing "7" reports the limit "5" and returns.
                        if (pagina > this.maxPagine)
                        {
                            ClsException.GestException(
                                clsErrori.GetErrorDescription(enumErrore.Z08,
                                    new[] { this.maxPagine.ToString() }),
                                    enumErrorType.ERRORE,
                                    "btnConferma_Click");

                            return;
                        }
                        // Typing "-2" reports Z49 and also keeps the form open. A value of 0 is
                        // accepted.
                        if (pagina < 0)
                        {
                            ClsException.GestException(enumErrore.Z49,
                                enumErrorType.ERRORE);

                            return;
                        }
                        this.paginaSelezionata = pagina;
                    }
                    else
                    {
                        // Unlike the range errors, a parse failure does not return. Execution
                        // reaches Close with paginaSelezionata still -1.
                        ClsException.GestException(enumErrore.Z52,
                                    enumErrorType.ERRORE);
                    }

                    this.Close();
                }
            }
            catch (Exception objException)
            {
                ClsException.GestException(objException.ToString(),
                    enumErrorType.ERRORE, "btnConferma_Click");
            }
        }
        /// <summary>
        /// Closes without touching paginaSelezionata, so the caller sees -1.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
            }
            catch (Exception objException)
            {
                ClsException.GestException(objException.ToString(),
                    enumErrorType.ERRORE, "btnAnnulla_Click");
            }
        }
        #endregion
    }
}
