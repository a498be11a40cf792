//CUSTOMIZATION_WITH_EXIT=SI
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_ConfermaAggiornamentoBusiness : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Also assigned to the form's Name in the designer code, so the form name matches this
        /// constant.
        /// </summary>
        private const string NomeClasse = "frm_ConfermaAggiornamentoBusiness";
        #region Dichiarazioni
        /// <summary>
        /// Stores and reads back window sizes per login; the same instance is used by Load to
        /// restore the size and by FormClosed to save it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Identifier of the Business database to update, passed unchanged to both update calls in
        /// tlbSalva_Click.
        /// </summary>
        private string idDataBaseBusiness = "";
        #endregion

        #region Form
        /// <summary>
        /// InitializeComponent has to run first because it creates the controls the following steps
        /// write to; any exception is logged through ClsException instead of reaching the caller.
        /// </summary>
        public frm_ConfermaAggiornamentoBusiness(string _idDataBaseBusiness)
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
                idDataBaseBusiness = _idDataBaseBusiness;
                // Set after InitializeDesignComponent so the label shows the database identifier
                // rather than a looked-up text.
                lblAziendaBusiness.Text = _idDataBaseBusiness;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion

        #region Traduzione Form
        /// <summary>
        /// Replaces the designer texts of the title, the two check boxes, the group box and its
        /// caption label with messages looked up by key through GetMsg; the wait cursor is reset in
        /// finally even when a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("1000A926-21FA-4EFB-BF0F-A61FE66D42B2");
                this.chkBarcode.Text = GetMsg("DF058B76-366F-4551-824B-FD11CC53D4E7");
                this.chkFE.Text = GetMsg("8841078B-7C05-4C62-BC62-64F0307AABF0");
                this.radGroupSicurezzaEstesa.Text = GetMsg("A4893F4E-3852-4332-83B6-C836EB802D2D");
                this.radLabel31.Text = GetMsg("768C752F-7FB8-4656-8452-B1023A34DD4D");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region Manipolazione Form
        #region Funzioni interne
        private void frm_ConfermaAggiornamentoBusiness_Load(object sender, EventArgs e)
        {
            try
            {
                // Both check boxes start checked from the designer; the FE update is unticked here
                // when the user is not enabled for the FattElPE module.
                if (!new ClsSecurity(this).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FattElPE, false))
                    chkFE.Checked = false;
                int width = 0, height = 0;
                // The size is applied only when GetRecent reports a saved entry; otherwise the
                // designer size (551 by 196 client area) is kept. The key must match the one
                // written in FormClosed.
                if (rec.GetRecent(ClsFramework.Login, "FORM_CONFERMA_AGGIORNAMENTOBUSINESS", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    // Recentres because the restored size changes the window bounds.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_ConfermaAggiornamentoBusiness_Load");
            }
        }

        private void frm_ConfermaAggiornamentoBusiness_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the current width and height on every close, including after a successful
                // save, so the next Load reopens at this size.
                rec.SetRecent(ClsFramework.Login, "FORM_CONFERMA_AGGIORNAMENTOBUSINESS", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_ConfermaAggiornamentoBusiness_FormClosed");
            }
        }
        #endregion

        #region Menu
        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Runs the selected updates in order, FE first and then barcode, on one ClsBusConnessioni
        /// instance.
        /// </summary>
        private void tlbSalva_Click(object sender, EventArgs e)
        {
            try
            {
                ClsBusConnessioni conn = new ClsBusConnessioni();
                string msg = "";
                // A failed FE update reports enumErrore.AziendaBAKReadOnlyorOffline and returns,
                // so the barcode update is not attempted and the form stays open.
                if (chkFE.Checked)
                    if (!conn.AggiornamentoBusiness(idDataBaseBusiness, false, false, ref msg))
                    {
                        ClsException.GestException(enumErrore.AziendaBAKReadOnlyorOffline, enumErrorType.ERRORE);
                        return;
                    }
                if (chkBarcode.Checked)
                    if (!conn.AggiornamentoBusinessBarcode(idDataBaseBusiness, false, false, ref msg))
                    {
                        ClsException.GestException(enumErrore.AziendaBAKReadOnlyorOffline, enumErrorType.ERRORE);
                        return;
                    }
                // With neither box checked nothing runs and the form stays open; otherwise every
                // requested update succeeded, so an information message is shown and the form
                // closes.
                if (chkBarcode.Checked || chkFE.Checked)
                {
                    ClsException.GestException(enumErrore.ACQUISIZIONEINCLASSE, enumErrorType.INFORMAZIONE);
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "tlbSalva_Click");
            }
        }
        #endregion
        #endregion



    }
}
