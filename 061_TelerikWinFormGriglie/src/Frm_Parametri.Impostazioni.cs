/*
 * Moves the application's parameter record to and from the settings form, and reads or writes
 * machine-level registry switches. ImpostaFormByClsParametri fetches the record into the
 * form-level param field and fills the controls from it. ImpostaClsParametriByForm validates the
 * numeric text boxes and copies control values back into that same param object, so the load must
 * run and find a record before the save. ControlloStatoParametro reports whether a registry string
 * matches its active value, SettaParametro writes a value and announces it, and three
 * SettaStatoAttuale helpers turn the read result into a coloured label.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Telerik.WinControls.UI.Docking;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Parametri : VELTADEX_RadForm
    {

        #region Funzioni Interne

        /// <summary>
        /// Imposta la maschera in base ai valori passati dal tag
        /// </summary>
        /// <returns> TRUE: visualizzazione form eseguita correttamente
        ///           FALSE: visualizzazione form non eseguita a causa di un errore
        /// </returns>
        private Boolean ImpostaFormByClsParametri()
        {
            // Returns true only after a record is found and the controls are filled; a null record
            // or any exception returns false. Everything sits inside the try, so a failing control
            // assignment is reported through ClsException instead of reaching the caller.
            try
            {
                // ----------------------------------------------------
                // Gestione sicurezza: controllo se l'utente ha la licenza utilizzacla per accedere al modulo
                // ----------------------------------------------------
                ClsSecurity cSecurity=new ClsSecurity(this);
                // The licence check drives only the four integration controls. Without the module
                // licence they are disabled, otherwise they are enabled again, so a later call
                // brings them back in line with the current licence.
                if (!cSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ParamIntegrBus, false))
                {
                    this.lblIntegrazioneConBusiness.Enabled = false; // Parametri di Integrazione con Business: casella di gruppo
                    this.btnAttivaIntegrazioneGestionale.Enabled = false;
                    this.btnDisattivaIntegrazioneGestionale.Enabled = false;
                    this.btnStatoAttualeIntegrazBus.Enabled = false;
                }
                else
                {
                    this.lblIntegrazioneConBusiness.Enabled = true;
                    this.btnAttivaIntegrazioneGestionale.Enabled = true;
                    this.btnDisattivaIntegrazioneGestionale.Enabled = true;
                    this.btnStatoAttualeIntegrazBus.Enabled = true;
                }

                // ----------------------------------------------------
                // Parametri di indicizzazione (cartelle, messaggi, nuovo fascicolo)
                // ----------------------------------------------------
                param = ClsParametri.GetRecordParametri(); // Recupero i valori specificati per l'istanza corrente di programma
                // A null record leaves nothing to show: the else branch reports
                // ParametroDiscoConValoriNull as information, returns false and leaves every
                // control as it was.
                if (param != null)
                {
                    // The record gets a reference to this form through senderPerGestore. The save
                    // path writes into this same param object, so the reference stays set there
                    // too.
                    param.senderPerGestore = this;
                    this.txtPathBaseFileSalvati.Text = param.PathBaseFileIndicizzati;
                    // The base folder as loaded is kept apart from the text box, so the original
                    // value stays available after the user edits txtPathBaseFileSalvati.
                    this.oldCartellaBaseIndicizzati = param.PathBaseFileIndicizzati;
                    // A null maximum is shown as "0", so a later save converts the box to 0 and
                    // writes 0 where null was stored.
                    if (param.MaxFileIndicizzatiSuCartella == null)
                    {
                        this.txtMaxNumeroFileCartelle.Text = "0";
                    }
                    else
                    {
                        this.txtMaxNumeroFileCartelle.Text = param.MaxFileIndicizzatiSuCartella.ToString();
                    }
                    this.txtPathAggiornamenti.Text = param.CartellaAggiornamenti;
                    this.chkMsgIndicizzazioneOK.Checked = param.MessaggioAvvenutaIndicizzazione;
                    this.chkMsgIndicizzazioneKo.Checked = param.MessaggioIndicizzazioneNonRiuscita;
                    this.chkNuovoFascicoloVisibileTuttiUtenti.Checked = param.Fascicoli_VisibilitaDefault;
                    // The batch box is ticked only for RevisioniTutte. On save, a cleared box
                    // writes SoloRevisioneCorrente, so a stored Chiedi, for example, becomes
                    // SoloRevisioneCorrente after a load followed by a save.
                    this.chkCancellazioneBatch.Checked = (param.CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.RevisioniTutte) ? (true) : (false);
                    this.chkBloccaModificheStorico.Checked = param.BloccaModificheRevisioni;
                    chkMantieniNomeFileOriginaleInRevisione.Checked = param.MantieniNomeFileOriginaleInRevisione;
                    // ----------------------------------------------------
                    // Gestione compressione file pdf
                    // ----------------------------------------------------
                    this.chkComprimiFilePDFMaggioriSoglia.Checked = param.ComprimiFileInArchiviazione;
                    // The threshold is shown through ToString and parsed back from the same text
                    // by the IsNumeric and Convert.ToInt32 check in ImpostaClsParametriByForm.
                    this.txtSogliaCompressione.Text = param.SogliaCompressione.ToString();
                    this.chkMsgCompressioneFileKo.Checked = param.MessaggioCompressioneNonRiuscita;
                    // ----------------------------------------------------
                    // Parametri di maschera di ricerca
                    // ----------------------------------------------------
                    this.chkFiltroAutomaticoFormRicercaFiltriCateg.Checked = param.FiltroAutomaticoInRicercaInCategoria;
                    this.chkRicercaAutomaticaFormSceltaFascicoli.Checked = param.RicercaAutomaticamenteFascicoli;
                    // ----------------------------------------------------
                    // Gestione validazione iniziale utenti da gestionale
                    // ----------------------------------------------------
                    this.chkValidaUtentiGestionale.Checked = param.ValidazioneUtentiBusiness;
                    this.chkAggiornamentiAutomatici.Checked = param.AggiornamentiAutomatici;
                    // TopGriglia makes the same round trip as the threshold: shown through
                    // ToString, then validated as numeric and converted on save.
                    this.txtTopGriglia.Text = param.TopGriglia.ToString();
                    // ----------------------------------------------------
                    // Cartella base file firmati
                    // ----------------------------------------------------
                    ClsASFDParametri paramFirmati = new ClsASFDParametri();
                    paramFirmati.senderPerGestore = this;
                    paramFirmati = ClsASFDParametri.GetRecordParametri();
                    // The signed-files folder starts as the indexed-files base path just shown. It
                    // is replaced only when the signed-files record exists and its
                    // PathBaseFileFirmati is not null or empty. Example: a null record or an empty
                    // path shows the indexed base path; a set path shows that path.
                    this.txtPathFirmati.Text = this.txtPathBaseFileSalvati.Text;
                    if (paramFirmati != null && !String.IsNullOrEmpty(paramFirmati.PathBaseFileFirmati))
                        this.txtPathFirmati.Text = paramFirmati.PathBaseFileFirmati;
                    // ----------------------------------------------------
                    // Gestione parametri smtp
                    // ----------------------------------------------------
                    this.txtSmtpHost.Text = param.SmtpHost;
                    // The SMTP values, port included, are copied as plain text, and
                    // ImpostaClsParametriByForm writes them back unchanged without any check.
                    this.txtSmtpUsername.Text = param.SmtpUsername;
                    this.txtSmtpPassword.Text = param.SmtpPassword;
                    this.txtSmtpPorta.Text = param.SmtpPorta;
                    this.txtSmtpIndirizzoFrom.Text = param.SmtpEmailFrom;
                    // ----------------------------------------------------
                    // Gruppo ricerca
                    // ----------------------------------------------------
                    if (!String.IsNullOrEmpty(param.CodGruppoRicerca))
                        this.cmbGruppo.SelectedValue = param.CodGruppoRicerca;
                    else
                        this.cmbGruppo.SelectedValue = "";
                    // ------------------------------------------------------------------
                    // Gruppo protocollo
                    // ------------------------------------------------------------------
                    if (!String.IsNullOrEmpty(param.CodGruppoProtocollo))
                        this.cmbProtocollo.SelectedValue = param.CodGruppoProtocollo;
                    else
                        this.cmbProtocollo.SelectedValue = "";
                    // ------------------------------------------------------------------
                    // Gruppo Super Workflow
                    // ------------------------------------------------------------------
                    if (!String.IsNullOrEmpty(param.CodGruppoSuperWF))
                        this.ddlGruppoWFlow.SelectedValue = param.CodGruppoSuperWF;
                    else
                        this.ddlGruppoWFlow.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria notifiche
                    //----------------------------------------------------
                    if (param.idCategoriaNotifiche != null)
                        this.cmbNotifiche.SelectedValue = param.idCategoriaNotifiche.Value;
                    else
                        this.cmbNotifiche.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria FePassive
                    //----------------------------------------------------
                    if (param.idCategoriaFePassive != null)
                        this.cmbFEPassive.SelectedValue = param.idCategoriaFePassive.Value;
                    else
                        this.cmbFEPassive.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria NotifichePassive
                    //----------------------------------------------------
                    if (param.idCategoriaNotifichePassive != null)
                        this.cmbNotificheFE_Passive.SelectedValue = param.idCategoriaNotifichePassive.Value;
                    else
                        this.cmbNotificheFE_Passive.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria Allegati
                    //----------------------------------------------------
                    if (param.idCategoriaAllegati != null)
                        this.ddlCategoriaAllegati.SelectedValue = param.idCategoriaAllegati.Value;
                    else
                        this.ddlCategoriaAllegati.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria Allegati Autofatture
                    //----------------------------------------------------
                    if (param.idCategoriaAllegatiAutofatture != null)
                        this.ddlCategoriaAllegatiAutofatture.SelectedValue = param.idCategoriaAllegatiAutofatture.Value;
                    else
                        this.ddlCategoriaAllegatiAutofatture.SelectedValue = "";
                    //----------------------------------------------------
                    // Categoria Manuale Operatore
                    //----------------------------------------------------
                    if (param.idCategoriaManuale != null)
                        this.ddlCategoriaManuale.SelectedValue = param.idCategoriaManuale.Value;
                    else
                        this.ddlCategoriaManuale.SelectedValue = "";
                    //----------------------------------------------------
                    // Mostra tutte le categorie in maschera ricerca
                    //----------------------------------------------------
                    this.chkVisulazzaAllCatInRicerca.Checked = param.VisualizzaTutteCategorieInRicerca;
                    //----------------------------------------------------
                    // Chiudi form ricerca dopo selezione
                    //----------------------------------------------------
                    this.chkChiudiFormRicerca.Checked = param.ChiudiFormRicerca;

                    #region Gestione defaults

                    // The threshold box and the compression-failure checkbox are usable only while
                    // compression is ticked. This step changes only whether they are enabled, not
                    // their values.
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

                    #endregion

                    #region Gestione combo cancellazione revisioni

                    // Combo per scelta cancellazione revisioni: creo gli item
                    this.chkCancellazioneBatch.Enabled = false;
                    // Each item has a display text and, as its value, the enum member name from
                    // ToString. The save path and ddlCancellaVersioni_SelectedIndexChanged compare
                    // SelectedValue with these same names, so both sides must use identical
                    // strings. The batch checkbox was just disabled and is enabled again only when
                    // the Chiedi item is selected.
                    Telerik.WinControls.UI.RadListDataItem item = new Telerik.WinControls.UI.RadListDataItem("Cancella Revisione Corrente", ClsStrutture.enumTipoCancellazione.SoloRevisioneCorrente.ToString());
                    // At most one of the three comparisons matches CancellaRevisioni, so at most
                    // one item is marked Selected. If the stored value matches none of them, no
                    // item is selected.
                    if (param.CancellaRevisioni == ClsStrutture.enumTipoCancellazione.SoloRevisioneCorrente)
                    {
                        item.Selected = true;
                    }
                    // Items are added to whatever the list already holds, so each call appends
                    // three entries.
                    this.ddlCancellaVersioni.Items.Add(item);

                    item = new Telerik.WinControls.UI.RadListDataItem("Cancella tutte le revisioni", ClsStrutture.enumTipoCancellazione.RevisioniTutte.ToString());
                    if (param.CancellaRevisioni == ClsStrutture.enumTipoCancellazione.RevisioniTutte)
                    {
                        item.Selected = true;
                    }
                    this.ddlCancellaVersioni.Items.Add(item);

                    item = new Telerik.WinControls.UI.RadListDataItem("Chiedi sempre all'utente", ClsStrutture.enumTipoCancellazione.Chiedi.ToString());
                    // Chiedi is the only choice that enables the batch checkbox.
                    // ddlCancellaVersioni_SelectedIndexChanged applies the same rule when the user
                    // changes the selection.
                    if (param.CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Chiedi)
                    {
                        item.Selected = true;
                        this.chkCancellazioneBatch.Enabled = true;
                    }
                    this.ddlCancellaVersioni.Items.Add(item);

                    #endregion
                    // The FE days box defaults to "0" and takes NumeroGiorniRecuperoEmail only
                    // when that value is not null. A missing value therefore goes back to the
                    // record as 0 on save.
                    this.TxtGiorniNotificheFeAtt.Text = "0";
                    if (param.NumeroGiorniRecuperoEmail != null)
                        this.TxtGiorniNotificheFeAtt.Text = param.NumeroGiorniRecuperoEmail.ToString();
                    //-------------------------------------
                    // Gestione modifica stato fattura elettronica
                    //--------------------------------------                
                    this.chkAbilitaModificaStato1.Checked = param.AbilitaModicheStatoFE;
                    // --------------------------------------
                    // Gestione active directory
                    // --------------------------------------
                    this.chkActiveDirectory.Checked = param.AbilitaActiveDirectory;
                    //----------
                    // Abilita creazione Thumbnail
                    //----------
                    chkAbilitaCreazioneThumbnail.Checked = param.AbilitaCreazioneAnteprime;
                    //--------------------------------------
                    // Abilita check in - check out del documento
                    //--------------------------------------
                    if (this.chkAbilitaCheckInOut.Checked == param.AbilitaCheckInOut)
                        AbilitaCheckInOut();
                    else
                        this.chkAbilitaCheckInOut.Checked = param.AbilitaCheckInOut;

                    // At this point the check-in/out box holds the stored value. If it already
                    // matched before the assignment, AbilitaCheckInOut ran above: it enabled or
                    // disabled the two sub-options below and set bCambiamentiAvvenuti. Their
                    // ticked states are assigned only after that.
                    this.chkAbilitaCheckInOutFileGrafici.Checked = param.AbilitaCheckInOutFileGrafici;
                    this.chkAbilitaCheckInOutMantieniTipoFile.Checked = param.AbilitaCheckInOutMantieniTipoFile;
                    // ----------------------------------------
                    // Url webservice DocEasy
                    // ----------------------------------------
                    this.txtWS_DocEasy.Text = param.urlWsDocEasy;
                    // Both service addresses are copied as text without checks, and the save path
                    // stores them back the same way.
                    this.txtWSApi_DocEasy.Text = param.urlWsDocEasyApi;
                    // ----------------------------------------
                    // Validazione xml istanza di docEasy 
                    // ----------------------------------------
                    this.chkControllaValidazioneXml.Checked = param.ControllaValidazioneXml;
                    this.chbControllaStatoDocEasy.Checked = param.AggiornaStatoDocEasyAutomatico;

                    // ----------------------------------------
                    // Gestione sicurezza
                    // ----------------------------------------
                    this.chkAbilitaSicurezza.Checked = param.SicurezzaAbilitata;
                    // The security user, password and domain go into text boxes as plain strings
                    // and are saved back from those boxes unchanged.
                    this.txtSicurezzaUtente.Text = param.SicurezzaUtente;
                    this.txtSicurezzaPassword.Text = param.SicurezzaPassword;
                    this.txtSicurezzaDominio.Text = param.SicurezzaDominio;

                    // ----------------------------------------
                    // Gestione Fepassiva
                    // ----------------------------------------
                    this.TxtGiorniNotificheFePass.Text = "0";
                    // As with the FE days, a null passive-FE value is shown as "0". On save this
                    // box is converted without the numeric and sign checks that the other day
                    // field gets.
                    if (param.NumeroGiorniRecuperoEmailFePassive != null)
                        this.TxtGiorniNotificheFePass.Text = param.NumeroGiorniRecuperoEmailFePassive.ToString();

                    // This is the only true return: the record was found and every assignment
                    // above completed.
                    return (true);
                }
                else
                {
                    ClsException.GestException(enumErrore.ParametroDiscoConValoriNull, enumErrorType.INFORMAZIONE);
                    return (false);
                }
            }
            catch (Exception vEx)
            {
                // On any exception both change flags are cleared, so a failed load leaves the form
                // with no pending changes and no changed base folder. This also undoes
                // bCambiamentiAvvenuti if AbilitaCheckInOut had set it earlier in the same run.
                this.bCambiamentiAvvenuti = false;
                this.bCartellaBaseIndicizzatiCambiata = false;
                ClsException.GestException(vEx.ToString(), enumErrorType.ERRORE, "ImpostaFormByClsParametri");
                return (false);
            }
        }

        /// <summary>
        /// Imposta la classe clsParametri in base ai parametri specificati nella maschera
        /// </summary>
        /// <returns>TRUE: impostazione effettuata
        ///          FALSE: si è verificato un errore nell'impostazione
        /// </returns>
        private Boolean ImpostaClsParametriByForm()
        {
            // Writes into the param object filled by ImpostaFormByClsParametri. The numeric fields
            // are checked in a fixed order and the first failure returns false. Values written
            // before that failure stay in param, because nothing is rolled back. Example: a valid
            // maximum with a non-numeric grid top leaves MaxFileIndicizzatiSuCartella updated,
            // returns false and puts focus on txtTopGriglia.
            try
            {
                // ---------------------
                // Valori per indicizzazione
                // ---------------------
                if (ClsFunzioni.IsNumeric(this.txtMaxNumeroFileCartelle.Text))
                {
                    // Conversion follows the IsNumeric check. If Convert.ToInt32 still throws, for
                    // example on text beyond the Int32 range, the catch block reports it and the
                    // method returns false.
                    param.MaxFileIndicizzatiSuCartella = Convert.ToInt32(this.txtMaxNumeroFileCartelle.Text);
                }
                else
                {
                    // This failure is reported as ERRORE, while the next two checks report as
                    // INFORMAZIONE. Each of the three moves focus to the offending box before
                    // returning.
                    ClsException.GestException(enumErrore.ParamNumericoErratoImpostazioni, enumErrorType.ERRORE);
                    this.txtMaxNumeroFileCartelle.Focus();
                    return (false);
                }

                // ---------------------
                // Top per griglie iniziali caricate in maschere caricamento iniziale
                // ---------------------
                if (ClsFunzioni.IsNumeric(this.txtTopGriglia.Text))
                {
                    param.TopGriglia = Convert.ToInt32(this.txtTopGriglia.Text);
                }
                else
                {
                    ClsException.GestException(enumErrore.ValoreNumericoNonCorretto, enumErrorType.INFORMAZIONE);
                    this.txtTopGriglia.Focus();
                    return (false);
                }

                // ---------------------
                // Gestione compressione pdf
                // ---------------------
                if (ClsFunzioni.IsNumeric(this.txtSogliaCompressione.Text))
                {
                    // The threshold is parsed even when its box is disabled because compression is
                    // off, so an invalid value left in it still blocks the save.
                    param.SogliaCompressione = Convert.ToInt32(this.txtSogliaCompressione.Text);
                }
                else
                {
                    ClsException.GestException(enumErrore.ValoreSogliaErrato, enumErrorType.INFORMAZIONE);
                    this.txtSogliaCompressione.Focus();
                    return (false);
                }

                //-------------------------------------------------
                // Notificatore parametri, giorni di validazione notifiche
                //-------------------------------------------------
                if (!ClsFunzioni.IsNumeric(this.TxtGiorniNotificheFeAtt.Text))
                {
                    // Unlike the three checks above, a non-numeric days value is reported without
                    // moving focus.
                    ClsException.GestException(enumErrore.GiorniValidazioneFeNonValido, enumErrorType.INFORMAZIONE);
                    return (false);
                }
                else
                {
                    // A numeric value is then checked for sign: "-3" is rejected with
                    // NumeroNegativoNonAmmesso, while "0" or "7" is converted again and stored.
                    if (Convert.ToInt32(this.TxtGiorniNotificheFeAtt.Text) < 0)
                    {
                        ClsException.GestException(enumErrore.NumeroNegativoNonAmmesso, enumErrorType.INFORMAZIONE);
                        return (false);
                    }
                    else
                        param.NumeroGiorniRecuperoEmail = Convert.ToInt32(this.TxtGiorniNotificheFeAtt.Text);
                }

                //-------------------------------------------------
                // Settaggio valori
                //-------------------------------------------------
                param.AggiornamentiAutomatici = chkAggiornamentiAutomatici.Checked;
                // From here on the checkboxes and text boxes are copied as they stand, with no
                // further validation before the category parsing below.
                param.CartellaAggiornamenti = this.txtPathAggiornamenti.Text;
                param.ComprimiFileInArchiviazione = this.chkComprimiFilePDFMaggioriSoglia.Checked;
                param.Fascicoli_VisibilitaDefault = this.chkNuovoFascicoloVisibileTuttiUtenti.Checked;
                param.FiltroAutomaticoInRicercaInCategoria = this.chkFiltroAutomaticoFormRicercaFiltriCateg.Checked;
                param.PathBaseFileIndicizzati = this.txtPathBaseFileSalvati.Text;
                param.MessaggioAvvenutaIndicizzazione = this.chkMsgIndicizzazioneOK.Checked;
                param.MessaggioIndicizzazioneNonRiuscita = this.chkMsgIndicizzazioneKo.Checked;
                param.MessaggioCompressioneNonRiuscita = this.chkMsgCompressioneFileKo.Checked;
                param.RicercaAutomaticamenteFascicoli = this.chkRicercaAutomaticaFormSceltaFascicoli.Checked;
                param.ValidazioneUtentiBusiness = this.chkValidaUtentiGestionale.Checked;
                param.SmtpHost = this.txtSmtpHost.Text;
                param.SmtpUsername = this.txtSmtpUsername.Text;
                param.SmtpPassword = this.txtSmtpPassword.Text;
                param.SmtpPorta = this.txtSmtpPorta.Text;
                param.SmtpEmailFrom = this.txtSmtpIndirizzoFrom.Text;
                // A group combo with no selection stores an empty code. The load path sets an
                // empty SelectedValue for a missing code, so both sides use the empty string to
                // mean no group.
                if (this.cmbGruppo.SelectedValue != null)
                    param.CodGruppoRicerca = this.cmbGruppo.SelectedValue.ToString();
                else
                    param.CodGruppoRicerca = "";
                if (this.cmbProtocollo.SelectedValue != null)
                    param.CodGruppoProtocollo = this.cmbProtocollo.SelectedValue.ToString();
                else
                    param.CodGruppoProtocollo = "";
                if (this.ddlGruppoWFlow.SelectedValue != null)
                    param.CodGruppoSuperWF = this.ddlGruppoWFlow.SelectedValue.ToString();
                else
                    param.CodGruppoSuperWF = "";
                param.VisualizzaTutteCategorieInRicerca = this.chkVisulazzaAllCatInRicerca.Checked;

                // Each category id is first cleared to null. It is set only when the combo has a
                // selection whose string form is not empty, and that string is parsed with
                // Convert.ToInt32. Example: SelectedValue 12 stores 12, while no selection or the
                // empty value set at load stores null. A non-integer value throws and ends in the
                // catch block.
                param.idCategoriaNotifiche = null;
                if (this.cmbNotifiche.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.cmbNotifiche.SelectedValue.ToString()))
                        param.idCategoriaNotifiche = Convert.ToInt32(this.cmbNotifiche.SelectedValue.ToString());
                }

                param.idCategoriaFePassive = null;
                if (this.cmbFEPassive.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.cmbFEPassive.SelectedValue.ToString()))
                        param.idCategoriaFePassive = Convert.ToInt32(this.cmbFEPassive.SelectedValue.ToString());
                }

                param.idCategoriaNotifichePassive = null;
                if (this.cmbNotificheFE_Passive.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.cmbNotificheFE_Passive.SelectedValue.ToString()))
                        param.idCategoriaNotifichePassive = Convert.ToInt32(this.cmbNotificheFE_Passive.SelectedValue.ToString());
                }

                param.idCategoriaAllegati = null;
                if (this.ddlCategoriaAllegati.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.ddlCategoriaAllegati.SelectedValue.ToString()))
                        param.idCategoriaAllegati = Convert.ToInt32(this.ddlCategoriaAllegati.SelectedValue.ToString());
                }

                param.idCategoriaAllegatiAutofatture = null;
                if (this.ddlCategoriaAllegatiAutofatture.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.ddlCategoriaAllegatiAutofatture.SelectedValue.ToString()))
                        param.idCategoriaAllegatiAutofatture = Convert.ToInt32(this.ddlCategoriaAllegatiAutofatture.SelectedValue.ToString());
                }

                param.idCategoriaManuale = null;
                if (this.ddlCategoriaManuale.SelectedValue != null)
                {
                    if (!String.IsNullOrEmpty(this.ddlCategoriaManuale.SelectedValue.ToString()))
                        param.idCategoriaManuale = Convert.ToInt32(this.ddlCategoriaManuale.SelectedValue.ToString());
                }

                param.ChiudiFormRicerca = this.chkChiudiFormRicerca.Checked;
                // ---------------------
                // Valori per cancellazione versioni
                // ---------------------
                if (this.chkCancellazioneBatch.Checked)
                {
                    // cancello tutte le versioni (ogni volta)
                    param.CancellaRevisioniBatch = ClsStrutture.enumTipoCancellazione.RevisioniTutte;
                }
                else
                {   // cancella o chiedi di cancellare solo la revisione corrente (ogni volta)
                    // Any unticked state, including a box left disabled by a non-Chiedi choice,
                    // stores SoloRevisioneCorrente. Chiedi is never written to
                    // CancellaRevisioniBatch here.
                    param.CancellaRevisioniBatch = ClsStrutture.enumTipoCancellazione.SoloRevisioneCorrente;
                }
                param.BloccaModificheRevisioni = this.chkBloccaModificheStorico.Checked;
                param.MantieniNomeFileOriginaleInRevisione = this.chkMantieniNomeFileOriginaleInRevisione.Checked;
                // The selected value is compared with each enum name used when the list was built.
                // If none matches, CancellaRevisioni keeps its previous value. SelectedValue is
                // used without a null test, so a missing selection ends in the catch block and the
                // method returns false.
                if (this.ddlCancellaVersioni.SelectedValue.ToString() == ClsStrutture.enumTipoCancellazione.SoloRevisioneCorrente.ToString())
                {
                    param.CancellaRevisioni = ClsStrutture.enumTipoCancellazione.SoloRevisioneCorrente;
                }
                if (this.ddlCancellaVersioni.SelectedValue.ToString() == ClsStrutture.enumTipoCancellazione.RevisioniTutte.ToString())
                {
                    param.CancellaRevisioni = ClsStrutture.enumTipoCancellazione.RevisioniTutte;
                }
                if (this.ddlCancellaVersioni.SelectedValue.ToString() == ClsStrutture.enumTipoCancellazione.Chiedi.ToString())
                {
                    param.CancellaRevisioni = ClsStrutture.enumTipoCancellazione.Chiedi;
                }
                //-------------------------------------
                // Gestione modifica stato fattura elettronica
                //--------------------------------------                
                param.AbilitaModicheStatoFE = this.chkAbilitaModificaStato1.Checked;
                //----------
                // Gestione validazione xml
                //----------
                param.ControllaValidazioneXml = this.chkControllaValidazioneXml.Checked;
                // -------------------
                // Gestione active directory
                // -------------------
                param.AbilitaActiveDirectory = this.chkActiveDirectory.Checked;
                //----------
                // Abilita creazione Thumbnail
                //----------
                param.AbilitaCreazioneAnteprime = chkAbilitaCreazioneThumbnail.Checked;
                //----------
                // Check in check out
                //----------
                param.AbilitaCheckInOut = this.chkAbilitaCheckInOut.Checked;

                // Both sub-options are read even while disabled by an unticked main box, so their
                // last ticked states are stored anyway.
                param.AbilitaCheckInOutFileGrafici = this.chkAbilitaCheckInOutFileGrafici.Checked;
                param.AbilitaCheckInOutMantieniTipoFile = this.chkAbilitaCheckInOutMantieniTipoFile.Checked;
                // ----------------------------------------
                // Url webservice DocEasy
                // ----------------------------------------
                param.urlWsDocEasy = this.txtWS_DocEasy.Text;                
                param.AggiornaStatoDocEasyAutomatico = this.chbControllaStatoDocEasy.Checked;
                param.urlWsDocEasyApi = this.txtWSApi_DocEasy.Text;

                // ----------------------------------------
                // Gestione sicurezza
                // ----------------------------------------
                param.SicurezzaAbilitata = this.chkAbilitaSicurezza.Checked;
                param.SicurezzaUtente = this.txtSicurezzaUtente.Text;
                param.SicurezzaPassword = this.txtSicurezzaPassword.Text;
                param.SicurezzaDominio = this.txtSicurezzaDominio.Text;

                // ----------------------------------------
                // Gestione FePassiva
                // ----------------------------------------
                param.NumeroGiorniRecuperoEmailFePassive = Convert.ToInt32(this.TxtGiorniNotificheFePass.Text);

                // True means param now reflects the form; this method does not save param anywhere
                // itself.
                return (true);
            }
            catch (Exception vEx)
            {
                // Any exception is reported with the method name and turned into false. Fields
                // written before the exception keep their new values.
                ClsException.GestException(vEx.ToString(), enumErrorType.ERRORE, "ImpostaClsParametriByForm");
                return (false);
            }
        }

        /// <summary>
        /// Attiva il parametro di registro specificato
        /// </summary>
        /// <param name="nomeParametro">Nome del parametro da attivare/disattivare: utilizzato per dare un messaggio
        ///                             di eventuale inesistenza della chiave/valore (in lettura) e di avvenuta 
        ///                             attivazione (in scrittura)
        /// </param>
        /// <param name="bAttiva">true/false per attivare/disattivare il parametro</param>
        /// <param name="hkey">Root della chiave del registro</param>
        /// <param name="subKey">Sottochiave del registro</param>
        /// <param name="nomeStringa">Nome della stringa da aggiornare/creare con valore specificato</param>
        /// <param name="valore">Il valore da impostare alla stringa specificata</param>
        private void SettaParametro(String nomeParametro, Boolean bAttiva, Microsoft.Win32.RegistryKey hkey, String subKey, String nomeStringa, String valore)
        {
            // Writes the string through ClsFramework.RegWinSettaValoreStringa. Only a true result
            // shows a message: activation or deactivation, chosen by bAttiva, with nomeParametro
            // as its argument. A false result shows nothing here. bAttiva picks the message only
            // and never changes the value written.
            try
            {
                // ----------
                // Aggiorno o creo il valore alla chiave di registro specificata
                //----------   
                if (ClsFramework.RegWinSettaValoreStringa(hkey, subKey, nomeStringa, valore))
                {
                    if (bAttiva)
                        ClsException.GestException(enumErrore.ParamAttivatoSetting, enumErrorType.INFORMAZIONE, new string[] { nomeParametro });
                    else
                        ClsException.GestException(enumErrore.ParamDisattivatoSetting, enumErrorType.INFORMAZIONE, new string[] { nomeParametro });
                }
            }
            catch (Exception ex)
            {
                // The exception text is prefixed with a description of the routine and reported as
                // ERRORE under the method name; the caller gets no result back.
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di attivazione\\disattivazione parametro macchina:" + ex.ToString(), enumErrorType.ERRORE, "SettaParametro");
            }
        }

        /// <summary>
        /// Controlla il valore del campo specificato e dà segnalazione (attivazione/disattivazione parametro)
        /// </summary>
        /// <param name="nomeParametro">Il nome del parametro di sistema, che verrà utilizzato per dare messaggio specifico</param>
        /// <param name="hkey">Root della chiave del registro</param>
        /// <param name="subKey">Sottochiave del registro</param>
        /// <param name="nomeStringa">Nome della stringa da aggiornare/creare con valore specificato</param>
        /// <param name="valoreAttivo">Valore della stringa che determina lo stato attivo del parametro</param>
        /// <param name="bAttivoSeNonPresente">Specifica se in mancanza della chiave/valore della stringa specificata reputare
        ///                                    il parametro attivo o meno</param>
        /// <param name="bVisualizzaMsg">true/false per visualizzare o meno messaggio specificante lo stato del parametro</param>
        /// <param name="bIsAttivo">Valore out che specifica se il parametro risulta attivo in seguito alla lettura</param>
        private void ControlloStatoParametro(String nomeParametro, Microsoft.Win32.RegistryKey hkey, String subKey, String nomeStringa, String valoreAttivo, Boolean bAttivoSeNonPresente, Boolean bVisualizzaMsg, out Boolean bIsAttivo)
        {
            // The active state is worked out in a local variable first. The out parameter is then
            // assigned once on the normal path and set to false in the catch, so it is assigned on
            // every path as C# requires.
            try
            {
                String valore;
                Boolean bExist;
                Boolean bIsAttivoTemp;
                // A false return from RegWinTrovaValoreStringa means the key or the value is
                // missing, and the state falls back to bAttivoSeNonPresente.
                if (!ClsFramework.RegWinTrovaValoreStringa(hkey, subKey, nomeStringa, out valore, out bExist))
                {   // La chiave non esiste o lo valore della stringina non esiste
                    if (bAttivoSeNonPresente)
                    {
                        bIsAttivoTemp = true;
                    }
                    else
                    {
                        bIsAttivoTemp = false;
                    }
                }
                else
                {   // Il parametro risulta attivo se il valore letto coincide con il valore attivo
                    // This is C# string equality, exact and case-sensitive: with valoreAttivo "S",
                    // a stored "S" is active, while "s" or "N" is not.
                    if (valore == valoreAttivo)
                    {
                        bIsAttivoTemp = true;
                    }
                    else
                    {
                        bIsAttivoTemp = false;
                    }
                }
                // The message only reports the state just computed and does not change it.
                if (bVisualizzaMsg)
                {
                    if (bIsAttivoTemp == true)
                        ClsException.GestException(enumErrore.ParamAttivoSetting, enumErrorType.INFORMAZIONE, new string[] { nomeParametro });
                    else
                        ClsException.GestException(enumErrore.ParamAttivoNonSetting, enumErrorType.INFORMAZIONE, new string[] { nomeParametro });
                }
                bIsAttivo = bIsAttivoTemp;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlloStatoParametro");
                // Any exception reads as inactive, so the label helpers below show DISATTIVATO
                // after a read error.
                bIsAttivo = false;
            }
        }

        /// <summary>
        /// Setta lo stato attuale dell'attivazione del messaggio di conferma archiviazione in configurazione
        /// </summary>
        /// <param name="bVisualizzaMsg">true/false per visualizzare o meno messaggio specificante lo stato del parametro (on/off)</param>
        private void SettaStatoAttualeMessaggioConfermaArchAutomatica(Boolean bVisualizzaMsg)
        {
            Boolean isAttivo;
            // A missing value counts as not active. The label shows ATTIVATO in green only when
            // ConfermaArchiviazioneAutomatica equals "S", and DISATTIVATO in red otherwise.
            ControlloStatoParametro("Messaggio conferma archiviazione automatica", Microsoft.Win32.Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "ConfermaArchiviazioneAutomatica", "S", false, bVisualizzaMsg, out isAttivo);
            if (isAttivo)
            {
                this.lblStatoAttualeConfArchAuto.Text = "ATTIVATO";
                this.lblStatoAttualeConfArchAuto.ForeColor = Color.Green;
            }
            else
            {
                this.lblStatoAttualeConfArchAuto.Text = "DISATTIVATO";
                this.lblStatoAttualeConfArchAuto.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// Setta lo stato attuale dell'attivazione dell'integrazione con gestionale
        /// </summary>
        /// <param name="bVisualizzaMsg">true/false per visualizzare o meno messaggio specificante lo stato del parametro (on/off)</param>
        private void SettaStatoAttualeIntegrazioneGestionale(Boolean bVisualizzaMsg)
        {
            Boolean isAttivo;
            // Same scheme for the integration switch: BusinessFileAttivo equal to "S" gives
            // ATTIVATO in green, while a missing value, another value or a read error gives
            // DISATTIVATO in red.
            ControlloStatoParametro("Integrazione con gestionale", Microsoft.Win32.Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "BusinessFileAttivo", "S", false, bVisualizzaMsg, out isAttivo);
            if (isAttivo)
            {
                this.lblStatoAttualeIntegrazBus.Text = "ATTIVATO";
                this.lblStatoAttualeIntegrazBus.ForeColor = Color.Green;
            }
            else
            {
                this.lblStatoAttualeIntegrazBus.Text = "DISATTIVATO";
                this.lblStatoAttualeIntegrazBus.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// Setta lo stato attuale dell'attivazione del messaggio per l'utilizzo dell'add-in di outlook
        /// </summary>
        /// <param name="bVisualizzaMsg">true/false per visualizzare o meno messaggio specificante lo stato del parametro (on/off)</param>
        private void SettaStatoAttualeMessaggioOutlookAddin(Boolean bVisualizzaMsg)
        {
            Boolean isAttivo;
            // Here the active value is "N", so the add-in label shows ATTIVATO when Email_eml is
            // "N". A value of "S", a missing value or a read error gives DISATTIVATO.
            ControlloStatoParametro("Outlook Add-in", Microsoft.Win32.Registry.LocalMachine, @"SOFTWARE\\LANVEREN", "Email_eml", "N", false, bVisualizzaMsg, out isAttivo);
            if (isAttivo)
            {
                this.lblStatoAttualeOutlookAddin.Text = "ATTIVATO";
                this.lblStatoAttualeOutlookAddin.ForeColor = Color.Green;
            }
            else
            {
                this.lblStatoAttualeOutlookAddin.Text = "DISATTIVATO";
                this.lblStatoAttualeOutlookAddin.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// Abilita check in check out
        /// </summary>
        private void AbilitaCheckInOut()
        {
            // Both sub-options are usable only while the main check-in/out box is ticked. Their
            // own ticked states are not changed.
            this.chkAbilitaCheckInOutFileGrafici.Enabled = this.chkAbilitaCheckInOut.Checked;
            this.chkAbilitaCheckInOutMantieniTipoFile.Enabled = this.chkAbilitaCheckInOut.Checked;
            // Every call marks the form as changed, including the call made from
            // ImpostaFormByClsParametri during loading.
            bCambiamentiAvvenuti = true;
        }
        #endregion

        /// <summary>
        /// Keeps the batch-deletion checkbox usable only while Chiedi is selected, the same rule
        /// used when the list is built at load. SelectedValue is converted without a null test, so
        /// the handler relies on a selection existing whenever the index changes.
        /// </summary>
        private void ddlCancellaVersioni_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (this.ddlCancellaVersioni.SelectedValue.ToString() == ClsStrutture.enumTipoCancellazione.Chiedi.ToString())
            {
                this.chkCancellazioneBatch.Enabled = true;
            }
            else
            {
                this.chkCancellazioneBatch.Enabled = false;
            }
        }
    }
}
