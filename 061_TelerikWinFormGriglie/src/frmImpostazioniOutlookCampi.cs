/*
 * Edits how one category's fields map to Outlook field names, for the category code and email type
 * of a header object. The header constructor shows the header's description, type and default
 * flag. Load then fills the combo column with the sorted Outlook property names, loads the detail
 * rows for that header, binds them to the grid and restores a saved window size. Saving sends the
 * bound rows, the header keys and the checkbox to Salva, and closing stores the current size under
 * the key that Load reads.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frmImpostazioniOutlookCampi : VELTADEX_RadForm
    {
        #region FormDesigner
        /// <summary>
        /// With the parameterless constructor this stays a fresh header, and Load queries with its
        /// Codicecategoria and TipoEmail.
        /// </summary>
        private ClsOutlook_Mappatura_Testata outlookTestata = new ClsOutlook_Mappatura_Testata();
        /// <summary>
        /// Load replaces this with the query result and binds that same instance to the grid, so
        /// grid edits are what Salva receives.
        /// </summary>
        private ClsOutlook_Mappatura_Dettaglio_Collection outlookDettaglio = new ClsOutlook_Mappatura_Dettaglio_Collection();
        public ClsRecent rec = new ClsRecent();

        private const string NomeClasse = "frmImpostazioniOutlookCampi";

        #endregion FormDesigner
        public frmImpostazioniOutlookCampi()
        {
            InitializeComponent();
            // Runs after InitializeComponent because it overwrites the designer texts with
            // localized ones.
            InitializeDesignComponent();
        }

        /// <summary>
        /// Caricamento delle etichette in funzione del filtro di lingua.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                chkDefault.Text = GetMsg("6AA782C2-DE90-4F36-AF40-EEA327725A46");
                this.Text = GetMsg("D83DE5AD-17F9-4763-B219-C29D7765CE98");
                lblCategoria.Text = GetMsg("C7FFE51A-C284-4514-8B88-F0B8765A04C3");
                lblTipo.Text = GetMsg("C3601EAD-84FB-4FB5-A697-13904F9E6A64");
                radLabel2.Text = GetMsg("3882C790-DFDE-4D9A-B5E9-CFD44AD8F358");
                radLabel3.Text = GetMsg("B50A2066-51B0-48A7-9600-A8C40A84F4EA");
            }
            catch (Exception ex)
            {
                // Logged only as information, so the form still opens with its designer texts.
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        public frmImpostazioniOutlookCampi(ClsOutlook_Mappatura_Testata _outlookTestata)
        {
            InitializeComponent();
            // Localized texts are set first so the header values below overwrite lblCategoria and
            // lblTipo.
            InitializeDesignComponent();
            outlookTestata = _outlookTestata;
            lblCategoria.Text = _outlookTestata.Descrizione;
            lblTipo.Text = _outlookTestata.TipoEmail;
            chkDefault.Checked = _outlookTestata.DefaultArchiviazioneManuale;
        }

        private void frmImpostazioniOutlookCampi_Load(object sender, EventArgs e)
        {
            try
            {
                GridViewComboBoxColumn col = (GridViewComboBoxColumn)grGrid.Columns["CampoOutlook"];
                List<string> CampiOutlook = new ClsOutlook().GetProperties();

                // The empty entry lets a row have no Outlook field, and after Sort it comes first
                // because an empty string orders before any non-empty one.
                CampiOutlook.Add("");
                CampiOutlook.Sort();

                col.DataSource = CampiOutlook;

                outlookDettaglio = ClsOutlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(outlookTestata.Codicecategoria, outlookTestata.TipoEmail);
                grGrid.DataSource = outlookDettaglio;

                // Only when a saved size exists; otherwise the designer size 692x367 and the
                // CenterScreen start position stay.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_CAMPI", out int recWidth, out int recHeight))
                {
                    this.Width = recWidth;
                    this.Height = recHeight;

                    // Resizing after the form is placed shifts it off center, so it is centered
                    // again.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmImpostazioniOutlookCampi_Load");
            }
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            string errorMess = "";

            // Salva fills errorMess; on failure the form stays open so the mapping can be
            // corrected.
            if (ClsOutlook_Mappatura_Dettaglio.Salva(outlookDettaglio, outlookTestata.Codicecategoria, outlookTestata.TipoEmail, chkDefault.Checked, out errorMess))
            {
                this.Close();
            }
            else
            {
                ClsException.GestException(errorMess, enumErrorType.ERRORE, "tlbSalvaEdEsci_Click");
            }
        }

        private void frmImpostazioniOutlookCampi_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, whether after saving or after Chiudi.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_CAMPI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmImpostazioniOutlookCampi_FormClosed");
            }
        }
    }
}
