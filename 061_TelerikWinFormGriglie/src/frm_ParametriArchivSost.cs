/*
 * Edits one stored record of archiving and digital-signature parameters. On Load, the group and
 * category drop-downs are bound to their lists and then LoadDati copies the record into the
 * controls. The drop-downs must be bound before that copy, so that the stored codes can match list
 * items. Salva reads the record again, overwrites its fields from the controls, and writes it only
 * if Valida accepts it. Annulla reruns LoadDati, which throws away unsaved edits. Each "..."
 * button checks the typed folder with SetPath rather than opening a browser.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frm_ParametriArchivSost : VELTADEX_RadForm
    {
        public bool bCambiamentiAvvenuti;

        /// <summary>
        /// InitializeComponent builds the controls with their designer captions, and
        /// InitializeDesignComponent then replaces those captions with localized text. Any
        /// exception is reported through ClsException and not rethrown, so the form is still
        /// created, possibly only half set up.
        /// </summary>
        public frm_ParametriArchivSost()
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Returns true only when Valida passes and Update completes. It returns false when
        /// validation fails or when any step throws; in that case the error is reported and nothing
        /// is written.
        /// </summary>
        private bool Salva()
        {
            // This instance is discarded at once: the next step replaces it with the record that
            // GetRecordParametri returns.
            ClsASFDParametri oParam = new ClsASFDParametri(this);
            try
            {
                #region Recupero la riga di parametri per l'UPD
                // Starting from the stored record means that fields this form does not show keep
                // their stored values when Update writes the record back.
                oParam = ClsASFDParametri.GetRecordParametri();
                #endregion

                #region Imposto i campi letti in Pagina

                oParam.senderPerGestore = this;
                oParam.PathBaseLottiFirmati = txtPathBaseLottiFirmati.Text;
                oParam.PathBaseLottiMasterizzati = txtPathBaseLottiMasterizzati.Text;
                oParam.PathPacchettiVersamento = txtArchiviazioneSostitutiva.Text;
                oParam.CreazioneXmlPostelInChiusuraLotti = chkFileFirmatiInLottiChiusi.Checked;
                oParam.ControlloValiditaCertificatoFirmaDigitale = chkControllaValiditaCertificatoFirma.Checked;
                oParam.ControlloValiditaCertificatoFirmaDigitale = chkControllaValiditaCertificatoFirma.Checked;
                oParam.ProgrNumericiDaUno = chkProgressiviPartonoDaUno.Checked;
                oParam.RichiediTimestamp = chkRichiediTimestamp.Checked;
                oParam.VerificaCRL = chkVerificaCRL.Checked;
                oParam.AmmettiTutteLeEsten = chkAmmettiTutteLeEsten.Checked;


                // When nothing is selected, the code is stored as "". This is the same value as
                // the blank item that Load adds to the list.
                if (cmbGruppo.SelectedValue != null)
                {
                    oParam.CodGruppo = cmbGruppo.SelectedValue.ToString();
                }
                else
                {
                    oParam.CodGruppo = "";
                }

                if (cmbVerificatore.SelectedValue != null)
                {
                    oParam.CodGruppoVerificatore = cmbVerificatore.SelectedValue.ToString();
                }
                else
                {
                    oParam.CodGruppoVerificatore = "";
                }

                // These nullable fields are cleared first, so an empty text box or an unset
                // drop-down saves null instead of the old value. PercentualeControlloIntegrita is
                // not cleared here, so if its text box is empty the stored percentage stays as it
                // was.
                oParam.idCategorieRicevute = null;
                oParam.idCatIndicePdV = null;
                oParam.idCatIndicePdD = null;
                oParam.idCatRappContrInteg = null;
                oParam.NumMinAnniVerif = null;
                oParam.NumGGAvviso = null;

                if (cmbRicevute.SelectedValue != null)
                {
                    // A value that is empty or converts to 0 leaves idCategorieRicevute null. For
                    // example, "12" stores 12, while "0" stores null. Text that is not numeric
                    // makes Convert.ToInt32 throw, so Salva ends in the catch and returns false.
                    if (!String.IsNullOrEmpty(cmbRicevute.SelectedValue.ToString()) && Convert.ToInt32(cmbRicevute.SelectedValue.ToString()) != 0)
                        oParam.idCategorieRicevute = Convert.ToInt32(cmbRicevute.SelectedValue.ToString());
                }

                // The same rule applies to the three category drop-downs below: a value that
                // converts to 0 leaves the field null, and any other value is stored as an
                // integer.
                if ((cmbIndicePdV.SelectedValue != null) && (Convert.ToInt32(cmbIndicePdV.SelectedValue) != 0))
                {
                    if (!String.IsNullOrEmpty(cmbIndicePdV.SelectedValue.ToString()))
                        oParam.idCatIndicePdV = Convert.ToInt32(cmbIndicePdV.SelectedValue.ToString());
                }
                if ((cmbIndicePdD.SelectedValue != null) && (Convert.ToInt32(cmbIndicePdD.SelectedValue) != 0))
                {
                    if (!String.IsNullOrEmpty(cmbIndicePdD.SelectedValue.ToString()))
                        oParam.idCatIndicePdD = Convert.ToInt32(cmbIndicePdD.SelectedValue.ToString());
                }
                if ((cmbRappControlloInteg.SelectedValue != null) && (Convert.ToInt32(cmbRappControlloInteg.SelectedValue) != 0))
                {
                    if (!String.IsNullOrEmpty(cmbRappControlloInteg.SelectedValue.ToString()))
                        oParam.idCatRappContrInteg = Convert.ToInt32(cmbRappControlloInteg.SelectedValue.ToString());
                }
                // Convert.ToInt16 throws on text that is not numeric, such as "5a". The catch
                // below then reports the error and the record is not saved. The designer's
                // MaxLength of 3 keeps typed values within Int16 range, for example "999".
                if (!String.IsNullOrEmpty(txtNumMinAnniVerif.Text))
                {
                    oParam.NumMinAnniVerif = Convert.ToInt16(txtNumMinAnniVerif.Text);
                }

                if (!String.IsNullOrEmpty(txtNumGGAvviso.Text))
                {
                    oParam.NumGGAvviso = Convert.ToInt16(txtNumGGAvviso.Text);
                }

                // This is converted with Convert.ToInt32, unlike the two Int16 fields above.
                // Nothing here limits the value to 0–100; any range rule is left to Valida.
                if (!String.IsNullOrEmpty(txtPercentuleControllo.Text))
                {
                    oParam.PercentualeControlloIntegrita = Convert.ToInt32(txtPercentuleControllo.Text);
                }

                #endregion

                #region Validazione e UPD

                // On false nothing is written and the form keeps the edited values, so the user
                // can correct them and save again.
                if (oParam.Valida())
                {
                    oParam.Update();
                    // The success message is shown only after Update returns without throwing.
                    ClsException.GestException(enumErrore.OPE_SUCCESS, enumErrorType.INFORMAZIONE);
                    return true;
                }
                else
                    return false;

                #endregion
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return false;
            }
            finally
            {
                oParam = null;
            }
        }

        /// <summary>
        /// Bound to the Chiudi menu item. It closes without saving, so any unsaved edits are lost.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Bound to the Annulla menu item. It rereads the stored record and overwrites every field
        /// currently on the form.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            LoadDati();
        }

        /// <summary>
        /// Closes only when Salva returns true, so a validation failure or an error leaves the form
        /// open with the user's edits.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            if (Salva())
                this.Close();
        }

        /// <summary>
        /// Bound to the Salva menu item. The result is ignored, and the form stays open whether or
        /// not the save succeeded.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        /// <summary>
        /// Checks that the folder typed in txt exists; bImpersonator is passed through to
        /// EsistenzaCartella. An existing folder, or empty text, is rewritten in the form
        /// ImpostaCartella produces. A folder that is missing is reported with its path, focus
        /// returns to the field, and the text is replaced by ImpostaCartella("").
        /// </summary>
        private void SetPath(RadTextBox txt, bool bImpersonator)
        {
            try
            {
                if (!String.IsNullOrEmpty(txt.Text))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(txt.Text, bImpersonator))
                    {
                        txt.Text = ClsFunzioni.ImpostaCartella(txt.Text);
                    }
                    else
                    {
                        ClsException.GestException(enumErrore.PERCORSO_NON_EFFETTIVO, enumErrorType.ERRORE, txt.Text);
                        // RadTextBox wraps a hosted standard text box. Selecting the hosted
                        // control puts keyboard focus inside the field, so the user can retype the
                        // path right away.
                        var host = (RadHostItem)txt.TextBoxElement.TextBoxItem;
                        host.HostedControl.Select();
                        txt.Text = ClsFunzioni.ImpostaCartella("");
                    }
                }
                else
                {
                    txt.Text = ClsFunzioni.ImpostaCartella(txt.Text);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnPathBaseFileSalvati_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// All three folder buttons call SetPath with bImpersonator set to true.
        /// </summary>
        private void btnPathBaseLottiFirmati_Click(object sender, EventArgs e)
        {
            try
            {
                SetPath(txtPathBaseLottiFirmati, true);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnPathBaseLottiMasterizzati_Click(object sender, EventArgs e)
        {
            try
            {
                SetPath(txtPathBaseLottiMasterizzati, true);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        #region LOCALIZZAZIONE
        /// <summary>
        /// Replaces the designer captions with messages looked up by GetMsg key, showing the wait
        /// cursor meanwhile. Because the assignments run in sequence, an exception partway through
        /// leaves the remaining captions at their designer text. The finally block restores the
        /// cursor either way. radLabel3 is localized even though the designer hides it.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Text = GetMsg("8E9AC48E-8FBB-46FA-8B62-0AD55F8F55CB");
                chkAmmettiTutteLeEsten.Text = GetMsg("8F7F9773-CAB8-4938-BA29-C09CCC65106E");
                chkControllaValiditaCertificatoFirma.Text = GetMsg("F37BF8DD-9C16-45F9-9EA5-5FAFFEAEFD54");
                chkFileFirmatiInLottiChiusi.Text = GetMsg("B51C3A8F-BAC3-44AD-B39F-A665F40A7B18");
                chkProgressiviPartonoDaUno.Text = GetMsg("9DB390F6-7AA1-483D-BC8C-49402C2633C9");
                chkRichiediTimestamp.Text = GetMsg("2CB31A5D-8C4D-4C89-8A0E-85F28A179CA9");
                chkVerificaCRL.Text = GetMsg("49FB8BB5-EF68-4464-A017-0160B336021F");
                radGroupBox1.Text = GetMsg("7F197A77-6099-44DD-AE14-387DAE31CD01");
                radGroupBox2.Text = GetMsg("EE2CA810-5CDF-4C76-9215-738DEA5F2DA6");
                radGroupBox3.Text = GetMsg("1AE60759-C6EF-476C-B415-56B665759F8C");
                radGroupBox4.Text = GetMsg("5F789334-6468-4EFF-A798-8EB8ECFF4D33");
                radGroupBox5.Text = GetMsg("53960GARDENIA-1F3E-4F0B-931F-23C462EA0D0A");
                radLabel1.Text = GetMsg("F4807379-9CED-4D71-9B0B-94FD30675752");
                radLabel10.Text = GetMsg("9CEB9761-0D80-40F3-ADFA-86371626AAB7");
                radLabel11.Text = GetMsg("774E0EEE-475F-4C38-80CC-1BBDC5F84D64");
                radLabel2.Text = GetMsg("65E9F47A-DC6C-475A-9553-E6536A96C29E");
                radLabel22.Text = GetMsg("371A1FBF-C142-44C0-BACB-A72395634F68");
                radLabel3.Text = GetMsg("AAB5245B-DEF7-4B44-AE4C-6FB2476B4C2E");
                radLabel4.Text = GetMsg("B5741FA1-887C-49C3-9591-63568655FDC1");
                radLabel5.Text = GetMsg("C5B45C90-41BC-411B-8376-C34B44860413");
                radLabel6.Text = GetMsg("F4595E02-CD90-4D68-BEF4-2C90185C2995");
                radLabel7.Text = GetMsg("4D74534D-3305-472E-A690-B7A0412755D4");
                radLabel8.Text = GetMsg("DEA00657-1DF1-45E1-A0D9-2BCA78FE0F01");
                radLabel9.Text = GetMsg("EA91A6FB-D78C-47A8-B12B-981E035EE8E1");
                ragbFirmaDigitale.Text = GetMsg("47C11662-590F-4E25-A71C-88F31B0D5341");
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        /// <summary>
        /// The group drop-downs use CodGruppo as their value and DescrizioneEstesa as their text.
        /// After each one is bound, a blank item with value "" is added, so a group code of "" can
        /// be shown and selected.
        /// </summary>
        private void frm_ParametriArchivSost_Load(object sender, EventArgs e)
        {
            List<ClsGruppi> oGruppi = new List<ClsGruppi>();
            new ClsGruppi().GetGruppi(out oGruppi);
            cmbGruppo.ValueMember = "CodGruppo";
            cmbGruppo.DisplayMember = "DescrizioneEstesa";
            cmbGruppo.DataSource = oGruppi;
            cmbGruppo.Items.Add(new RadListDataItem("", ""));


            List<ClsGruppi> oGruppiVerificatori = new List<ClsGruppi>();
            // The verifier drop-down is filled from GetGruppiNonAmministratori, while the
            // managing-group drop-down above uses GetGruppi.
            new ClsGruppi().GetGruppiNonAmministratori(out oGruppiVerificatori);
            cmbVerificatore.ValueMember = "CodGruppo";
            cmbVerificatore.DisplayMember = "DescrizioneEstesa";
            cmbVerificatore.DataSource = oGruppiVerificatori;
            cmbVerificatore.Items.Add(new RadListDataItem("", ""));

            // Each category drop-down gets its own list from a separate call, even though all four
            // use the same ordering. Each list then has a new TestaCategoria appended as an extra
            // entry.
            List<TestaCategoria> listTestateRicevute = ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> listTestateIndicePdV = ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> listTestateIndicePdD = ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> listTestateRappControlInteg = ClsCategoria.GetTestateOrderBy("Descrizione");

            listTestateRicevute.Add(new TestaCategoria(this));
            listTestateIndicePdV.Add(new TestaCategoria(this));
            listTestateIndicePdD.Add(new TestaCategoria(this));
            listTestateRappControlInteg.Add(new TestaCategoria(this));

            cmbRicevute.DisplayMember = "Descrizione";
            cmbRicevute.ValueMember = "Codice";
            cmbRicevute.DataSource = listTestateRicevute;
            // Preselects the entry whose Codice is 0, if the list has one. LoadDati runs next and
            // overwrites this selection with the stored value.
            cmbRicevute.SelectedValue = 0;

            cmbIndicePdV.DisplayMember = "Descrizione";
            cmbIndicePdV.ValueMember = "Codice";
            cmbIndicePdV.DataSource = listTestateIndicePdV;
            cmbIndicePdV.SelectedValue = 0;

            cmbIndicePdD.DisplayMember = "Descrizione";
            cmbIndicePdD.ValueMember = "Codice";
            cmbIndicePdD.DataSource = listTestateIndicePdD;
            cmbIndicePdD.SelectedValue = 0;

            cmbRappControlloInteg.DisplayMember = "Descrizione";
            cmbRappControlloInteg.ValueMember = "Codice";
            cmbRappControlloInteg.DataSource = listTestateRappControlInteg;
            cmbRappControlloInteg.SelectedValue = 0;

            // Must run after all six drop-downs are bound, so that the SelectedValue assignments
            // in LoadDati can find matching items.
            LoadDati();
        }

        /// <summary>
        /// Copies the stored record into the controls: null category ids become a SelectedValue of
        /// "", and null numbers become empty text. It is used both when the form loads and by
        /// Annulla. If a step throws, the error is reported and controls already filled keep their
        /// new values.
        /// </summary>
        private void LoadDati()
        {
            ClsASFDParametri oParam = new ClsASFDParametri();
            try
            {
                oParam = ClsASFDParametri.GetRecordParametri();
                oParam.senderPerGestore = this;
                txtPathBaseLottiFirmati.Text = oParam.PathBaseLottiFirmati;
                txtPathBaseLottiMasterizzati.Text = oParam.PathBaseLottiMasterizzati;
                txtArchiviazioneSostitutiva.Text = oParam.PathPacchettiVersamento;
                // Setting Checked here raises ToggleStateChanged when the state actually changes.
                // That event keeps chkVerificaCRL enabled or disabled to match the loaded value.
                chkControllaValiditaCertificatoFirma.Checked = oParam.ControlloValiditaCertificatoFirmaDigitale;
                chkFileFirmatiInLottiChiusi.Checked = oParam.CreazioneXmlPostelInChiusuraLotti;
                chkProgressiviPartonoDaUno.Checked = oParam.ProgrNumericiDaUno;
                chkRichiediTimestamp.Checked = oParam.RichiediTimestamp;
                chkVerificaCRL.Checked = oParam.VerificaCRL;
                chkAmmettiTutteLeEsten.Checked = oParam.AmmettiTutteLeEsten;

                // An empty or null code selects the blank "" item added in Load, which Salva reads
                // back as "".
                if (!String.IsNullOrEmpty(oParam.CodGruppo))
                {
                    cmbGruppo.SelectedValue = oParam.CodGruppo;
                }
                else
                {
                    cmbGruppo.SelectedValue = "";
                }

                if (!String.IsNullOrEmpty(oParam.CodGruppoVerificatore))
                {
                    cmbVerificatore.SelectedValue = oParam.CodGruppoVerificatore;
                }
                else
                {
                    cmbVerificatore.SelectedValue = "";
                }

                // Numeric ids are set as int values, to match the Codice values bound in Load.
                // When an id is null, "" is set instead.
                if (oParam.idCategorieRicevute != null)
                {
                    cmbRicevute.SelectedValue = oParam.idCategorieRicevute.Value;
                }
                else
                {
                    cmbRicevute.SelectedValue = "";
                }

                if (oParam.idCatIndicePdV != null)
                {
                    cmbIndicePdV.SelectedValue = oParam.idCatIndicePdV.Value;
                }
                else
                {
                    cmbIndicePdV.SelectedValue = "";
                }

                if (oParam.idCatIndicePdD != null)
                {
                    cmbIndicePdD.SelectedValue = oParam.idCatIndicePdD.Value;
                }
                else
                {
                    cmbIndicePdD.SelectedValue = "";
                }

                if (oParam.idCatRappContrInteg != null)
                {
                    cmbRappControlloInteg.SelectedValue = oParam.idCatRappContrInteg.Value;
                }
                else
                {
                    cmbRappControlloInteg.SelectedValue = "";
                }

                // The ToString of the nullable number gives its plain digits, for example 5
                // becomes "5". When Salva runs, Convert.ToInt16 parses that text back into the
                // number.
                if (oParam.NumMinAnniVerif != null)
                {
                    txtNumMinAnniVerif.Text = oParam.NumMinAnniVerif.ToString();
                }
                else
                {
                    txtNumMinAnniVerif.Text = "";
                }

                if (oParam.NumGGAvviso != null)
                {
                    txtNumGGAvviso.Text = oParam.NumGGAvviso.ToString();
                }
                else
                {
                    txtNumGGAvviso.Text = "";
                }

                if (oParam.PercentualeControlloIntegrita != null)
                {
                    txtPercentuleControllo.Text = oParam.PercentualeControlloIntegrita.ToString();
                }
                else
                {
                    txtPercentuleControllo.Text = "";
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            finally
            {
                oParam = null;
            }
        }

        /// <summary>
        /// chkVerificaCRL can be used only while the validity check is on. Disabling it does not
        /// clear its check state, and Salva still saves its Checked value.
        /// </summary>
        private void chkControllaValiditaCertificatoFirma_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (args.ToggleState == Telerik.WinControls.Enumerations.ToggleState.Off)
            {
                chkVerificaCRL.Enabled = false;
            }
            else
            {
                chkVerificaCRL.Enabled = true;
            }
        }

        /// <summary>
        /// Works like the other two folder buttons, here for the folder that is saved as
        /// PathPacchettiVersamento.
        /// </summary>
        private void btnArchiviazioneSostitutiva_Click(object sender, EventArgs e)
        {
            try
            {
                SetPath(txtArchiviazioneSostitutiva, true);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
    }
}
