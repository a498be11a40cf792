/*
 * Shows a confirmation dialog for a workflow activity in which the user re-types their password,
 * can enter notes and, depending on constructor arguments, sees a message, optional checkboxes and
 * a destination-group list. Each constructor stores its flags and then ImpostaVisualizzazioni
 * shows or hides the upper panel's controls, removing that panel when none is shown. On Conferma
 * the password is validated and the choices are copied into fields that the caller reads through
 * the Get methods after the form closes. bProcedi is set to true only on a successful
 * confirmation, so the caller should check GetProcedi before using the other values.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_ConfermaAttivita : VELTADEX_RadForm
    {
        private const string NomeClasse = "FrmWF_ConfermaAttivita";
        /// <summary>
        /// Stays false unless btnConferma_Click passes password validation and the notes check.
        /// </summary>
        bool bProcedi;
        bool bvisualizzaGruppo;
        bool bResetGruppi;
        bool bAnnullamentoFratelli;
        bool bvisualizzaAnnullamentoFratelli;
        bool bNoteObbligatorie;
        bool bVisualizzaForzaChiusura;
        bool bForzaChiusura;
        /// <summary>
        /// Remains null unless ddlGruppi is visible and the binding source has a current item at
        /// confirmation.
        /// </summary>
        ClsGruppi cGruppoSelezionato;
        public ClsGruppi GetGruppoSelezionato()
        {
            return this.cGruppoSelezionato;
        }

        public bool GetProcedi()
        {
            return this.bProcedi;
        }

        public string GetNote()
        {
            return this.Note;
        }

        public bool GetResetGruppi()
        {
            return this.bResetGruppi;
        }

        public bool GetAnnullaFratelliAperti()
        {
            return bAnnullamentoFratelli;
        }

        public bool GetForzaChiusura()
        {
            return bForzaChiusura;
        }



        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// When non-empty, shown in the read-only txtSegnalazione and keeps the upper panel in
        /// place.
        /// </summary>
        private string Messaggio = "";
        /// <summary>
        /// Empty until a confirmation copies txtNote into it.
        /// </summary>
        private string Note = "";

        /// <summary>
        /// This constructor does not call ImpostaVisualizzazioni, so the designer visibility is
        /// kept: txtSegnalazione and chkAggiornaGruppo are visible and the upper panel is not
        /// removed.
        /// </summary>
        public FrmWF_ConfermaAttivita()
        {
            InitializeComponent();
            InitializeDesignComponent();
        }

        #region InitializeDesignComponent@WF_ConfermaAttivita
        /// <summary>Inizializza i controlli del Form @WF_ConfermaAttivita col multilingua</summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is restored in the finally block, whether or not a caption lookup
            // throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Title
                this.Text = GetMsg("ECB9D6AD-1496-4A36-8EC9-3F3E39A0938E");

                //Comandi
                this.btnConferma.Text = GetMsg("F2C67610-B899-4758-9065-F988F671DBAD");
                // Each caption is replaced with the text GetMsg returns for its key, overriding
                // the designer text.
                this.btnAnnulla.Text = GetMsg("40EA7AAD-2374-4A09-B7E0-0E992911FB90");
                this.chChiudiFratelliAperti.Text = GetMsg("4A87C103-DDC2-46BC-9A5D-79CAB2955046");
                this.chForzaChiusura.Text = GetMsg("8B4A022F-C6D1-47B2-9E6E-7BA3FBE7A53C");
                this.chkAggiornaGruppo.Text = GetMsg("3B4D1934-CD17-4E49-8F9B-096F84FD1DE6");
                this.lblGruppoDestinazione.Text = GetMsg("B687F415-945B-4BA8-9819-BBB61059B090");

                this.radLabel1.Text = GetMsg("629C62B5-FFB0-490E-AC4F-5074814F70C0");
                this.radLabel2.Text = GetMsg("DFEED849-F45B-40D5-97FC-CF174AA93177");


            }
            catch (Exception ex)
            {
                // A failure is only logged as a warning, so captions after the failing lookup keep
                // their designer text.
                ClsException.GestException(ex.ToString(),
                                                         enumErrorType.ATTENZIONE,
                                                         "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion


        /// <summary>Costruttore: la maschera chiede di selezionare un gruppo partendo da quello selezionato in griglia </summary>
        public FrmWF_ConfermaAttivita(bool _bvisualizzaSelezioneGruppo,string CodGruppoPartenza, string _Messaggio)
        {
            InitializeComponent();
            InitializeDesignComponent();
            // Here the parallel-activity and force-close checkboxes are always hidden, so whether
            // the upper panel survives depends only on Messaggio being non-empty.
            this.bvisualizzaGruppo = false;
            this.Messaggio = _Messaggio;
            this.bvisualizzaAnnullamentoFratelli = false;
            this.bNoteObbligatorie = false;
            this.bVisualizzaForzaChiusura = false;

            this.ddlGruppi.Visible = _bvisualizzaSelezioneGruppo;
            this.lblGruppoDestinazione.Visible = _bvisualizzaSelezioneGruppo;
            if (_bvisualizzaSelezioneGruppo)
            {
                // Whatever GetAllGruppi returns is filtered in place before being bound.
                List<ClsGruppi> lstClsGruppi = ClsGruppi.GetAllGruppi();

                // si toglie il gruppo partenza
                lstClsGruppi.RemoveAll(x => x.CodGruppo == CodGruppoPartenza);
                // Feeds ddlGruppi, which shows DescrizioneEstesa and uses CodGruppo as value; the
                // starting group has already been removed so it cannot be picked.
                this.clsGruppiBindingSource.DataSource = lstClsGruppi;
            }
            ImpostaVisualizzazioni();
        }

        public FrmWF_ConfermaAttivita(bool _bvisualizzaGruppo, string _Messaggio,
                                      bool _bvisualizzaAnnullamentoFratelli, bool _bNoteObbligatorie, bool _bViewForzaChiusura)
        {
            InitializeComponent();
            InitializeDesignComponent();
            // In this constructor the group list is always hidden; bvisualizzaGruppo only keeps
            // the upper panel visible.
            this.bvisualizzaGruppo = _bvisualizzaGruppo;
            this.Messaggio = _Messaggio;
            this.bvisualizzaAnnullamentoFratelli = _bvisualizzaAnnullamentoFratelli;
            this.bNoteObbligatorie = _bNoteObbligatorie;
            this.bVisualizzaForzaChiusura = _bViewForzaChiusura;
            this.ddlGruppi.Visible = false;
            this.lblGruppoDestinazione.Visible = false;
            ImpostaVisualizzazioni();
        }



        private void FrmWF_ConfermaAttivita_Load(object sender, EventArgs e)
        {
            try
            {
                string stringaErrore = string.Empty;
                // Centering runs on Load, after the constructors may have changed the form height.
                CenterToScreen();


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                                                         enumErrorType.ATTENZIONE,
                                                         "FrmWF_ConfermaAttivita_Load");
            }


        }

        /// <summary>
        /// Sets each upper-panel control's visibility from the stored flags, and
        /// bVisualizzaCernieraMobile turns true as soon as any of them is to be shown.
        /// </summary>
        private void ImpostaVisualizzazioni()
        {
            chChiudiFratelliAperti.Checked = false;

            bool bVisualizzaCernieraMobile = false;

            if (this.bvisualizzaGruppo)
            {
                // chkAggiornaGruppo is hidden in both branches, so after a parameterised
                // constructor GetResetGruppi returns false.
                this.chkAggiornaGruppo.Visible = false;
                bVisualizzaCernieraMobile = true;
            }
            else
            {
                this.chkAggiornaGruppo.Visible = false;
            }


            if (!string.IsNullOrEmpty(Messaggio))
            {
                this.txtSegnalazione.Text = Messaggio;
                bVisualizzaCernieraMobile = true;
            }
            else
            {
                this.txtSegnalazione.Visible = false;
            }

            if (this.bvisualizzaAnnullamentoFratelli)
            {
                this.chChiudiFratelliAperti.Visible = true;
                bVisualizzaCernieraMobile = true;
            }
            else
            {
                this.chChiudiFratelliAperti.Visible = false;
            }

            if (this.bVisualizzaForzaChiusura)
            {
                this.chForzaChiusura.Visible = true;
                bVisualizzaCernieraMobile = true;
            }
            else
            {
                this.chForzaChiusura.Visible = false;
            }





            // With nothing to show above, the upper panel is removed and the form is shrunk to the
            // lower panel height plus 25; with the designer height of 194 that gives 219.
            if (!bVisualizzaCernieraMobile)
            {
                this.Height = this.splitPanel2.Height + 25;

                this.splitContenitorePadre.Controls.Remove(this.splitPanel1);
                this.splitContenitorePadre.AutoSize = true;
                this.splitContenitorePadre.Dock = DockStyle.Fill;
                this.splitPanel2.Dock = DockStyle.Fill;

                this.splitPanel2.AutoSize = true;
            }
        }

        private void FrmWF_ConfermaAttivita_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Runs on every close, including Annulla, storing the size under a fixed key for
                // the current login.
                rec.SetRecent(ClsFramework.Login, "FORM_WF_CONFERMA_APERTURA_ATTIVITA", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(),
                                                         enumErrorType.ERRORE,
                                                         "FrmWF_ConfermaAttivita_FormClosed");
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            string stringaErrore = string.Empty;

            bool bIsAdmin = false;
            bool Amministratore = false;
            bool Supervisore = false;
            bool UserISystem = false;
            // The password is checked for the currently logged-in user; the role flags filled by
            // the call are not used afterwards, and on a failed check the method does nothing,
            // leaving the dialog open.
            bool bValido = ClsSecurity.ValidaLogin(ClsFramework.Login, txtPassword.Text, out bIsAdmin, true, ClsStrutture.enumTipoProvenienzaLog.MAIN,
                                                    ref Amministratore, ref Supervisore, ref UserISystem);
            if (bValido)
            {
                // Whitespace-only notes count as empty; the error is raised before any result
                // field is set, and the dialog stays open.
                if (this.bNoteObbligatorie && string.IsNullOrEmpty(this.txtNote.Text.Trim()))
                {
                    ClsException.GestException(enumErrore.frmWF_ConfermaAttivita_NoteObbligatorie, enumErrorType.ERRORE);
                    return;
                }

                // Results are stored before Close so they are readable by the caller once the
                // dialog returns.
                this.bProcedi = true;
                this.Note = this.txtNote.Text;
                this.bResetGruppi = this.chkAggiornaGruppo.Checked;
                this.bAnnullamentoFratelli = this.chChiudiFratelliAperti.Checked;
                this.bForzaChiusura = this.chForzaChiusura.Checked;

                // The group is read only when the dropdown is shown; any exception while reading
                // or casting the current item is swallowed, leaving cGruppoSelezionato null.
                if (this.ddlGruppi.Visible)
                {
                    try
                    {
                        if (this.clsGruppiBindingSource.Current != null)
                        {
                            cGruppoSelezionato = (ClsGruppi)this.clsGruppiBindingSource.Current;
                        }
                    }
                    catch (Exception)
                    {
                        //non fare nulla
                    }
                }

                this.Close();
            }
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            // Closes without touching the result fields, so GetProcedi still returns false.
            this.Close();
        }
    }
}
