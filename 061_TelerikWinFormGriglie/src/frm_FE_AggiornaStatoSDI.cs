/*
 * A fixed-size dialog that lets the user choose an SDI state from a drop-down. The constructor
 * builds the controls and then replaces their captions with text from GetMsg. The Load handler
 * binds the drop-down to ClsFE_Stati.GetAllCollection, and the Chiudi item closes the form. Each
 * step passes exceptions to ClsException.GestException instead of throwing them to the caller.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Reflection;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_AggiornaStatoSDI : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region variabili refactored DA TOGLIERE DALLE VARIABILI DI FORM
        public string CodiceStatoSdi { get; set; }

        #endregion

        public frm_FE_AggiornaStatoSDI()
        {
            try
            {
                InitializeComponent();
                // This has to run after InitializeComponent, because it writes Text on controls
                // created there, which would still be null before that call.
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void InitializeDesignComponent()
        {
            // The wait cursor covers the message lookups, and the finally block puts the default
            // cursor back even when a lookup throws.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = this.GetMsg("E13C4345-77AB-4DD5-8A77-33198BFA4C7B");
                AbilitaFiltri.Text = this.GetMsg("986B383B-8E03-41B1-8F4F-11452E5CE8DF"); //Abilita filtri
                DisabilitaFiltri.Text = this.GetMsg("B0D88A1B-DA19-4FF3-91B2-2CE7FD5C3313");    //Disabilita Filtri
                dropStatoSDI.Text = this.GetMsg("BA34A90D-6B32-4432-B175-444F0056274F");
                radLabel1.Text = this.GetMsg("D5A663FA-B12E-4A80-9CAF-FEB9C05106E0");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        private void frm_FE_AggiornaStatoSDI_Load(object sender, EventArgs e)
        {
            try
            {
                // DisplayMember and ValueMember are set before DataSource so the first binding
                // already uses them. The items must expose properties named descr and CodiceSdi,
                // and SelectedValue then returns the CodiceSdi of the chosen item.
                dropStatoSDI.DisplayMember = "descr";
                dropStatoSDI.ValueMember = "CodiceSdi";
                dropStatoSDI.DataSource = ClsFE_Stati.GetAllCollection();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void frm_FE_AggiornaStatoSDI_FormClosed(object sender, FormClosedEventArgs e)
        {

        }

        private void btnAggiornaStato_Click(object sender, EventArgs e)
        {

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which is wired to the handler above.
            this.Close();
        }
    }
}
