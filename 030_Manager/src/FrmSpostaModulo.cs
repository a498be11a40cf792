/*
 * Shows a dialog for choosing the destination login when moving a module. The caller sets
 * LoginSorgente before the form loads. On load, the drop-down is filled with the logins returned
 * when that source login is excluded. Save copies the chosen login into both destination
 * properties. Close clears all three properties, so a null destination tells the caller nothing
 * was chosen.
 */
#region Using

using System;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

#endregion

namespace Manager
{
    public partial class FrmSpostaModulo :
        VELTADEX_RadForm
    {
        #region Variables

        #endregion


        /// <summary>
        /// Must be set by the caller before the form is shown, because Load passes it to exclude
        /// that login from the list.
        /// </summary>
        public string LoginSorgente { get; set; }
        public string NomeLginDestinazione { get; set; }
        public string IdMacchinaDestinazione { get; set; }
        #region Constructor
        public FrmSpostaModulo()
        {
            this.InitializeComponent();
            this.InitializeDesignComponent();

            LoginSorgente = null;
            NomeLginDestinazione = null;
            IdMacchinaDestinazione = null;
        }
        #endregion

        #region Private Functions

        /// <summary>
        /// Inizializzazione variabili di design con i valori prelevati dal resource del dettaglio grafico
        /// </summary>
        public void InitializeDesignComponent()
        {
            //Cursore stato di attesa fino alla fine delle operazioni
            Cursor.Current = Cursors.WaitCursor;
            // Any failure while loading the localized captions goes to ClsException instead of
            // propagating, and the finally block restores the cursor either way.
            try
            {
                //Configurazione etichette e descrizioni in lingua

                this.Text = this.GetMsg("9F3844C1-902C-4263-A112-EE2F3893C99A"); //Sposta il modulo su altro utente

                //camptions
                this.radLabel1.Text = this.GetMsg("2CAA6732-0C13-4630-AC77-0A4AF57E4112"); //Utente di destinazione
            }
            catch (Exception ex)
            {
                ClsException.GestException("" + ex, enumErrorType.GestError, "InitializeDesignComponent");
            }
            finally
            {
                //Ripristino cursore
                Cursor.Current = Cursors.Default;
            }
        }

       
        #endregion
        #region Events
        /// <summary>
        /// Conferma dell'utente di destinazione selezionato
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // With no selection the properties keep their previous values, yet the form still
            // closes.
            if (cmbLogin.SelectedValue != null && !string.IsNullOrEmpty(cmbLogin.Text))
            {
                NomeLginDestinazione = cmbLogin.Text;
                // ValueMember is "Login", so this holds the same login text as the display name,
                // not a separate identifier.
                IdMacchinaDestinazione = cmbLogin.SelectedValue.ToString();
            }

            this.Close();
        }
        
        /// <summary>
        /// Chiusura della maschera
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // The source login is cleared too, so after a cancel every property reads null.
            LoginSorgente = null;
            NomeLginDestinazione = null;
            IdMacchinaDestinazione = null;
            this.Close();
        }
        #endregion

        private void FrmSpostaModulo_Load(object sender, EventArgs e)
        {
            cmbLogin.Items.Clear();

            // kActver is disposed once the list is bound, and only the returned table is kept as
            // the DataSource.
            using (ClsKEYModuliAttivati kActver = new ClsKEYModuliAttivati(this))
            {
                var dt = kActver.GetElencoLoginExcludeUtenteSpecifico(LoginSorgente);

                // Both members are set before DataSource so the binding shows and returns the
                // Login column.
                cmbLogin.DisplayMember = "Login";
                cmbLogin.ValueMember = "Login";
                cmbLogin.DataSource = dt;
            }
        }
    }
}
