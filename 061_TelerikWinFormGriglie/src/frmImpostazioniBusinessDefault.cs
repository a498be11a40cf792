/*
 * Shows the default business entries for one Outlook category and email type in a grid, where only
 * the Selezionato checkbox is editable, and saves that set. The header passed to the constructor
 * supplies the category code and email type. Load fetches the matching collection and binds it to
 * the grid, and Save passes that same bound collection back with the same two keys. The window
 * size is stored on close under one fixed key per login and restored on load when a stored size is
 * found.
 */
namespace TelerikWinFormGriglie
{
    using System;
    using System.Windows.Forms;

    using Telerik.WinControls.UI;

    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities.Utility;

    public partial class frmImpostazioniBusinessDefault : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        private const string NomeClasse = "frmImpostazioniBusinessDefault";

        #region "OggettiBSL"

        /// <summary>
        /// Replaced by the header-taking constructor; with the parameterless constructor, the query
        /// and the save read this fresh instance's values.
        /// </summary>
        ClsOutlook_Mappatura_Testata outlookTestata = new ClsOutlook_Mappatura_Testata();

        /// <summary>
        /// Replaced on every LoadGriglia; grid edits reach this bound instance through data
        /// binding, which is what Save then receives.
        /// </summary>
        ClsOutlook_Business_Default_Collection colloutlookBusiness = new ClsOutlook_Business_Default_Collection();

        #endregion

        #region "Classi di servizio"

        public ClsRecent rec = new ClsRecent();


        #endregion

        #region "Form_Business"

        public frmImpostazioniBusinessDefault()
        {
            InitializeComponent();
            InitializeDesignComponent();

        }

        public void InitializeDesignComponent()
        {
            // The finally block restores the default cursor even if a message lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Formattazione Etichette

                this.Text = this.GetMsg("BB1800CA-E076-4A61-811B-E7F964FF9DE7");
                lblCategoria.Text = this.GetMsg("FFD4BA18-ED83-4DAF-AAEB-DC5005B1B35C");
                lblTipo.Text = this.GetMsg("D5903C82-E529-45A6-BE34-45CA587B86EC");
                radLabel2.Text = this.GetMsg("AFC5899B-8FE4-4155-A6CB-310EAABCA825");
                radLabel4.Text = this.GetMsg("DF6762E9-95F1-4BEF-BB6B-1E00CB922C3F");


            }
            catch (Exception e)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(e.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InitializeDesignComponent"); ;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        public frmImpostazioniBusinessDefault(ClsOutlook_Mappatura_Testata _outlookTestata)
        {
            InitializeComponent();
            InitializeDesignComponent();
            outlookTestata = _outlookTestata;

            // Overwrites the localized texts set by InitializeDesignComponent, so it must run
            // after that call or these header values would be lost.
            lblCategoria.Text = _outlookTestata.Descrizione;
            lblTipo.Text = _outlookTestata.TipoEmail;
        }
        #endregion

        private void frmImpostazioniBusinessDefault_Load(object sender, EventArgs e)
        {
            try
            {
                LoadGriglia();

                // These initial values are never read, because out parameters are always assigned;
                // the size is applied only when GetRecent returns true.
                int width = 100;
                int height = 100;

                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_DEFAULT", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;

                    // Re-centres the form at the restored size.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {

                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "frmImpostazioniBusinessDefault_Load");
            }

        }

        private void LoadGriglia()
        {
            colloutlookBusiness = ClsOutlook_Business_Default.GetDefaultBusinessForCategoriaTipo(outlookTestata.Codicecategoria,outlookTestata.TipoEmail);
            grGrid.DataSource = colloutlookBusiness;
        }

        #region "Tool Bar"

        private void frmImpostazioniBusinessDefault_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // The key must match the one read in Load, or the stored size is never restored.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_DEFAULT", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmImpostazioniBusinessDefault_FormClosed");
            }
        }
        
        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            string errLog = "";

            // Taking focus away from the grid commits an open cell edit into the collection, so
            // the last ticked checkbox is included in the save.
            radMenu.Focus(); //Per forzare l'indicazione di modifica delle celle

            // On failure the form stays open and the returned errLog goes to the exception
            // handler.
            if (ClsOutlook_Business_Default.Salva(colloutlookBusiness, outlookTestata.Codicecategoria, outlookTestata.TipoEmail, out errLog))
            {
                this.Close();
            }
            else
            {
                ClsException.GestException(errLog, enumErrorType.ERRORE, "tlbSalvaEdEsci_Click");
            }
        }
        #endregion
    }
}
