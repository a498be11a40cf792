/*
 * Shows every user except the logged-in one in a grid with a check column, and collects the
 * checked logins into ltUtentiSelezionati when Salva is pressed. If any checked user already has a
 * profile named descrizioneProfilo, a confirm dialog lists the overwrite risk; cancelling empties
 * the list and keeps the form open. The form size is restored on Load and saved on close under a
 * fixed key for the current login.
 */
namespace Lanveren.BusinessObject.ScannerTwain
{
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Telerik.WinControls.UI;
    using Lanveren.BusinessObject.Utilities.Utility;

    public partial class frmSelezionaUtenti : VELTADEX_RadForm
    {
        private const string NomeClasse = "frmSelezionaUtenti";

        #region Declaration

        public ClsRecent rec = new ClsRecent();
        public List<string> ltUtentiSelezionati = new List<string>();
        public string descrizioneProfilo = "";

        #endregion Declaration

        public frmSelezionaUtenti(String _descrizioneProfilo)
        {
            InitializeComponent();
            descrizioneProfilo = _descrizioneProfilo;
        }

        private void frmSelezionaUtenti_Load(object sender, EventArgs e)
        {
            try
            {
                List<ClsUtenti> ltUtenti = new List<ClsUtenti>();

                ClsUtenti.GetUtenti(out ltUtenti);

                // The match ignores case and surrounding spaces, so " Mario" and "MARIO" both
                // remove the same user.
                var objUtenteLogin = ltUtenti.Find(x => x.Login.ToUpper().Trim() == ClsFramework.Login.ToUpper().Trim());
                if (objUtenteLogin != null)
                    ltUtenti.Remove(objUtenteLogin);

                grdSelezionaUtenti.DataSource = ltUtenti;

                //FORM
                int Width, Height;

                // When nothing was stored, GetRecent returns false and the designer size stays in
                // place.
                if (rec.GetRecent(
                        ClsFramework.Login,
                        "FORM_SELEZIONA_UTENTI_PROFILO_SCANNER",
                        out Width,
                        out Height))
                {
                    this.Width = Width;
                    this.Height = Height;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Aggiungi, "frmSelezionaUtenti_Load");
            }
        }

        private void frmSelezionaUtenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login,
                      "FORM_SELEZIONA_UTENTI_PROFILO_SCANNER",
                      this.Width,
                      this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.Aggiungi, "frmSelezionaUtenti_FormClosed");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void grdSelezionaUtenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Only the check column has no FieldName, so it stays editable while Login and any
            // other bound column are blocked.
            if (e.Column.FieldName != "")
                e.Cancel = true;
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            String lstError = "";

            // Commits a pending checkbox edit so the row's latest tick is read below.
            grdSelezionaUtenti.EditorManager.EndEdit();

            foreach (GridViewRowInfo row in grdSelezionaUtenti.Rows)
            {
                bool isSelect = false;
                // A cell never ticked holds null and counts as not selected.
                if (row.Cells["seleziona"].Value != null)
                    isSelect = (bool)row.Cells["seleziona"].Value;

                if (isSelect)
                {
                    // The login is added even when a profile exists; it is then also listed as a
                    // conflict.
                    ltUtentiSelezionati.Add(row.Cells["login"].Value.ToString());

                    //check se esiste il profilo
                    if (ClsAcquisizione_Profili.GetEsistenzaByDescrizioneLogin(descrizioneProfilo, row.Cells["login"].Value.ToString()))
                    {
                        lstError += row.Cells["login"].Value.ToString() + Environment.NewLine;
                    }
                }
            }


            if (!String.IsNullOrEmpty(lstError))
            {
                String messaggio = "Attenzione alcuni utenti hanno un profilo esistente con il nome: " + descrizioneProfilo + ", se si prosegue tali profili saranno sovrascritti. Continuare?";
                DialogResultBF dlr = ClsMessaggioCustom.showOptionOKCancel(enumErrore.AL_EsisteAttivitaSchedulataAssociataRegola, messaggio);

                if (!dlr.Equals(DialogResultBF.OK))
                {
                    // Resetting prevents a second Salva from appending the same logins again.
                    ltUtentiSelezionati = new List<string>();
                    return;
                }
            }
            this.Close();
        }
    }
}
