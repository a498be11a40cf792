/*
 * Collects six folder paths in text boxes and saves them together. On load, four of the boxes can
 * be filled from command-line arguments. Each "..." button passes its box's current text to
 * ClsFunzioni.ImpostaCartella and writes the result back; the two path buttons first check that a
 * non-empty path exists. Salva hands all six texts to ClsGestioneDB.SalvaImpostazioniIniziali and
 * exits the application on success, while Chiudi closes the form only after a yes answer.
 */
using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;

namespace CreaDataBaseBF
{
    public partial class Frm_ParametriIniziali : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        public Frm_ParametriIniziali()
        {
            InitializeComponent();
            // Subscribed after InitializeComponent, so the text boxes the handler fills already
            // exist.
            Load += Frm_ParametriIniziali_Load;
        }

        private void Frm_ParametriIniziali_Load(object sender, EventArgs e)
        {
            // GetCommandLineArgs puts the executable path at index 0, so the passed values start
            // at index 1.
            string[] arguments = Environment.GetCommandLineArgs();

            // All four boxes are filled or none: with three passed values the array length is 4
            // and nothing is set. Values past index 4 are ignored.
            if (arguments.Length > 4)
            {
                txtCartellaSorgente.Text = arguments[1].ToString();
                txtScollegati.Text = arguments[2].ToString();
                txtReindicizzati.Text = arguments[3].ToString();
                txtModificati.Text = arguments[4].ToString();

            }
        }

        private void btnCartellaSorgente_Click(object sender, EventArgs e)
        {
            try
            {
                // The current text is passed in, and whatever the call returns replaces it.
                txtCartellaSorgente.Text = ClsFunzioni.ImpostaCartella(txtCartellaSorgente.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnCartellaSorgente_Click");
            }
        }

        private void btnScollegati_Click(object sender, EventArgs e)
        {
            try
            {
                txtScollegati.Text = ClsFunzioni.ImpostaCartella(txtScollegati.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnScollegati_Click");
            }
        }

        private void btnReindicizzati_Click(object sender, EventArgs e)
        {
            try
            {
                txtReindicizzati.Text = ClsFunzioni.ImpostaCartella(txtReindicizzati.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnReindicizzati_Click");
            }
        }

        private void btnModificati_Click(object sender, EventArgs e)
        {
            try
            {
                txtModificati.Text = ClsFunzioni.ImpostaCartella(txtModificati.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnModificati_Click");
            }
        }

        private void btnPathBaseFileSalvati_Click(object sender, EventArgs e)
        {
            try
            {
                // An empty box goes straight to the picker. A non-empty one must pass
                // EsistenzaCartella first, or IERR615 is reported and the picker is not opened.
                if (!txtPathBaseFileSalvati.Text.Equals(String.Empty))
                {
                    if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(txtPathBaseFileSalvati.Text, false))
                    {
                        txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.IERR615);
                        // Focus goes to the hosted inner text box so the user can correct the
                        // path.
                        txtPathBaseFileSalvati.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);
                }
            }
            catch (Exception ex)
            {
                // Exceptions are reported as STOP, and the caret is put back in the box as in the
                // not-found case.
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnPathBaseFileSalvati_Click");
                txtPathBaseFileSalvati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }
        /// <summary>
        /// Same check-then-pick flow as btnPathBaseFileSalvati_Click, applied to the updates path
        /// box.
        /// </summary>
        private void btnPathAggiornamenti_Click(object sender, EventArgs e)
        {
            try
            {
                if (!txtPathAggiornamenti.Text.Equals(String.Empty))
                {
                    if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(txtPathAggiornamenti.Text, false))
                    {
                        txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(txtPathAggiornamenti.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.IERR615);
                        txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(txtPathAggiornamenti.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.STOP, "btnPathAggiornamenti_Click");
                txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
           

            // Only a YES answer closes the form; any other result leaves it open with its values.
            if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(enumErrore.IERR566) == DialogResultBF.YES)
            {
                Close();
            }
        }        

        private void btnSalva_Click(object sender, EventArgs e)
        {
            var gestore = new Lanveren.BusinessObject.GestoreFramework.ClsGestioneDB(sender);

            // The six texts go in the order of the method's parameters, so swapping boxes would
            // store paths under the wrong settings. On false the form stays open for corrections.
            if (gestore.SalvaImpostazioniIniziali(txtCartellaSorgente.Text, txtScollegati.Text, txtReindicizzati.Text, txtModificati.Text, txtPathBaseFileSalvati.Text, txtPathAggiornamenti.Text))
            {
                // Exit ends the whole application, not only this form.
                Application.Exit();
            }
        }
    }
}
