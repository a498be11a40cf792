/*
 * Lets the logged-in user pick one active free activity from a grid, confirmed by re-entering
 * their password. On load, the grid is filled from clsWF_MCorpo.GetAll_Attivita_LibereAttive, the
 * force-close checkbox is shown only to administrators, and a saved window size is restored.
 * Elabora validates the password and, when a row is current, copies its codice, the notes and (for
 * administrators) the force-close flag into public members, then closes. Callers read those
 * members after the form closes; the size is saved on close under the same key Load reads.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_SelezionaAttivitaLibera : VELTADEX_RadForm
    {
        private const string NomeClasse = "FrmWF_SelezionaAttivitaLibera";
        public string noteInserite;
        public bool bForzaChiusura;
        /// <summary>
        /// Stays null unless Elabora succeeds with a row selected, so callers can treat null as no
        /// selection.
        /// </summary>
        public int? id_Attivita_Libera { get; set; }
        public ClsRecent rec = new ClsRecent();

        #region FRM

        public FrmWF_SelezionaAttivitaLibera()
        {
            InitializeComponent();
            // Must run after InitializeComponent, because it overwrites captions on controls that
            // the designer code creates.
            InitializeDesignComponent();
            this.id_Attivita_Libera = null;
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                #region CAPTION E MESSAGGI

                this.Text = GetMsg("C9BE7F28-B468-430C-8C56-3C661E07A68A");
                this.btnElabora.Text = GetMsg("EFD4E8E2-A208-4DEC-A99F-4B3AA548EAD9");
                this.chForzaChiusura.Text = GetMsg("8D677805-F35B-4D3E-B4A8-C07FA109BCF2");
                this.radLabel1.Text = GetMsg("C8DAA697-6D84-47FA-B87C-B7B722512B5C");
                this.radLabel2.Text = GetMsg("8C7D8710-E9A8-4B06-85EF-31F9206BB75D");
                

                #endregion CAPTION E MESSAGGI
            }
            catch (Exception ex)
            {
                // The error is logged and swallowed, so any caption not yet set keeps its designer
                // text.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");

            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void FrmWF_SelezionaAttivitaLibera_Load(object sender, EventArgs e)
        {
            try
            {
                LoadGriglia();

                int width = 0;
                int height = 0;
                // The stored size is applied only when GetRecent returns true; otherwise the
                // designer size of 692x517 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_SELEZIONA_ATTIVITA_LIBERA", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FrmWF_SelezionaAttivitaLibera_Load");
            }
        }
   
        private void FrmWF_SelezionaAttivitaLibera_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
            // Uses the same key that Load reads, so the next opening restores this size.
            rec.SetRecent(ClsFramework.Login, "FORM_WF_SELEZIONA_ATTIVITA_LIBERA", this.Width, this.Height);

            }
            catch (Exception ex) { ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "FrmWF_SelezionaAttivitaLibera_FormClosed"); }
        }

        private void LoadGriglia()
        {
            try
            {
                // Set before the data load, so the checkbox visibility is right even if the load
                // throws and is only logged.
                chForzaChiusura.Visible = Lanveren.BusinessObject.GestoreFramework.ClsFramework.IsAmministratore;
                clsWFMCorpoCollectionBindingSource.DataSource = clsWF_MCorpo.GetAll_Attivita_LibereAttive();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "LoadGriglia");
            }
        }

        #endregion FRM

        #region CLICK
        private void btnElabora_Click(object sender, EventArgs e)
        {
            bool ret1 = false;
            bool bPwdScaduta= false;
            bool bPrimoAccesso=false;
            bool bPwdMigliorabile=false;

            // If validation returns false, nothing is set and the form stays open; the out and ref
            // flags are not read afterwards.
            if (ClsSecurity.ValidaLogin(ClsFramework.Login, txtPassword.Text, out ret1, true, ClsStrutture.enumTipoProvenienzaLog.login, ref bPwdScaduta, ref bPrimoAccesso, ref bPwdMigliorabile))
            {
                // With an empty grid Current is null, so the method returns without setting any
                // result and the form stays open.
                if (this.clsWFMCorpoCollectionBindingSource.Current == null)
                    return;
                id_Attivita_Libera = ((Lanveren.BusinessObject.GestoreFramework.clsWF_MCorpo)(this.clsWFMCorpoCollectionBindingSource.Current)).codice;
                noteInserite = txtNote.Text;
                // For non-administrators, bForzaChiusura keeps its prior value, which defaults to
                // false.
                if (ClsFramework.IsAmministratore)
                {
                    bForzaChiusura = chForzaChiusura.Checked;
                }
                this.Close();
            }
        }
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // Closes without setting id_Attivita_Libera, so it remains null.
            this.Close();
        }
        #endregion CLICK
    }
}
