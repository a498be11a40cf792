/*
 * Lets the user edit one text value in a dialog. The constructor stores the incoming value, builds
 * the controls, then sets the title and hooks the Load handler, which copies the value into the
 * label and text box. Salva checks the text and, if it passes, stores it and closes the form
 * through the Chiudi item. The result is read through NuovoValoreCostante; closing without a
 * successful save leaves the original value there.
 */
using System;







using System.Windows.Forms;

using Telerik.WinControls;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// classe form che permette a un utente di inserire il testo alternativo del campo Watermark
    /// </summary>
    public partial class frmWatermarkInputAlternativo : VELTADEX_RadForm
    {
        /// <summary>
        /// Starts as the constructor argument and is replaced only when Save accepts the edited
        /// text.
        /// </summary>
        private string _valoreCostante;

        public string NuovoValoreCostante
        {
            get { return _valoreCostante; }
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        public frmWatermarkInputAlternativo(string valoreCostante)
        {
            try
            {
                // Stored before the controls are built so the Load handler, attached in
                // InitializeDesignComponent, can find it.
                _valoreCostante = valoreCostante;
                InitializeComponent();
                // Runs after InitializeComponent, so the title from GetMsg replaces the one the
                // designer set.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }

        }

        // metodo per il caricamento del valore corrente
        private void frmWatermarkInputAlternativo_Load(object sender, EventArgs e)
        {
            try
            {
                // With null or empty input, the label and text box keep their designer state,
                // which is empty.
                if (!string.IsNullOrEmpty(_valoreCostante))
                {
                    lblValoreCostante.Text = _valoreCostante;
                    txtValoreCostante.Text = _valoreCostante;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmWatermarkInputAlternativo_Load");
            }
        }

        /// <summary>
        /// InitializeDesignComponent
        /// </summary>
        public void InitializeDesignComponent()
        {
            //visualizzo la clessidra
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                base.Text = GetMsg("D6131541-3A6D-4B0D-B1B9-F92EEB0FCF5D");

                // Attached in code rather than in the designer, so each extra call to this public
                // method adds the handler once more.
                this.Load += new EventHandler(frmWatermarkInputAlternativo_Load);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                //ri-visualizzo la manina
                Cursor.Current = Cursors.Default;
            }
        }


        private bool Save()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The pipe character is refused anywhere in the text: "a|b" fails, and the typed
                // text stays so the user can correct it.
                if (txtValoreCostante.Text.Contains("|"))
                {
                    ClsException.GestException("Il carattere '|' non è ammesso", enumErrorType.ERRORE, "Save");
                    return false;
                }
                if (txtValoreCostante.Text.Length == 0)
                {
                    ClsException.GestException("Il campo è obbligatorio", enumErrorType.ERRORE, "Save");
                    // An empty box is refilled with the last stored value instead of staying
                    // blank.
                    txtValoreCostante.Text = _valoreCostante;
                    return false;
                }
                _valoreCostante = txtValoreCostante.Text;
                // Closing goes through Chiudi's click handler, after the new value has been
                // stored.
                this.tlbChiudi.PerformClick();

            }

            catch (System.Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Save");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return false;

        }

        private void tlbSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The result is not used; Save reports its own errors and closes the form when it
                // succeeds.
                Save();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void tlbChiudi_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                
                this.Close();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbChiudi_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
