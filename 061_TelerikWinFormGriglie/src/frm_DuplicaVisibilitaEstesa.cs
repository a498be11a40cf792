//CUSTOMIZATION_WITH_EXIT=SI
using System;
using System.Collections.Generic;
using Telerik.WinControls.UI;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_DuplicaVisibilitaEstesa : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Also used by the designer as the form's Name.
        /// </summary>
        private const string NomeClasse = "frm_DuplicaVisibilitaEstesa";

        /// <summary>
        /// Chooses whether the drop-down lists groups (true) or users (false).
        /// </summary>
        private bool bgruppi = false;
        private string strOggettoPartenza = "";
        /// <summary>
        /// The form's result: the value chosen in the drop-down; it stays empty unless Salva is
        /// pressed with a selection.
        /// </summary>
        public string strOggettoDestinazione = "";

        /// <summary>
        /// _strOggettoPartenza must be non-null, since it is trimmed and lowercased in the filters
        /// below.
        /// </summary>
        public frm_DuplicaVisibilitaEstesa(bool _bgruppi, string _strOggettoPartenza)
        {
            InitializeComponent();
            InitializeDesignComponent();
            bgruppi = _bgruppi;
            strOggettoPartenza = _strOggettoPartenza;
            if (!bgruppi)
            {
                // Runs after InitializeDesignComponent, so in the user case this fixed text
                // replaces the looked-up label text.
                lbl.Text = "Selezione utente destinazione";
                List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
                lstUtenti = new ClsUtenti().GetUtenti();
                // Drops the source user with a trimmed, case-insensitive match, so " Admin"
                // removes login "admin" and the source cannot be picked as its own destination.
                lstUtenti.RemoveAll(x => x.Login.Trim().ToLower() == _strOggettoPartenza.Trim().ToLower());
                cmb.DataSource = lstUtenti;
                cmb.DisplayMember = "Login";
                cmb.ValueMember = "Login";
            }
            else
            {
                List<ClsGruppi> lstGruppi = new List<ClsGruppi>();
                lstGruppi = ClsGruppi.GetAllGruppi();
                lstGruppi.RemoveAll(x => x.CodGruppo.Trim().ToLower() == _strOggettoPartenza.Trim().ToLower());
                cmb.DataSource = lstGruppi;
                cmb.DisplayMember = "descrizioneEstesa";
                // Groups show descrizioneEstesa but yield CodGruppo as SelectedValue; users yield
                // Login for both.
                cmb.ValueMember = "CodGruppo";
            }
        }

        #region Traduzione Form
        /// <summary>
        /// Replaces the designer texts through GetMsg lookups; the wait cursor is restored in
        /// finally even if a lookup throws.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = GetMsg("842A53E1-8DAA-408B-B3F1-B086A5F65559");
                this.lbl.Text = GetMsg("3D66C617-3A35-4939-9D30-B8BB450310E7");
                this.btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                this.btnConferma.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");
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
        private void btnConferma_Click(object sender, EventArgs e)
        {
            // Without a selection, for example when the list is empty, the field keeps its empty
            // value, yet the form still closes.
            if (cmb.SelectedValue != null)
                strOggettoDestinazione = cmb.SelectedValue.ToString();
            this.Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        #endregion
    }
}
