/*
 * Event handlers for a settings form: folder pickers, save and restore buttons, checkbox toggles,
 * buttons that switch registry switches on and off, e-mail and domain-user tests, and the load and
 * close steps. Load binds every group and category combo, fills the controls from the parameter
 * object through ImpostaFormByClsParametri, and paints three registry status labels. Most toggle
 * handlers only raise the shared bCambiamentiAvvenuti flag, and the save path reads
 * oldCartellaBaseIndicizzati and bCartellaBaseIndicizzatiCambiata. The form size is read back per
 * login at load and stored again at close, both under the key "FORM_PARAMETRI".
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Parametri : VELTADEX_RadForm
    {
        #region "Eventi"

        /// <summary>
        /// A non-empty path must name an existing folder (EsistenzaCartella with false) before
        /// ImpostaCartella runs. A missing folder gives a warning and puts focus back in the box.
        /// An empty box goes straight to ImpostaCartella, whose return value always replaces the
        /// text.
        /// </summary>
        private void btnPathAggiornamenti_Click(object sender, EventArgs e)
        {
            try
            {
                //Apro Cartella di rete
                if (!this.txtPathAggiornamenti.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(this.txtPathAggiornamenti.Text, false))
                    {
                        // The current text is handed to ImpostaCartella, so the folder chooser
                        // starts from the path already typed.
                        this.txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(this.txtPathAggiornamenti.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.LAG_Errore_Cartella_inesistente, enumErrorType.ATTENZIONE);
                        // Focus goes to the text box hosted inside the Telerik control, so the
                        // user can correct the path at once.
                        this.txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    this.txtPathAggiornamenti.Text = ClsFunzioni.ImpostaCartella(this.txtPathAggiornamenti.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPathAggiornamenti_Click");
                // Focus also returns to the path box after an unexpected error, as in the
                // missing-folder branch.
                this.txtPathAggiornamenti.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Reloads every control from the current parameter object, which drops unsaved edits, but
        /// only after the user answers Yes.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                if (ClsMessaggioCustom.show(enumErrore.WF_Msg_I_conf_ripristina, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                {
                    this.ImpostaFormByClsParametri();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        /// <summary>
        /// Copies the form into the parameter object and goes on only if ImpostaClsParametriByForm
        /// returns true. It may ask about a changed base folder for indexed files, then runs
        /// ApplicaSicurezzaEstesa and ValidaDati in that order.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                if (ImpostaClsParametriByForm())
                {
                    // Asks only when the change has not yet been confirmed, the new path differs
                    // from the old one, and an old path exists. Example: old "A", new "B", flag
                    // false gives a prompt. Old empty, or new equal to "A", gives none. After a
                    // Yes the flag stays true, so later saves skip the question.
                    if (!this.bCartellaBaseIndicizzatiCambiata && !this.param.PathBaseFileIndicizzati.Equals(this.oldCartellaBaseIndicizzati) && !this.oldCartellaBaseIndicizzati.Equals(string.Empty))
                    {
                        if (ClsMessaggioCustom.show(enumErrore.WFm_Msg_I_ConfParamOldNew, MessageBoxButtonsBF.YesNo) == DialogResultBF.Yes)
                        {
                            this.bCartellaBaseIndicizzatiCambiata = true;
                        }
                        else
                        {
                            // On No the stored path goes back to the old value, and that value is
                            // the one that reaches ApplicaSicurezzaEstesa and ValidaDati below.
                            this.param.PathBaseFileIndicizzati = this.oldCartellaBaseIndicizzati;
                        }
                    }

                    // Runs on every successful save whatever the answer above, so the extended
                    // security settings are applied even when the folder change was refused.
                    this.ApplicaSicurezzaEstesa();
                    this.ValidaDati();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }

        /// <summary>
        /// Every plain toggle handler below only marks the form as changed.
        /// </summary>
        private void chkCancellazioneBatch_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chbAbilitaModificheStorico_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkNuovoFascicoloVisibileTuttiUtenti_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkMsgIndicizzazioneKo_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkMsgIndicizzazioneOK_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        /// <summary>
        /// Besides marking a change, this ties the threshold box and the compression-failure
        /// message option to this checkbox. Both are enabled only while compression is checked.
        /// </summary>
        private void chkComprimiFilePDFMaggioriSoglia_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;

            if (this.chkComprimiFilePDFMaggioriSoglia.Checked)
            {
                this.txtSogliaCompressione.Enabled = true;
                this.chkMsgCompressioneFileKo.Enabled = true;
            }
            else
            {
                this.txtSogliaCompressione.Enabled = false;
                this.chkMsgCompressioneFileKo.Enabled = false;
            }
        }

        private void chkMsgCompressioneFileKo_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkFiltroAutomaticoFormRicercaFiltriCateg_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkRicercaAutomaticaFormSceltaFascicoli_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkValidaUtentiGestionale_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        private void chkAggiornamentiAutomatici_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        /// <summary>
        /// This toggle is left to AbilitaCheckInOut and does not set bCambiamentiAvvenuti here.
        /// </summary>
        private void chkAbilitaCheckInOut_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.AbilitaCheckInOut();
        }

        private void chkAbilitaCreazioneThumbnail_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            this.bCambiamentiAvvenuti = true;
        }

        /// <summary>
        /// The activate and deactivate buttons each write one registry value under
        /// HKEY_LOCAL_MACHINE with SettaParametro. The buttons for one switch share its description
        /// and value name and differ only in the flag and the value written. Each then refreshes
        /// its status label with false.
        /// </summary>
        private void btnAttivaIntegrazioneGestionale_Click(object sender, EventArgs e)
        {
            // Activating integration writes "S" to BusinessFileAttivo. Deactivating writes "N".
            this.SettaParametro("Integrazione con gestionale", true, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "BusinessFileAttivo", "S");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeIntegrazioneGestionale(false);
        }

        private void btnDisattivaIntegrazioneGestionale_Click(object sender, EventArgs e)
        {
            this.SettaParametro("Integrazione con gestionale", false, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "BusinessFileAttivo", "N");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeIntegrazioneGestionale(false);
        }

        private void btnAttivaMsgConfArchAutom_Click(object sender, EventArgs e)
        {
            this.SettaParametro("Messaggio conferma archiviazione automatica", true, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "ConfermaArchiviazioneAutomatica", "S");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeMessaggioConfermaArchAutomatica(false);
        }

        private void btnDisattivaMsgConfArchAutom_Click(object sender, EventArgs e)
        {
            this.SettaParametro("Messaggio conferma archiviazione automatica", false, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "ConfermaArchiviazioneAutomatica", "N");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeMessaggioConfermaArchAutomatica(false);
        }

        private void btnAttivaMsgOutlookAddin_Click(object sender, EventArgs e)
        {
            // For e-mail conversion the values are inverted: activating writes "N" to Email_eml
            // and deactivating writes "S". The load check tests for "N" as well.
            this.SettaParametro("Conversione E-mail in .pdf", true, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "Email_eml", "N");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeMessaggioOutlookAddin(false);
        }

        private void btnDisattivaMsgOutlooAddIn_Click(object sender, EventArgs e)
        {
            this.SettaParametro("Conversione E-mail in .pdf", false, Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "Email_eml", "S");

            //Mi ricordo lo stato attuale della modifica
            this.SettaStatoAttualeMessaggioOutlookAddin(false);
        }

        /// <summary>
        /// The three status buttons call the same refresh methods as the switch buttons, but pass
        /// true.
        /// </summary>
        private void btnStatoAttualeIntegrazioneGestionale_Click(object sender, EventArgs e)
        {
            this.SettaStatoAttualeIntegrazioneGestionale(true);
        }

        private void btnStatoAttualeMsgConfArchAutom_Click(object sender, EventArgs e)
        {
            this.SettaStatoAttualeMessaggioConfermaArchAutomatica(true);
        }

        private void btnStatoAttualeMsgOutlookAddin_Click(object sender, EventArgs e)
        {
            this.SettaStatoAttualeMessaggioOutlookAddin(true);
        }

        private void btnApplicaSicurezzaEstesa_Click(object sender, EventArgs e)
        {
            this.ApplicaSicurezzaEstesa();
        }

        /// <summary>
        /// Sends a test e-mail with the SMTP fields exactly as typed, port included as text. The
        /// outcome is reported as an error carrying strErr, or as an information message.
        /// </summary>
        private void btnTestEmail_Click(object sender, EventArgs e)
        {
            string strErr;

            // strErr is filled by InvioEmailTest through the out parameter and is used only in the
            // failure message.
            if (!ClsHelperEmail.InvioEmailTest(this.txtSmtpHost.Text, this.txtSmtpIndirizzoFrom.Text, this.txtSmtpUsername.Text, this.txtSmtpPassword.Text, this.txtSmtpPorta.Text, out strErr))
            {
                ClsException.GestException("Errore nel test di invio email. Err: " + strErr, enumErrorType.ERRORE, "btnTestEmail_Click");
            }
            else
            {
                ClsException.GestException("Il test di invio email è terminato con successo", enumErrorType.INFORMAZIONE, "btnTestEmail_Click");
            }
        }

        /// <summary>
        /// Builds an Impersonator from the typed user, domain and password and reads bUtenteValido.
        /// The using block disposes it right after the check.
        /// </summary>
        private void btnSicurezzaTest_Click(object sender, EventArgs e)
        {
            using (Impersonator imp = new Impersonator(this.txtSicurezzaUtente.Text, this.txtSicurezzaDominio.Text, this.txtSicurezzaPassword.Text))
            {
                if (imp.bUtenteValido)
                {
                    // Both outcomes go through GestException with the same error type. Only the
                    // message text differs, and the failure text adds imp.Error.
                    ClsException.GestException("L'utente di dominio è valido", enumErrorType.ERRORE, "btnSicurezzaTest_Click");
                }
                else
                {
                    ClsException.GestException("L'utente di dominio non è stato validato. Err: " + imp.Error, enumErrorType.ERRORE, "btnSicurezzaTest_Click");
                }
            }
        }

        /// <summary>
        /// Same flow as the updates-folder button for the signed-files path. The only difference is
        /// the true passed to EsistenzaCartella.
        /// </summary>
        private void btnPathFirmati_Click(object sender, EventArgs e)
        {
            try
            {
                //Apro Cartella di rete
                if (!this.txtPathFirmati.Text.Equals(string.Empty))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(this.txtPathFirmati.Text, true))
                    {
                        this.txtPathFirmati.Text = ClsFunzioni.ImpostaCartella(this.txtPathFirmati.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.LAG_Errore_Cartella_inesistente, enumErrorType.ATTENZIONE);
                        this.txtPathFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
                    }
                }
                else
                {
                    this.txtPathFirmati.Text = ClsFunzioni.ImpostaCartella(this.txtPathFirmati.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPathFirmati_Click");
                this.txtPathFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Runs in a fixed order: reset the state flags, bind the combos, fill the controls from
        /// the parameters, read the registry states, apply the licence check, restore the size. An
        /// exception at any step skips every later step and is only reported.
        /// </summary>
        private void Frm_Parametri_Load(object sender, EventArgs e)
        {
            try
            {
                // The change and folder-confirmation flags start false and the old folder starts
                // empty. Unless ImpostaFormByClsParametri sets oldCartellaBaseIndicizzati, the
                // save prompt stays off because it needs a non-empty old path.
                this.bCambiamentiAvvenuti = false;
                this.bCartellaBaseIndicizzatiCambiata = false;
                this.oldCartellaBaseIndicizzati = string.Empty;


                // Each group combo gets its own list from a separate GetGruppi call rather than
                // sharing one instance. CodGruppo serves as both value and display text.
                List<ClsGruppi> lstGruppi = new List<ClsGruppi>();
                var cls = new ClsGruppi();
                cls.GetGruppi(out lstGruppi);
                this.cmbGruppo.ValueMember = "CodGruppo";
                this.cmbGruppo.DisplayMember = "CodGruppo";
                this.cmbGruppo.DataSource = lstGruppi;
                // An empty item is added after binding, so each group combo also offers a blank
                // choice.
                this.cmbGruppo.Items.Add(new RadListDataItem(string.Empty, string.Empty));

                List<ClsGruppi> lstGruppiWF = new List<ClsGruppi>();
                cls.GetGruppi(out lstGruppiWF);
                this.ddlGruppoWFlow.ValueMember = "CodGruppo";
                this.ddlGruppoWFlow.DisplayMember = "CodGruppo";
                this.ddlGruppoWFlow.DataSource = lstGruppiWF;
                this.ddlGruppoWFlow.Items.Add(new RadListDataItem(string.Empty, string.Empty));

                List<ClsGruppi> lstGruppiProt = new List<ClsGruppi>();
                cls.GetGruppi(out lstGruppiProt);
                this.cmbProtocollo.ValueMember = "CodGruppo";
                this.cmbProtocollo.DisplayMember = "CodGruppo";
                this.cmbProtocollo.DataSource = lstGruppiProt;
                this.cmbProtocollo.Items.Add(new RadListDataItem(string.Empty, string.Empty));

                // Each category combo gets its own list, ordered by Descrizione. An extra
                // TestaCategoria built from the form is appended, and the selection is set to the
                // value 0.
                List<TestaCategoria> lstTestate = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstTestate.Add(new TestaCategoria(this));
                this.cmbNotifiche.DisplayMember = "Descrizione";
                this.cmbNotifiche.ValueMember = "Codice";
                this.cmbNotifiche.DataSource = lstTestate;
                this.cmbNotifiche.SelectedValue = 0;

                List<TestaCategoria> lstTestateAll = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstTestateAll.Add(new TestaCategoria(this));
                this.ddlCategoriaAllegati.DisplayMember = "Descrizione";
                this.ddlCategoriaAllegati.ValueMember = "Codice";
                this.ddlCategoriaAllegati.DataSource = lstTestateAll;
                this.ddlCategoriaAllegati.SelectedValue = 0;

                List<TestaCategoria> lstTestateManuale = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstTestateManuale.Add(new TestaCategoria(this));
                this.ddlCategoriaManuale.DisplayMember = "Descrizione";
                this.ddlCategoriaManuale.ValueMember = "Codice";
                this.ddlCategoriaManuale.DataSource = lstTestateManuale;
                this.ddlCategoriaManuale.SelectedValue = 0;

                List<TestaCategoria> lstFEPassiveTestate = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstFEPassiveTestate.Add(new TestaCategoria(this));
                this.cmbFEPassive.DisplayMember = "Descrizione";
                this.cmbFEPassive.ValueMember = "Codice";
                this.cmbFEPassive.DataSource = lstFEPassiveTestate;
                this.cmbFEPassive.SelectedValue = 0;

                List<TestaCategoria> lstNotificheFEPassiveTestate = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstNotificheFEPassiveTestate.Add(new TestaCategoria(this));
                this.cmbNotificheFE_Passive.DisplayMember = "Descrizione";
                this.cmbNotificheFE_Passive.ValueMember = "Codice";
                this.cmbNotificheFE_Passive.DataSource = lstNotificheFEPassiveTestate;
                this.cmbNotificheFE_Passive.SelectedValue = 0;

                List<TestaCategoria> lstAutoFatture = ClsCategoria.GetTestateOrderBy("Descrizione");
                lstAutoFatture.Add(new TestaCategoria(this));
                this.ddlCategoriaAllegatiAutofatture.DisplayMember = "Descrizione";
                this.ddlCategoriaAllegatiAutofatture.ValueMember = "Codice";
                this.ddlCategoriaAllegatiAutofatture.DataSource = lstAutoFatture;
                this.ddlCategoriaAllegatiAutofatture.SelectedValue = 0;

                // Runs only after every combo has its data source. Any toggle event it raises
                // while filling checkboxes sets bCambiamentiAvvenuti again.
                ImpostaFormByClsParametri();

                //Leggo lo stato delle voci di menu
                bool strValue;
                // The expected value passed here matches what the matching activate button writes
                // ("S"). The bool result picks either green "ATTIVATO" or red "DISATTIVATO".
                this.ControlloStatoParametro("Integrazione con gestionale", Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "BusinessFileAttivo", "S", false, false, out strValue);
                if (strValue)
                {
                    this.lblStatoAttualeIntegrazBus.Text = "ATTIVATO";
                    this.lblStatoAttualeIntegrazBus.ForeColor = Color.Green;
                }
                else
                {
                    this.lblStatoAttualeIntegrazBus.Text = "DISATTIVATO";
                    this.lblStatoAttualeIntegrazBus.ForeColor = Color.Red;
                }

                this.ControlloStatoParametro("Messaggio conferma archiviazione automatica", Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "ConfermaArchiviazioneAutomatica", "S", false, false, out strValue);
                if (strValue)
                {
                    this.lblStatoAttualeConfArchAuto.Text = "ATTIVATO";
                    this.lblStatoAttualeConfArchAuto.ForeColor = Color.Green;
                }
                else
                {
                    this.lblStatoAttualeConfArchAuto.Text = "DISATTIVATO";
                    this.lblStatoAttualeConfArchAuto.ForeColor = Color.Red;
                }

                // For the Outlook add-in the expected value is "N", the same value its activate
                // button writes.
                this.ControlloStatoParametro("Conversione E-mail in .pdf (Outlook Add-in)", Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "Email_eml", "N", false, false, out strValue);
                if (strValue)
                {
                    this.lblStatoAttualeOutlookAddin.Text = "ATTIVATO";
                    this.lblStatoAttualeOutlookAddin.ForeColor = Color.Green;
                }
                else
                {
                    this.lblStatoAttualeOutlookAddin.Text = "DISATTIVATO";
                    this.lblStatoAttualeOutlookAddin.ForeColor = Color.Red;
                }

                // controllo se presente modulo sicurezza estesa
                var security = new ClsSecurity(this);
                // This runs after the form is filled, so without the licensed module the security
                // checkbox ends up disabled and unchecked, whatever the parameters held.
                if (!security.IsModuloPresenteSuLic(ClsStrutture.enumModuli.SICUREZZAESTESA, true))
                {
                    this.chkAbilitaSicurezza.Enabled = false;
                    this.chkAbilitaSicurezza.Checked = false;
                }

                // controllo se posso ridimensionare form
                int width;
                int height;
                // The size is restored and the form centred only when GetRecent finds a saved size
                // for this login. Otherwise the designer size stays.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_PARAMETRI", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Parametri_Load");
            }
        }

        /// <summary>
        /// Stores the current width and height under the same login and key that Load reads, so the
        /// next opening reuses them. A failure is only reported.
        /// </summary>
        private void Frm_Parametri_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // archivio ultima dimensione utilizzata 
                this.rec.SetRecent(ClsFramework.Login, "FORM_PARAMETRI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_Parametri_FormClosed");
            }
        }
        #endregion
    }
}
