/*
 * Edits the seven working-folder paths held by one ClsUtenti object. The caller passes the user in
 * through SetUtente before the form is shown. The Load handler then copies that user's paths into
 * the text boxes through ImpostaForm and restores the last saved window size. Browse buttons fill
 * single boxes through ClsFunzioni.ImpostaCartella. Strumenti can overwrite all the boxes with
 * another user's paths, and Ripristina reloads the current user's values. Salva accepts the paths
 * only when every non-empty one passes ClsGestoreFiles.EsistenzaCartella; it then writes them back
 * onto the user, calls the user's SetUtente and closes, and closing stores the window size again.
 */
#region Using

using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls;
using Lanveren.BusinessObject.GestoreFiles;

#endregion /* Using */

namespace TelerikWinFormGriglie
{
    public partial class Frm_CartelleLavoroUtenti : VELTADEX_RadForm
    {
        #region Costanti

        /// <summary>
        /// Assigned as the form's Name in InitializeComponent.
        /// </summary>
        private const string NomeClasse = "Frm_CartelleLavoroUtenti";

        #endregion /* Costanti */

        #region Variabili Private

        /// <summary>
        /// The user whose folders are edited. It is set by SetUtente and read by both Load and
        /// Ripristina, so it must be set before the form loads; otherwise ImpostaForm fails on the
        /// null reference and only logs the error. It is cleared after a successful save.
        /// </summary>
        private ClsUtenti _utenteCorrente;
        /// <summary>
        /// Reads and writes the remembered width and height of this form, keyed by the logged-in
        /// login and the name FORM_CARTELLE_LAVORO_UTENTI.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #endregion /* Variabili Private */

        #region [--- Costruttore ---]

        public Frm_CartelleLavoroUtenti()
        {
            try
            {
                InitializeComponent();
                // Runs after InitializeComponent because it writes the Text of controls that exist
                // only once the designer code has created them.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                // Errors from either initialisation call are passed to GestException instead of
                // being rethrown, so the constructor still completes.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }

        #endregion /* Costruttore */

        #region [--- Metodi Pubblici ---]

        /// <summary>
        /// Metodo per passare l'utente.
        /// </summary>
        /// <param name="utente"></param>
        public void SetUtente(ClsUtenti utente)
        {
            // Only stores the reference; nothing on screen changes until Load or Ripristina calls
            // ImpostaForm, and Salva later writes the edits back onto this same object.
            _utenteCorrente = utente;
        }

        #endregion /* Metodi Pubblici */

        #region [--- Metodi Private ---]

        /// <summary>
        /// Inizilizza i componenti grafici (inserisce grafica specifica per il modulo in codice.
        /// </summary>
        public void InitializeDesignComponent()
        {
            //1. Imposto il cursore all'araliglio e la text
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each caption is replaced by the value GetMsg returns for a fixed key; if one
                // lookup throws, the controls after it keep their designer text.
                this.Text = GetMsg("39AE9BFE-163B-450A-8767-B36D2C81D52A");
                btnCopiaImpostazioniDaAltroUtente.Text = GetMsg("2B54481D-62AF-4C70-97EC-D0AF8B4EBE7A");
                grpImpostazioniCartelle.Text = GetMsg("58396C0C-19D7-48B2-A794-F732C466F09F");
                radGroupBox2.Text = GetMsg("054E3043-E412-4767-B8AF-08A1FF77B163");
                radLabel1.Text = GetMsg("FD403660-8AD0-44DE-B5B4-BB470DCF4C19");
                radLabel2.Text = GetMsg("26B37104-8396-4A8A-BC46-5F3678593A73");
                radLabel3.Text = GetMsg("65A77054-3FE8-4331-869B-56FC6DFF4250");
                radLabel5.Text = GetMsg("BB8015C7-3E45-460E-BFDC-089CE9797C18");
                radLabel6.Text = GetMsg("14E8250B-7867-4E96-B792-5ABE74FF8994");
                radLabel7.Text = GetMsg("18BA23A2-EBE3-409A-BBCA-B5FE85DAE018");
                radLabel9.Text = GetMsg("0BB83A4F-F537-4B93-A5D0-CFB146B14967");
                radLabel10.Text = GetMsg("E3675C7F-D57F-40C5-8568-CAE574A62053");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Restores the normal cursor even when a lookup throws.
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                // Reloads the boxes from _utenteCorrente, discarding unsaved edits, including
                // values copied from another user.
                ImpostaForm();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // Nothing is written unless every non-empty path exists; on failure the form stays
                // open with focus on the rejected box.
                if (ControllaEsistenzaCartelle())
                {
                    _utenteCorrente.Barcode_CartellaBase = txtBaseLavoro.Text;
                    _utenteCorrente.Barcode_CartellaInputSpezzamento = txtSpezzamentoFile.Text;
                    _utenteCorrente.CartellaModificati = txtModificati.Text;
                    _utenteCorrente.CartellaReindicizzati = txtReindicizzati.Text;
                    _utenteCorrente.CartellaScollegati = txtScollegati.Text;
                    _utenteCorrente.CartellaSorgente = txtCartellaSorgente.Text;
                    _utenteCorrente.CartellaEstratti = txtFileEstratti.Text;

                    // Called only after all seven properties have been assigned, so it sees the
                    // complete new set of paths.
                    _utenteCorrente.SetUtente();
                    // Cleared before Close; the FormClosed handler uses only rec, so it does not
                    // need the user.
                    _utenteCorrente = null;

                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalvaEsci_Click");
            }
        }

        /// <summary>
        /// Checks the boxes in a fixed order: sorgente, scollegati, reindicizzati, modificati, base
        /// lavoro, spezzamento, estratti. An empty box is accepted without a check. The first
        /// non-empty path that EsistenzaCartella rejects is reported as its text plus " non
        /// esiste", receives focus, and ends the method with false. For example, with sorgente
        /// blank and scollegati pointing to a missing folder, that folder is reported and the later
        /// boxes are never checked. Any exception also returns false, so saving stays blocked.
        /// </summary>
        private bool ControllaEsistenzaCartelle()
        {
            try
            {
                if (!txtCartellaSorgente.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtCartellaSorgente.Text, false))
                    {
                        ClsException.GestException(txtCartellaSorgente.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtCartellaSorgente.Focus();
                        return false;
                    }
                }

                if (!txtScollegati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtScollegati.Text, false))
                    {
                        ClsException.GestException(txtScollegati.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtScollegati.Focus();
                        return false;
                    }
                }

                if (!txtReindicizzati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtReindicizzati.Text, false))
                    {
                        ClsException.GestException(txtReindicizzati.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtReindicizzati.Focus();
                        return false;
                    }
                }

                if (!txtModificati.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtModificati.Text, false))
                    {
                        ClsException.GestException(txtModificati.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtModificati.Focus();
                        return false;
                    }
                }

                if (!txtBaseLavoro.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtBaseLavoro.Text, false))
                    {
                        ClsException.GestException(txtBaseLavoro.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtBaseLavoro.Focus();
                        return false;
                    }
                }

                if (!txtSpezzamentoFile.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtSpezzamentoFile.Text, false))
                    {
                        ClsException.GestException(txtSpezzamentoFile.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtSpezzamentoFile.Focus();
                        return false;
                    }
                }

                if (!txtFileEstratti.Text.Equals(string.Empty))
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(txtFileEstratti.Text, false))
                    {
                        ClsException.GestException(txtFileEstratti.Text + " non esiste", enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                        txtFileEstratti.Focus();
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControllaEsistenzaCartelle");
                return false;
            }
        }

        /// <summary>
        /// Closes without touching _utenteCorrente, so unsaved edits are lost; FormClosed still
        /// records the window size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Passes the current box text to ImpostaCartella and changes the box only when the result
        /// is neither null nor empty. The scollegati, reindicizzati, modificati and estratti
        /// handlers follow the same pattern.
        /// </summary>
        private void btnCartellaSorgente_Click(object sender, EventArgs e)
        {
            try
            {
                var cartella = ClsFunzioni.ImpostaCartella(txtCartellaSorgente.Text);
                if (!string.IsNullOrEmpty(cartella))
                {
                    txtCartellaSorgente.Text = cartella;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCartellaSorgente_Click");
            }
        }

        private void btnScollegati_Click(object sender, EventArgs e)
        {
            try
            {
                var cartella = ClsFunzioni.ImpostaCartella(txtScollegati.Text);
                if (!string.IsNullOrEmpty(cartella))
                {
                    txtScollegati.Text = cartella;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnScollegati_Click");
            }
        }

        private void btnReindicizzati_Click(object sender, EventArgs e)
        {
            try
            {
                var cartella = ClsFunzioni.ImpostaCartella(txtReindicizzati.Text);
                if (!string.IsNullOrEmpty(cartella))
                {
                    txtReindicizzati.Text = cartella;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnReindicizzati_Click");
            }
        }

        private void btnModificati_Click(object sender, EventArgs e)
        {
            try
            {
                var cartella = ClsFunzioni.ImpostaCartella(txtModificati.Text);
                if (!string.IsNullOrEmpty(cartella))
                {
                    txtModificati.Text = cartella;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnModificati_Click");
            }
        }

        private void btnEstratti_Click(object sender, EventArgs e)
        {
            try
            {
                var cartella = ClsFunzioni.ImpostaCartella(txtFileEstratti.Text);
                if (!string.IsNullOrEmpty(cartella))
                {
                    txtFileEstratti.Text = cartella;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEstratti_Click");
            }
        }

        private void btnBaseLavoro_Click(object sender, EventArgs e)
        {
            try
            {
                txtBaseLavoro.Text = ClsFunzioni.ImpostaCartella(txtBaseLavoro.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnBaseLavoro_Click");
            }
        }

        private void btnPartenzaSpezzamentoFile_Click(object sender, EventArgs e)
        {
            try
            {
                txtSpezzamentoFile.Text = ClsFunzioni.ImpostaCartella(txtSpezzamentoFile.Text);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPartenzaSpezzamentoFile_Click");
            }
        }

        private void Frm_CartelleLavoroUtenti_Load(object sender, EventArgs e)
        {
            try
            {
                // Fills the boxes before the size is restored; this requires SetUtente to have
                // been called beforehand.
                ImpostaForm();

                int width;
                int height;
                // The stored size is applied only when GetRecent reports a saved entry. For
                // example, a stored 800 by 650 resizes the form to that size and recentres it;
                // without an entry the designer size stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CARTELLE_LAVORO_UTENTI", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_CartelleLavoroUtenti_Load");
            }
        }

        private void Frm_CartelleLavoroUtenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the size however the form was closed, including after Salva.
                rec.SetRecent(ClsFramework.Login, "FORM_CARTELLE_LAVORO_UTENTI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_CartelleLavoroUtenti_FormClosed");
            }
        }

        /// <summary>
        /// Shows the current user's login and copies each of its seven folder properties into the
        /// matching box; the save handler writes the same boxes back to the same properties.
        /// </summary>
        private void ImpostaForm()
        {
            try
            {
                lblUtente.Text = _utenteCorrente.Login;
                txtCartellaSorgente.Text = _utenteCorrente.CartellaSorgente;
                txtScollegati.Text = _utenteCorrente.CartellaScollegati;
                txtReindicizzati.Text = _utenteCorrente.CartellaReindicizzati;
                txtModificati.Text = _utenteCorrente.CartellaModificati;
                txtBaseLavoro.Text = _utenteCorrente.Barcode_CartellaBase;
                txtSpezzamentoFile.Text = _utenteCorrente.Barcode_CartellaInputSpezzamento;
                txtFileEstratti.Text = _utenteCorrente.CartellaEstratti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaForm");
            }
        }


        /// <summary>
        /// Copies another user's seven folders into the boxes but leaves lblUtente and
        /// _utenteCorrente untouched, so the values become the current user's only if Salva is then
        /// pressed.
        /// </summary>
        private void ImpostaForm(ClsUtenti utenteDaCopiare)
        {
            try
            {
                txtCartellaSorgente.Text = utenteDaCopiare.CartellaSorgente;
                txtScollegati.Text = utenteDaCopiare.CartellaScollegati;
                txtReindicizzati.Text = utenteDaCopiare.CartellaReindicizzati;
                txtModificati.Text = utenteDaCopiare.CartellaModificati;
                txtBaseLavoro.Text = utenteDaCopiare.Barcode_CartellaBase;
                txtSpezzamentoFile.Text = utenteDaCopiare.Barcode_CartellaInputSpezzamento;
                txtFileEstratti.Text = utenteDaCopiare.CartellaEstratti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaForm");
            }
        }

        private void btnCopiaImpostazioniDaAltroUtente_Click(object sender, EventArgs e)
        {
            try
            {
                Frm_Seleziona selezionaUtente = new Frm_Seleziona();
                selezionaUtente.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.Utenti);
                selezionaUtente.SetUtente(_utenteCorrente.Login);
                string varUtente = string.Empty;
                // The picker is shown modally after receiving the current login, and the chosen
                // login is read only after it closes; an empty result means nothing is copied.
                selezionaUtente.ShowDialog();
                varUtente = selezionaUtente.GetUtente();

                if (!string.IsNullOrEmpty(varUtente))
                {
                    ClsUtenti utente = new ClsUtenti();

                    // GetUtente replaces utente through its out parameter, and the boxes change
                    // only when it returns true.
                    if (utente.GetUtente(varUtente, out utente))
                    {
                        ImpostaForm(utente);
                    }
                }

                // Disposed only after the chosen login has been read from it.
                selezionaUtente.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnCopiaImpostazioniDaAltroUtente_Click");
            }
        }

        #endregion /* Metodi Private */
    }
}
