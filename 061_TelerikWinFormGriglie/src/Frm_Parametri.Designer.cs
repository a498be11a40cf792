using System.ComponentModel;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;

using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Parametri : VELTADEX_RadForm
    {
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Parametri));
            this.cmdBarNuova = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalvaCreaNuova = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaNuovaEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement4 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement5 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton6 = new Telerik.WinControls.UI.CommandBarButton();
            this.openFileDialog = new Telerik.WinControls.UI.RadOpenFileDialog();
            this.commandBarButton7 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton8 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton9 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton10 = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNuovoCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnCancellaCampo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiGruppo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDirittiDitta = new Telerik.WinControls.UI.CommandBarButton();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.pgViewParametri = new Telerik.WinControls.UI.RadPageView();
            this.pgViewParametriComuni = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupSicurezzaEstesa = new Telerik.WinControls.UI.RadGroupBox();
            this.chkAbilitaSicurezza = new Telerik.WinControls.UI.RadCheckBox();
            this.txtSicurezzaPassword = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel28 = new Telerik.WinControls.UI.RadLabel();
            this.btnSicurezzaTest = new Telerik.WinControls.UI.RadButton();
            this.radLabel31 = new Telerik.WinControls.UI.RadLabel();
            this.txtSicurezzaUtente = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel32 = new Telerik.WinControls.UI.RadLabel();
            this.txtSicurezzaDominio = new Telerik.WinControls.UI.RadTextBox();
            this.grpParametriComuni = new Telerik.WinControls.UI.RadGroupBox();
            this.btnPathFirmati = new Telerik.WinControls.UI.RadButton();
            this.txtPathFirmati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel21 = new Telerik.WinControls.UI.RadLabel();
            this.txtMaxNumeroFileCartelle = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.txtTopGriglia = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel11 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathBaseFileSalvati = new Telerik.WinControls.UI.RadButton();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.btnPathAggiornamenti = new Telerik.WinControls.UI.RadButton();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtPathBaseFileSalvati = new Telerik.WinControls.UI.RadTextBox();
            this.txtPathAggiornamenti = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.grpMail = new Telerik.WinControls.UI.RadGroupBox();
            this.btnTestEmail = new Telerik.WinControls.UI.RadButton();
            this.txtSmtpIndirizzoFrom = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel19 = new Telerik.WinControls.UI.RadLabel();
            this.txtSmtpPorta = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel13 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel12 = new Telerik.WinControls.UI.RadLabel();
            this.txtSmtpPassword = new Telerik.WinControls.UI.RadTextBox();
            this.txtSmtpHost = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtSmtpUsername = new Telerik.WinControls.UI.RadTextBox();
            this.pgViewParametriMacchina = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox5 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel29 = new Telerik.WinControls.UI.RadLabel();
            this.lblStatoAttualeOutlookAddin = new Telerik.WinControls.UI.RadLabel();
            this.btnStatoAttualeMsgOutlookAddin = new Telerik.WinControls.UI.RadButton();
            this.radLabel33 = new Telerik.WinControls.UI.RadLabel();
            this.btnDisattivaMsgOutlooAddIn = new Telerik.WinControls.UI.RadButton();
            this.btnAttivaMsgOutlookAddin = new Telerik.WinControls.UI.RadButton();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel17 = new Telerik.WinControls.UI.RadLabel();
            this.lblStatoAttualeConfArchAuto = new Telerik.WinControls.UI.RadLabel();
            this.radLabel15 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel14 = new Telerik.WinControls.UI.RadLabel();
            this.btnStatoAttualeMsgConfArchAutom = new Telerik.WinControls.UI.RadButton();
            this.btnDisattivaMsgConfArchAutom = new Telerik.WinControls.UI.RadButton();
            this.btnAttivaMsgConfArchAutom = new Telerik.WinControls.UI.RadButton();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.radLabel16 = new Telerik.WinControls.UI.RadLabel();
            this.lblStatoAttualeIntegrazBus = new Telerik.WinControls.UI.RadLabel();
            this.btnStatoAttualeIntegrazBus = new Telerik.WinControls.UI.RadButton();
            this.lblIntegrazioneConBusiness = new Telerik.WinControls.UI.RadLabel();
            this.btnDisattivaIntegrazioneGestionale = new Telerik.WinControls.UI.RadButton();
            this.btnAttivaIntegrazioneGestionale = new Telerik.WinControls.UI.RadButton();
            this.PgFatturazioneElettronica = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox4 = new Telerik.WinControls.UI.RadGroupBox();
            this.txtWSApi_DocEasy = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel35 = new Telerik.WinControls.UI.RadLabel();
            this.chbControllaStatoDocEasy = new Telerik.WinControls.UI.RadCheckBox();
            this.txtWS_DocEasy = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel27 = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.ddlCategoriaAllegatiAutofatture = new Telerik.WinControls.UI.RadDropDownList();
            this.lblAllegatiAutofatture = new Telerik.WinControls.UI.RadLabel();
            this.radLabel38 = new Telerik.WinControls.UI.RadLabel();
            this.TxtGiorniNotificheFePass = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.cmbNotificheFE_Passive = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel37 = new Telerik.WinControls.UI.RadLabel();
            this.cmbFEPassive = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel34 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel30 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoriaManuale = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel24 = new Telerik.WinControls.UI.RadLabel();
            this.chkControllaValidazioneXml = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlCategoriaAllegati = new Telerik.WinControls.UI.RadDropDownList();
            this.chkAbilitaModificaStato1 = new Telerik.WinControls.UI.RadCheckBox();
            this.TxtGiorniNotificheFeAtt = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel23 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel22 = new Telerik.WinControls.UI.RadLabel();
            this.cmbNotifiche = new Telerik.WinControls.UI.RadDropDownList();
            this.radPageViewPage1 = new Telerik.WinControls.UI.RadPageViewPage();
            this.grpOpzioni = new Telerik.WinControls.UI.RadGroupBox();
            this.ddlCancellaVersioni = new Telerik.WinControls.UI.RadDropDownList();
            this.chkAbilitaCreazioneThumbnail = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel26 = new Telerik.WinControls.UI.RadLabel();
            this.cmbProtocollo = new Telerik.WinControls.UI.RadDropDownList();
            this.chkMantieniNomeFileOriginaleInRevisione = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAbilitaCheckInOutMantieniTipoFile = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAbilitaCheckInOutFileGrafici = new Telerik.WinControls.UI.RadCheckBox();
            this.chkAbilitaCheckInOut = new Telerik.WinControls.UI.RadCheckBox();
            this.chkActiveDirectory = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel25 = new Telerik.WinControls.UI.RadLabel();
            this.ddlGruppoWFlow = new Telerik.WinControls.UI.RadDropDownList();
            this.chkChiudiFormRicerca = new Telerik.WinControls.UI.RadCheckBox();
            this.chkVisulazzaAllCatInRicerca = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel20 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppo = new Telerik.WinControls.UI.RadDropDownList();
            this.chkBloccaModificheStorico = new Telerik.WinControls.UI.RadCheckBox();
            this.chkCancellazioneBatch = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel18 = new Telerik.WinControls.UI.RadLabel();
            this.txtSogliaCompressione = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.chkAggiornamentiAutomatici = new Telerik.WinControls.UI.RadCheckBox();
            this.chkValidaUtentiGestionale = new Telerik.WinControls.UI.RadCheckBox();
            this.chkRicercaAutomaticaFormSceltaFascicoli = new Telerik.WinControls.UI.RadCheckBox();
            this.chkFiltroAutomaticoFormRicercaFiltriCateg = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.chkMsgCompressioneFileKo = new Telerik.WinControls.UI.RadCheckBox();
            this.chkComprimiFilePDFMaggioriSoglia = new Telerik.WinControls.UI.RadCheckBox();
            this.chkMsgIndicizzazioneOK = new Telerik.WinControls.UI.RadCheckBox();
            this.chkMsgIndicizzazioneKo = new Telerik.WinControls.UI.RadCheckBox();
            this.chkNuovoFascicoloVisibileTuttiUtenti = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).BeginInit();
            this.pgViewParametri.SuspendLayout();
            this.pgViewParametriComuni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupSicurezzaEstesa)).BeginInit();
            this.radGroupSicurezzaEstesa.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaSicurezza)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel28)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSicurezzaTest)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel32)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaDominio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpParametriComuni)).BeginInit();
            this.grpParametriComuni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel21)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaxNumeroFileCartelle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTopGriglia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMail)).BeginInit();
            this.grpMail.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnTestEmail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpIndirizzoFrom)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel19)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpPorta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpHost)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpUsername)).BeginInit();
            this.pgViewParametriMacchina.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).BeginInit();
            this.radGroupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel29)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeOutlookAddin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeMsgOutlookAddin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel33)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaMsgOutlooAddIn)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaMsgOutlookAddin)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel17)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeConfArchAuto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel15)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel14)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeMsgConfArchAutom)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaMsgConfArchAutom)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaMsgConfArchAutom)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel16)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeIntegrazBus)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeIntegrazBus)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIntegrazioneConBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaIntegrazioneGestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaIntegrazioneGestionale)).BeginInit();
            this.PgFatturazioneElettronica.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).BeginInit();
            this.radGroupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtWSApi_DocEasy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel35)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chbControllaStatoDocEasy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtWS_DocEasy)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel27)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaAllegatiAutofatture)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAllegatiAutofatture)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel38)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtGiorniNotificheFePass)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNotificheFE_Passive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel37)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbFEPassive)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel34)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel30)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaManuale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel24)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValidazioneXml)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaAllegati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaStato1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtGiorniNotificheFeAtt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel23)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNotifiche)).BeginInit();
            this.radPageViewPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).BeginInit();
            this.grpOpzioni.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCancellaVersioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCreazioneThumbnail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel26)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniNomeFileOriginaleInRevisione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOutMantieniTipoFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOutFileGrafici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOut)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveDirectory)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel25)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppoWFlow)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkChiudiFormRicerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisulazzaAllCatInRicerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccaModificheStorico)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCancellazioneBatch)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel18)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSogliaCompressione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornamentiAutomatici)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkValidaUtentiGestionale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRicercaAutomaticaFormSceltaFascicoli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltroAutomaticoFormRicercaFiltriCateg)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgCompressioneFileKo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkComprimiFilePDFMaggioriSoglia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgIndicizzazioneOK)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgIndicizzazioneKo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNuovoFascicoloVisibileTuttiUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // cmdBarNuova
            // 
            this.cmdBarNuova.DisplayName = "commandBarStripElement4";
            this.cmdBarNuova.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalvaCreaNuova,
            this.btnSalvaNuovaEsci});
            this.cmdBarNuova.Name = "commandBarStripElement4";
            this.cmdBarNuova.Text = "";
            this.cmdBarNuova.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaCreaNuova
            // 
            this.btnSalvaCreaNuova.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.Image = null;
            this.btnSalvaCreaNuova.Name = "btnSalvaCreaNuova";
            this.btnSalvaCreaNuova.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.btnSalvaCreaNuova.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // btnSalvaNuovaEsci
            // 
            this.btnSalvaNuovaEsci.DisplayName = "commandBarButton3";
            this.btnSalvaNuovaEsci.Image = null;
            this.btnSalvaNuovaEsci.Name = "btnSalvaNuovaEsci";
            this.btnSalvaNuovaEsci.Text = "SALVA NUOVA ED ESCI";
            this.btnSalvaNuovaEsci.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2});
            this.commandBarStripElement1.Name = "commandBarStripElement4";
            this.commandBarStripElement1.Text = "";
            this.commandBarStripElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.Image = null;
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton1.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.DisplayName = "commandBarButton3";
            this.commandBarButton2.Image = null;
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton2.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement4
            // 
            this.commandBarStripElement4.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement4.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton3,
            this.commandBarButton4});
            this.commandBarStripElement4.Name = "commandBarStripElement4";
            this.commandBarStripElement4.Text = "";
            this.commandBarStripElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.Image = null;
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton3.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.DisplayName = "commandBarButton3";
            this.commandBarButton4.Image = null;
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton4.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarStripElement5
            // 
            this.commandBarStripElement5.DisplayName = "commandBarStripElement4";
            this.commandBarStripElement5.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton5,
            this.commandBarButton6});
            this.commandBarStripElement5.Name = "commandBarStripElement4";
            this.commandBarStripElement5.Text = "";
            this.commandBarStripElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.Image = null;
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton5.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarButton6
            // 
            this.commandBarButton6.DisplayName = "commandBarButton3";
            this.commandBarButton6.Image = null;
            this.commandBarButton6.Name = "commandBarButton6";
            this.commandBarButton6.Text = "SALVA NUOVA ED ESCI";
            this.commandBarButton6.ToolTipText = "SALVA NUOVA ED ESCI";
            // 
            // commandBarButton7
            // 
            this.commandBarButton7.DisplayName = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.Image = null;
            this.commandBarButton7.Name = "commandBarButton7";
            this.commandBarButton7.Text = "SALVA E CREA NUOVA TABELLA DI BASE";
            this.commandBarButton7.ToolTipText = "SALVA E CREA NUOVA TABELLA DI BASE";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton8,
            this.commandBarButton9,
            this.commandBarButton10,
            this.btnNuovoCampo,
            this.btnSalvaCampo,
            this.btnRipristinaCampo,
            this.btnCancellaCampo,
            this.btnDirittiGruppo,
            this.btnDirittiDitta});
            this.commandBarStripElement3.Name = "commandBarStripElement1";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarButton8
            // 
            this.commandBarButton8.DisplayName = "commandBarButton1";
            this.commandBarButton8.Image = null;
            this.commandBarButton8.Name = "commandBarButton8";
            this.commandBarButton8.Text = "";
            this.commandBarButton8.ToolTipText = "NUOVA TABELLA BASE";
            // 
            // commandBarButton9
            // 
            this.commandBarButton9.DisplayName = "commandBarButton1";
            this.commandBarButton9.Image = null;
            this.commandBarButton9.Name = "commandBarButton9";
            this.commandBarButton9.Text = "";
            this.commandBarButton9.ToolTipText = "MODIFICA TABELLA BASE";
            // 
            // commandBarButton10
            // 
            this.commandBarButton10.DisplayName = "commandBarButton1";
            this.commandBarButton10.Image = null;
            this.commandBarButton10.Name = "commandBarButton10";
            this.commandBarButton10.Text = "Chiudi senza salvare";
            this.commandBarButton10.ToolTipText = "Chiudi senza salvare";
            // 
            // btnNuovoCampo
            // 
            this.btnNuovoCampo.DisplayName = "NUOVO CAMPO";
            this.btnNuovoCampo.Image = null;
            this.btnNuovoCampo.Name = "btnNuovoCampo";
            this.btnNuovoCampo.Text = "NUOVO CAMPO";
            this.btnNuovoCampo.ToolTipText = "NUOVO CAMPO";
            // 
            // btnSalvaCampo
            // 
            this.btnSalvaCampo.DisplayName = "SALVA CAMPO";
            this.btnSalvaCampo.Image = null;
            this.btnSalvaCampo.Name = "btnSalvaCampo";
            this.btnSalvaCampo.Text = "SALVA CAMPO";
            this.btnSalvaCampo.ToolTipText = "SALVA CAMPO";
            // 
            // btnRipristinaCampo
            // 
            this.btnRipristinaCampo.DisplayName = "commandBarButton1";
            this.btnRipristinaCampo.Image = null;
            this.btnRipristinaCampo.Name = "btnRipristinaCampo";
            this.btnRipristinaCampo.Text = "RIPRISTINA CAMPO";
            this.btnRipristinaCampo.ToolTipText = "RIPRISTINA CAMPO";
            // 
            // btnCancellaCampo
            // 
            this.btnCancellaCampo.DisplayName = "commandBarButton1";
            this.btnCancellaCampo.Image = null;
            this.btnCancellaCampo.Name = "btnCancellaCampo";
            this.btnCancellaCampo.Text = "CANCELLA CAMPO";
            this.btnCancellaCampo.ToolTipText = "CANCELLA CAMPO";
            // 
            // btnDirittiGruppo
            // 
            this.btnDirittiGruppo.DisplayName = "commandBarButton1";
            this.btnDirittiGruppo.Image = null;
            this.btnDirittiGruppo.Name = "btnDirittiGruppo";
            this.btnDirittiGruppo.Text = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            this.btnDirittiGruppo.ToolTipText = "IMPOSTA DIRITTI DI GRUPPO PER QUESTA TABELLA BASE";
            // 
            // btnDirittiDitta
            // 
            this.btnDirittiDitta.DisplayName = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.Image = null;
            this.btnDirittiDitta.Name = "btnDirittiDitta";
            this.btnDirittiDitta.Text = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            this.btnDirittiDitta.ToolTipText = "IMPOSTA DIRITTI DITTA PER LA TABELLA DI BASE";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(810, 50);
            this.radMenuMetadato.TabIndex = 23;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.UseCompatibleTextRendering = true;
            this.btnSalva.Click += new System.EventHandler(btnSalva_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.UseCompatibleTextRendering = true;
            this.btnRipristina.Click += new System.EventHandler(btnRipristina_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.UseCompatibleTextRendering = true;
            this.btnChiudi.Click += new System.EventHandler(btnEsci_Click);
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 50);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(810, 649);
            this.radSplitContainer1.SplitterWidth = 8;
            this.radSplitContainer1.TabIndex = 33;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.pgViewParametri);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(810, 649);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.002538071F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -1);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // pgViewParametri
            // 
            this.pgViewParametri.Controls.Add(this.pgViewParametriComuni);
            this.pgViewParametri.Controls.Add(this.pgViewParametriMacchina);
            this.pgViewParametri.Controls.Add(this.PgFatturazioneElettronica);
            this.pgViewParametri.Controls.Add(this.radPageViewPage1);
            this.pgViewParametri.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgViewParametri.Location = new System.Drawing.Point(0, 0);
            this.pgViewParametri.Name = "pgViewParametri";
            this.pgViewParametri.SelectedPage = this.PgFatturazioneElettronica;
            this.pgViewParametri.Size = new System.Drawing.Size(810, 649);
            this.pgViewParametri.TabIndex = 32;
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.pgViewParametri.GetChildAt(0))).StripButtons = ~Telerik.WinControls.UI.StripViewButtons.None;
            // 
            // pgViewParametriComuni
            // 
            this.pgViewParametriComuni.AutoScroll = true;
            this.pgViewParametriComuni.Controls.Add(this.radGroupSicurezzaEstesa);
            this.pgViewParametriComuni.Controls.Add(this.grpParametriComuni);
            this.pgViewParametriComuni.Controls.Add(this.grpMail);
            this.pgViewParametriComuni.ItemSize = new System.Drawing.SizeF(111F, 29F);
            this.pgViewParametriComuni.Location = new System.Drawing.Point(6, 35);
            this.pgViewParametriComuni.Name = "pgViewParametriComuni";
            this.pgViewParametriComuni.Size = new System.Drawing.Size(798, 608);
            this.pgViewParametriComuni.Text = "Parametri comuni";
            // 
            // radGroupSicurezzaEstesa
            // 
            this.radGroupSicurezzaEstesa.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupSicurezzaEstesa.Controls.Add(this.chkAbilitaSicurezza);
            this.radGroupSicurezzaEstesa.Controls.Add(this.txtSicurezzaPassword);
            this.radGroupSicurezzaEstesa.Controls.Add(this.radLabel28);
            this.radGroupSicurezzaEstesa.Controls.Add(this.btnSicurezzaTest);
            this.radGroupSicurezzaEstesa.Controls.Add(this.radLabel31);
            this.radGroupSicurezzaEstesa.Controls.Add(this.txtSicurezzaUtente);
            this.radGroupSicurezzaEstesa.Controls.Add(this.radLabel32);
            this.radGroupSicurezzaEstesa.Controls.Add(this.txtSicurezzaDominio);
            this.radGroupSicurezzaEstesa.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupSicurezzaEstesa.HeaderText = "Modulo sicurezza estesa";
            this.radGroupSicurezzaEstesa.Location = new System.Drawing.Point(3, 496);
            this.radGroupSicurezzaEstesa.MinimumSize = new System.Drawing.Size(560, 0);
            this.radGroupSicurezzaEstesa.Name = "radGroupSicurezzaEstesa";
            // 
            // 
            // 
            this.radGroupSicurezzaEstesa.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.radGroupSicurezzaEstesa.Size = new System.Drawing.Size(786, 108);
            this.radGroupSicurezzaEstesa.TabIndex = 33;
            this.radGroupSicurezzaEstesa.Text = "Modulo sicurezza estesa";
            // 
            // chkAbilitaSicurezza
            // 
            this.chkAbilitaSicurezza.Location = new System.Drawing.Point(60, 61);
            this.chkAbilitaSicurezza.Name = "chkAbilitaSicurezza";
            this.chkAbilitaSicurezza.Size = new System.Drawing.Size(148, 18);
            this.chkAbilitaSicurezza.TabIndex = 25;
            this.chkAbilitaSicurezza.Text = "Abilita sicurezza estesa";
            // 
            // txtSicurezzaPassword
            // 
            this.txtSicurezzaPassword.Location = new System.Drawing.Point(280, 28);
            this.txtSicurezzaPassword.Name = "txtSicurezzaPassword";
            this.txtSicurezzaPassword.PasswordChar = '*';
            this.txtSicurezzaPassword.Size = new System.Drawing.Size(150, 23);
            this.txtSicurezzaPassword.TabIndex = 23;
            this.txtSicurezzaPassword.TabStop = false;
            // 
            // radLabel28
            // 
            this.radLabel28.Location = new System.Drawing.Point(216, 32);
            this.radLabel28.Name = "radLabel28";
            this.radLabel28.Size = new System.Drawing.Size(58, 19);
            this.radLabel28.TabIndex = 28;
            this.radLabel28.Text = "Password";
            // 
            // btnSicurezzaTest
            // 
            this.btnSicurezzaTest.Location = new System.Drawing.Point(612, 76);
            this.btnSicurezzaTest.Name = "btnSicurezzaTest";
            this.btnSicurezzaTest.Size = new System.Drawing.Size(160, 27);
            this.btnSicurezzaTest.TabIndex = 26;
            this.btnSicurezzaTest.Text = "Test utente dominio";
            this.btnSicurezzaTest.Click += new System.EventHandler(this.btnSicurezzaTest_Click);
            // 
            // radLabel31
            // 
            this.radLabel31.Location = new System.Drawing.Point(11, 32);
            this.radLabel31.Name = "radLabel31";
            this.radLabel31.Size = new System.Drawing.Size(43, 19);
            this.radLabel31.TabIndex = 11;
            this.radLabel31.Text = "Utente";
            // 
            // txtSicurezzaUtente
            // 
            this.txtSicurezzaUtente.Location = new System.Drawing.Point(60, 28);
            this.txtSicurezzaUtente.Name = "txtSicurezzaUtente";
            this.txtSicurezzaUtente.Size = new System.Drawing.Size(150, 23);
            this.txtSicurezzaUtente.TabIndex = 22;
            this.txtSicurezzaUtente.TabStop = false;
            // 
            // radLabel32
            // 
            this.radLabel32.Location = new System.Drawing.Point(436, 32);
            this.radLabel32.Name = "radLabel32";
            this.radLabel32.Size = new System.Drawing.Size(53, 19);
            this.radLabel32.TabIndex = 10;
            this.radLabel32.Text = "Dominio";
            // 
            // txtSicurezzaDominio
            // 
            this.txtSicurezzaDominio.Location = new System.Drawing.Point(495, 28);
            this.txtSicurezzaDominio.Name = "txtSicurezzaDominio";
            this.txtSicurezzaDominio.Size = new System.Drawing.Size(228, 23);
            this.txtSicurezzaDominio.TabIndex = 24;
            this.txtSicurezzaDominio.TabStop = false;
            // 
            // grpParametriComuni
            // 
            this.grpParametriComuni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpParametriComuni.Controls.Add(this.btnPathFirmati);
            this.grpParametriComuni.Controls.Add(this.txtPathFirmati);
            this.grpParametriComuni.Controls.Add(this.radLabel21);
            this.grpParametriComuni.Controls.Add(this.txtMaxNumeroFileCartelle);
            this.grpParametriComuni.Controls.Add(this.txtTopGriglia);
            this.grpParametriComuni.Controls.Add(this.radLabel1);
            this.grpParametriComuni.Controls.Add(this.radLabel11);
            this.grpParametriComuni.Controls.Add(this.radLabel7);
            this.grpParametriComuni.Controls.Add(this.btnPathBaseFileSalvati);
            this.grpParametriComuni.Controls.Add(this.radLabel10);
            this.grpParametriComuni.Controls.Add(this.btnPathAggiornamenti);
            this.grpParametriComuni.Controls.Add(this.radLabel6);
            this.grpParametriComuni.Controls.Add(this.radLabel5);
            this.grpParametriComuni.Controls.Add(this.txtPathBaseFileSalvati);
            this.grpParametriComuni.Controls.Add(this.txtPathAggiornamenti);
            this.grpParametriComuni.Controls.Add(this.radLabel3);
            this.grpParametriComuni.Controls.Add(this.radLabel2);
            this.grpParametriComuni.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpParametriComuni.HeaderText = "Cartelle di archiviazione e aggiornamento";
            this.grpParametriComuni.Location = new System.Drawing.Point(3, 13);
            this.grpParametriComuni.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpParametriComuni.Name = "grpParametriComuni";
            // 
            // 
            // 
            this.grpParametriComuni.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpParametriComuni.Size = new System.Drawing.Size(786, 341);
            this.grpParametriComuni.TabIndex = 20;
            this.grpParametriComuni.Text = "Cartelle di archiviazione e aggiornamento";
            // 
            // btnPathFirmati
            // 
            this.btnPathFirmati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathFirmati.Location = new System.Drawing.Point(694, 298);
            this.btnPathFirmati.Name = "btnPathFirmati";
            this.btnPathFirmati.Size = new System.Drawing.Size(23, 23);
            this.btnPathFirmati.TabIndex = 30;
            this.btnPathFirmati.Text = "...";
            this.btnPathFirmati.Click += new System.EventHandler(this.btnPathFirmati_Click);
            // 
            // txtPathFirmati
            // 
            this.txtPathFirmati.Location = new System.Drawing.Point(13, 298);
            this.txtPathFirmati.Name = "txtPathFirmati";
            this.txtPathFirmati.Size = new System.Drawing.Size(675, 23);
            this.txtPathFirmati.TabIndex = 29;
            this.txtPathFirmati.TabStop = false;
            // 
            // radLabel21
            // 
            this.radLabel21.Location = new System.Drawing.Point(13, 273);
            this.radLabel21.Name = "radLabel21";
            this.radLabel21.Size = new System.Drawing.Size(106, 19);
            this.radLabel21.TabIndex = 28;
            this.radLabel21.Text = "Cartella file firmati";
            // 
            // txtMaxNumeroFileCartelle
            // 
            this.txtMaxNumeroFileCartelle.Location = new System.Drawing.Point(186, 244);
            this.txtMaxNumeroFileCartelle.Name = "txtMaxNumeroFileCartelle";
            this.txtMaxNumeroFileCartelle.Size = new System.Drawing.Size(100, 23);
            this.txtMaxNumeroFileCartelle.TabIndex = 27;
            this.txtMaxNumeroFileCartelle.TabStop = false;
            this.txtMaxNumeroFileCartelle.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            // 
            // txtTopGriglia
            // 
            this.txtTopGriglia.Location = new System.Drawing.Point(474, 244);
            this.txtTopGriglia.Name = "txtTopGriglia";
            this.txtTopGriglia.Size = new System.Drawing.Size(100, 23);
            this.txtTopGriglia.TabIndex = 26;
            this.txtTopGriglia.TabStop = false;
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(297, 248);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(171, 19);
            this.radLabel1.TabIndex = 25;
            this.radLabel1.Text = "Max record visibili sulle griglie";
            // 
            // radLabel11
            // 
            this.radLabel11.Location = new System.Drawing.Point(13, 187);
            this.radLabel11.Name = "radLabel11";
            this.radLabel11.Size = new System.Drawing.Size(402, 19);
            this.radLabel11.TabIndex = 22;
            this.radLabel11.Text = "che utilizzano il programma devono avere diritti di lettura su tale cartella";
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(13, 162);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(552, 19);
            this.radLabel7.TabIndex = 22;
            this.radLabel7.Text = "ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\\\server\\cartellaAg" +
    "g) e tutti gli utenti";
            // 
            // btnPathBaseFileSalvati
            // 
            this.btnPathBaseFileSalvati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathBaseFileSalvati.Location = new System.Drawing.Point(694, 108);
            this.btnPathBaseFileSalvati.Name = "btnPathBaseFileSalvati";
            this.btnPathBaseFileSalvati.Size = new System.Drawing.Size(23, 23);
            this.btnPathBaseFileSalvati.TabIndex = 20;
            this.btnPathBaseFileSalvati.Text = "...";
            this.btnPathBaseFileSalvati.Click += new System.EventHandler(this.btnPathBaseFileSalvati_Click);
            // 
            // radLabel10
            // 
            this.radLabel10.Location = new System.Drawing.Point(13, 248);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(167, 19);
            this.radLabel10.TabIndex = 9;
            this.radLabel10.Text = "Max numero di file su cartelle";
            // 
            // btnPathAggiornamenti
            // 
            this.btnPathAggiornamenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPathAggiornamenti.Location = new System.Drawing.Point(694, 212);
            this.btnPathAggiornamenti.Name = "btnPathAggiornamenti";
            this.btnPathAggiornamenti.Size = new System.Drawing.Size(23, 23);
            this.btnPathAggiornamenti.TabIndex = 18;
            this.btnPathAggiornamenti.Text = "...";
            this.btnPathAggiornamenti.Click += new System.EventHandler(this.btnPathAggiornamenti_Click);
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(13, 137);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(432, 19);
            this.radLabel6.TabIndex = 21;
            this.radLabel6.Text = "Cartella Aggiornamenti (cartella che distribuisce le varie Patch di una versione)";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(13, 83);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(553, 19);
            this.radLabel5.TabIndex = 21;
            this.radLabel5.Text = "e tutti gli utenti che utilizzano il programma devono avere i diritti di lettura e" +
    " scrittura su tale cartella";
            // 
            // txtPathBaseFileSalvati
            // 
            this.txtPathBaseFileSalvati.Location = new System.Drawing.Point(13, 108);
            this.txtPathBaseFileSalvati.Name = "txtPathBaseFileSalvati";
            this.txtPathBaseFileSalvati.Size = new System.Drawing.Size(675, 23);
            this.txtPathBaseFileSalvati.TabIndex = 19;
            this.txtPathBaseFileSalvati.TabStop = false;
            // 
            // txtPathAggiornamenti
            // 
            this.txtPathAggiornamenti.Location = new System.Drawing.Point(13, 212);
            this.txtPathAggiornamenti.Name = "txtPathAggiornamenti";
            this.txtPathAggiornamenti.Size = new System.Drawing.Size(675, 23);
            this.txtPathAggiornamenti.TabIndex = 7;
            this.txtPathAggiornamenti.TabStop = false;
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(13, 33);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(396, 19);
            this.radLabel3.TabIndex = 9;
            this.radLabel3.Text = "Cartella Base File indicizzati (cartella dove sono archiviati i file archiviati)";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(13, 58);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(467, 19);
            this.radLabel2.TabIndex = 9;
            this.radLabel2.Text = "ATTENZIONE: questa cartella deve essere un percorso UNC (es. \\\\server\\cartellaArc" +
    "h)";
            // 
            // grpMail
            // 
            this.grpMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpMail.Controls.Add(this.btnTestEmail);
            this.grpMail.Controls.Add(this.txtSmtpIndirizzoFrom);
            this.grpMail.Controls.Add(this.radLabel19);
            this.grpMail.Controls.Add(this.txtSmtpPorta);
            this.grpMail.Controls.Add(this.radLabel9);
            this.grpMail.Controls.Add(this.radLabel13);
            this.grpMail.Controls.Add(this.radLabel12);
            this.grpMail.Controls.Add(this.txtSmtpPassword);
            this.grpMail.Controls.Add(this.txtSmtpHost);
            this.grpMail.Controls.Add(this.radLabel4);
            this.grpMail.Controls.Add(this.txtSmtpUsername);
            this.grpMail.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpMail.HeaderText = "Server mail";
            this.grpMail.Location = new System.Drawing.Point(3, 360);
            this.grpMail.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpMail.Name = "grpMail";
            // 
            // 
            // 
            this.grpMail.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpMail.Size = new System.Drawing.Size(786, 130);
            this.grpMail.TabIndex = 31;
            this.grpMail.Text = "Server mail";
            // 
            // btnTestEmail
            // 
            this.btnTestEmail.Location = new System.Drawing.Point(672, 101);
            this.btnTestEmail.Name = "btnTestEmail";
            this.btnTestEmail.Size = new System.Drawing.Size(100, 24);
            this.btnTestEmail.TabIndex = 27;
            this.btnTestEmail.Text = "Test invio";
            this.btnTestEmail.Click += new System.EventHandler(this.btnTestEmail_Click);
            // 
            // txtSmtpIndirizzoFrom
            // 
            this.txtSmtpIndirizzoFrom.Location = new System.Drawing.Point(498, 28);
            this.txtSmtpIndirizzoFrom.Name = "txtSmtpIndirizzoFrom";
            this.txtSmtpIndirizzoFrom.Size = new System.Drawing.Size(215, 23);
            this.txtSmtpIndirizzoFrom.TabIndex = 16;
            this.txtSmtpIndirizzoFrom.TabStop = false;
            // 
            // radLabel19
            // 
            this.radLabel19.Location = new System.Drawing.Point(393, 32);
            this.radLabel19.Name = "radLabel19";
            this.radLabel19.Size = new System.Drawing.Size(105, 19);
            this.radLabel19.TabIndex = 15;
            this.radLabel19.Text = "E-mail di partenza";
            // 
            // txtSmtpPorta
            // 
            this.txtSmtpPorta.Location = new System.Drawing.Point(344, 28);
            this.txtSmtpPorta.Name = "txtSmtpPorta";
            this.txtSmtpPorta.Size = new System.Drawing.Size(41, 23);
            this.txtSmtpPorta.TabIndex = 14;
            this.txtSmtpPorta.TabStop = false;
            // 
            // radLabel9
            // 
            this.radLabel9.Location = new System.Drawing.Point(272, 32);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(70, 19);
            this.radLabel9.TabIndex = 13;
            this.radLabel9.Text = "Porta SMTP";
            // 
            // radLabel13
            // 
            this.radLabel13.Location = new System.Drawing.Point(297, 65);
            this.radLabel13.Name = "radLabel13";
            this.radLabel13.Size = new System.Drawing.Size(92, 19);
            this.radLabel13.TabIndex = 19;
            this.radLabel13.Text = "Password SMTP";
            // 
            // radLabel12
            // 
            this.radLabel12.Location = new System.Drawing.Point(11, 32);
            this.radLabel12.Name = "radLabel12";
            this.radLabel12.Size = new System.Drawing.Size(70, 19);
            this.radLabel12.TabIndex = 11;
            this.radLabel12.Text = "Host SMTP ";
            // 
            // txtSmtpPassword
            // 
            this.txtSmtpPassword.Location = new System.Drawing.Point(393, 61);
            this.txtSmtpPassword.Name = "txtSmtpPassword";
            this.txtSmtpPassword.PasswordChar = '*';
            this.txtSmtpPassword.Size = new System.Drawing.Size(182, 23);
            this.txtSmtpPassword.TabIndex = 20;
            this.txtSmtpPassword.TabStop = false;
            // 
            // txtSmtpHost
            // 
            this.txtSmtpHost.Location = new System.Drawing.Point(84, 28);
            this.txtSmtpHost.Name = "txtSmtpHost";
            this.txtSmtpHost.Size = new System.Drawing.Size(182, 23);
            this.txtSmtpHost.TabIndex = 12;
            this.txtSmtpHost.TabStop = false;
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(11, 65);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(96, 19);
            this.radLabel4.TabIndex = 17;
            this.radLabel4.Text = "Username SMTP";
            // 
            // txtSmtpUsername
            // 
            this.txtSmtpUsername.Location = new System.Drawing.Point(109, 61);
            this.txtSmtpUsername.Name = "txtSmtpUsername";
            this.txtSmtpUsername.Size = new System.Drawing.Size(182, 23);
            this.txtSmtpUsername.TabIndex = 18;
            this.txtSmtpUsername.TabStop = false;
            // 
            // pgViewParametriMacchina
            // 
            this.pgViewParametriMacchina.AutoScroll = true;
            this.pgViewParametriMacchina.Controls.Add(this.radGroupBox5);
            this.pgViewParametriMacchina.Controls.Add(this.radGroupBox2);
            this.pgViewParametriMacchina.Controls.Add(this.radGroupBox1);
            this.pgViewParametriMacchina.ItemSize = new System.Drawing.SizeF(122F, 29F);
            this.pgViewParametriMacchina.Location = new System.Drawing.Point(6, 35);
            this.pgViewParametriMacchina.Name = "pgViewParametriMacchina";
            this.pgViewParametriMacchina.Size = new System.Drawing.Size(798, 608);
            this.pgViewParametriMacchina.Text = "Parametri macchina";
            // 
            // radGroupBox5
            // 
            this.radGroupBox5.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox5.Controls.Add(this.radLabel29);
            this.radGroupBox5.Controls.Add(this.lblStatoAttualeOutlookAddin);
            this.radGroupBox5.Controls.Add(this.btnStatoAttualeMsgOutlookAddin);
            this.radGroupBox5.Controls.Add(this.radLabel33);
            this.radGroupBox5.Controls.Add(this.btnDisattivaMsgOutlooAddIn);
            this.radGroupBox5.Controls.Add(this.btnAttivaMsgOutlookAddin);
            this.radGroupBox5.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox5.HeaderText = "";
            this.radGroupBox5.Location = new System.Drawing.Point(3, 233);
            this.radGroupBox5.Name = "radGroupBox5";
            this.radGroupBox5.Size = new System.Drawing.Size(789, 103);
            this.radGroupBox5.TabIndex = 15;
            // 
            // radLabel29
            // 
            this.radLabel29.AutoSize = false;
            this.radLabel29.Location = new System.Drawing.Point(273, 24);
            this.radLabel29.Name = "radLabel29";
            this.radLabel29.Size = new System.Drawing.Size(71, 16);
            this.radLabel29.TabIndex = 13;
            this.radLabel29.Text = "Stato";
            // 
            // lblStatoAttualeOutlookAddin
            // 
            this.lblStatoAttualeOutlookAddin.Location = new System.Drawing.Point(350, 24);
            this.lblStatoAttualeOutlookAddin.Name = "lblStatoAttualeOutlookAddin";
            this.lblStatoAttualeOutlookAddin.Size = new System.Drawing.Size(35, 19);
            this.lblStatoAttualeOutlookAddin.TabIndex = 11;
            this.lblStatoAttualeOutlookAddin.Text = "xxxxx";
            // 
            // btnStatoAttualeMsgOutlookAddin
            // 
            this.btnStatoAttualeMsgOutlookAddin.Location = new System.Drawing.Point(14, 46);
            this.btnStatoAttualeMsgOutlookAddin.Name = "btnStatoAttualeMsgOutlookAddin";
            this.btnStatoAttualeMsgOutlookAddin.Size = new System.Drawing.Size(134, 24);
            this.btnStatoAttualeMsgOutlookAddin.TabIndex = 11;
            this.btnStatoAttualeMsgOutlookAddin.Text = "Stato attuale:";
            this.btnStatoAttualeMsgOutlookAddin.Visible = false;
            this.btnStatoAttualeMsgOutlookAddin.Click += new System.EventHandler(this.btnStatoAttualeMsgOutlookAddin_Click);
            // 
            // radLabel33
            // 
            this.radLabel33.AutoSize = false;
            this.radLabel33.Location = new System.Drawing.Point(14, 21);
            this.radLabel33.Name = "radLabel33";
            this.radLabel33.Size = new System.Drawing.Size(229, 19);
            this.radLabel33.TabIndex = 10;
            this.radLabel33.Text = "Conversione E-mail in .pdf (Outlook Add-in)";
            // 
            // btnDisattivaMsgOutlooAddIn
            // 
            this.btnDisattivaMsgOutlooAddIn.Location = new System.Drawing.Point(366, 46);
            this.btnDisattivaMsgOutlooAddIn.Name = "btnDisattivaMsgOutlooAddIn";
            this.btnDisattivaMsgOutlooAddIn.Size = new System.Drawing.Size(87, 24);
            this.btnDisattivaMsgOutlooAddIn.TabIndex = 12;
            this.btnDisattivaMsgOutlooAddIn.Text = "Disattiva";
            this.btnDisattivaMsgOutlooAddIn.Click += new System.EventHandler(this.btnDisattivaMsgOutlooAddIn_Click);
            // 
            // btnAttivaMsgOutlookAddin
            // 
            this.btnAttivaMsgOutlookAddin.Location = new System.Drawing.Point(273, 46);
            this.btnAttivaMsgOutlookAddin.Name = "btnAttivaMsgOutlookAddin";
            this.btnAttivaMsgOutlookAddin.Size = new System.Drawing.Size(87, 24);
            this.btnAttivaMsgOutlookAddin.TabIndex = 12;
            this.btnAttivaMsgOutlookAddin.Text = "Attiva";
            this.btnAttivaMsgOutlookAddin.Click += new System.EventHandler(this.btnAttivaMsgOutlookAddin_Click);
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.radLabel17);
            this.radGroupBox2.Controls.Add(this.lblStatoAttualeConfArchAuto);
            this.radGroupBox2.Controls.Add(this.radLabel15);
            this.radGroupBox2.Controls.Add(this.radLabel14);
            this.radGroupBox2.Controls.Add(this.btnStatoAttualeMsgConfArchAutom);
            this.radGroupBox2.Controls.Add(this.btnDisattivaMsgConfArchAutom);
            this.radGroupBox2.Controls.Add(this.btnAttivaMsgConfArchAutom);
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox2.HeaderText = "";
            this.radGroupBox2.Location = new System.Drawing.Point(3, 112);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Size = new System.Drawing.Size(789, 115);
            this.radGroupBox2.TabIndex = 14;
            // 
            // radLabel17
            // 
            this.radLabel17.Location = new System.Drawing.Point(273, 43);
            this.radLabel17.Name = "radLabel17";
            this.radLabel17.Size = new System.Drawing.Size(35, 19);
            this.radLabel17.TabIndex = 14;
            this.radLabel17.Text = "Stato";
            // 
            // lblStatoAttualeConfArchAuto
            // 
            this.lblStatoAttualeConfArchAuto.Location = new System.Drawing.Point(350, 43);
            this.lblStatoAttualeConfArchAuto.Name = "lblStatoAttualeConfArchAuto";
            this.lblStatoAttualeConfArchAuto.Size = new System.Drawing.Size(35, 19);
            this.lblStatoAttualeConfArchAuto.TabIndex = 12;
            this.lblStatoAttualeConfArchAuto.Text = "xxxxx";
            // 
            // radLabel15
            // 
            this.radLabel15.Location = new System.Drawing.Point(14, 43);
            this.radLabel15.Name = "radLabel15";
            this.radLabel15.Size = new System.Drawing.Size(141, 19);
            this.radLabel15.TabIndex = 11;
            this.radLabel15.Text = "archiviazione automatica";
            // 
            // radLabel14
            // 
            this.radLabel14.Location = new System.Drawing.Point(14, 21);
            this.radLabel14.Name = "radLabel14";
            this.radLabel14.Size = new System.Drawing.Size(134, 19);
            this.radLabel14.TabIndex = 10;
            this.radLabel14.Text = "Messaggio di conferma";
            // 
            // btnStatoAttualeMsgConfArchAutom
            // 
            this.btnStatoAttualeMsgConfArchAutom.Location = new System.Drawing.Point(14, 68);
            this.btnStatoAttualeMsgConfArchAutom.Name = "btnStatoAttualeMsgConfArchAutom";
            this.btnStatoAttualeMsgConfArchAutom.Size = new System.Drawing.Size(134, 24);
            this.btnStatoAttualeMsgConfArchAutom.TabIndex = 12;
            this.btnStatoAttualeMsgConfArchAutom.Text = "Stato attuale:";
            this.btnStatoAttualeMsgConfArchAutom.Visible = false;
            this.btnStatoAttualeMsgConfArchAutom.Click += new System.EventHandler(this.btnStatoAttualeMsgConfArchAutom_Click);
            // 
            // btnDisattivaMsgConfArchAutom
            // 
            this.btnDisattivaMsgConfArchAutom.Location = new System.Drawing.Point(366, 68);
            this.btnDisattivaMsgConfArchAutom.Name = "btnDisattivaMsgConfArchAutom";
            this.btnDisattivaMsgConfArchAutom.Size = new System.Drawing.Size(87, 24);
            this.btnDisattivaMsgConfArchAutom.TabIndex = 12;
            this.btnDisattivaMsgConfArchAutom.Text = "Disattiva";
            this.btnDisattivaMsgConfArchAutom.Click += new System.EventHandler(this.btnDisattivaMsgConfArchAutom_Click);
            // 
            // btnAttivaMsgConfArchAutom
            // 
            this.btnAttivaMsgConfArchAutom.Location = new System.Drawing.Point(273, 68);
            this.btnAttivaMsgConfArchAutom.Name = "btnAttivaMsgConfArchAutom";
            this.btnAttivaMsgConfArchAutom.Size = new System.Drawing.Size(87, 24);
            this.btnAttivaMsgConfArchAutom.TabIndex = 12;
            this.btnAttivaMsgConfArchAutom.Text = "Attiva";
            this.btnAttivaMsgConfArchAutom.Click += new System.EventHandler(this.btnAttivaMsgConfArchAutom_Click);
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel16);
            this.radGroupBox1.Controls.Add(this.lblStatoAttualeIntegrazBus);
            this.radGroupBox1.Controls.Add(this.btnStatoAttualeIntegrazBus);
            this.radGroupBox1.Controls.Add(this.lblIntegrazioneConBusiness);
            this.radGroupBox1.Controls.Add(this.btnDisattivaIntegrazioneGestionale);
            this.radGroupBox1.Controls.Add(this.btnAttivaIntegrazioneGestionale);
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox1.HeaderText = "";
            this.radGroupBox1.Location = new System.Drawing.Point(3, 13);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Size = new System.Drawing.Size(789, 93);
            this.radGroupBox1.TabIndex = 13;
            // 
            // radLabel16
            // 
            this.radLabel16.AutoSize = false;
            this.radLabel16.Location = new System.Drawing.Point(273, 17);
            this.radLabel16.Name = "radLabel16";
            this.radLabel16.Size = new System.Drawing.Size(71, 16);
            this.radLabel16.TabIndex = 13;
            this.radLabel16.Text = "Stato";
            // 
            // lblStatoAttualeIntegrazBus
            // 
            this.lblStatoAttualeIntegrazBus.Location = new System.Drawing.Point(350, 17);
            this.lblStatoAttualeIntegrazBus.Name = "lblStatoAttualeIntegrazBus";
            this.lblStatoAttualeIntegrazBus.Size = new System.Drawing.Size(35, 19);
            this.lblStatoAttualeIntegrazBus.TabIndex = 11;
            this.lblStatoAttualeIntegrazBus.Text = "xxxxx";
            // 
            // btnStatoAttualeIntegrazBus
            // 
            this.btnStatoAttualeIntegrazBus.Location = new System.Drawing.Point(14, 43);
            this.btnStatoAttualeIntegrazBus.Name = "btnStatoAttualeIntegrazBus";
            this.btnStatoAttualeIntegrazBus.Size = new System.Drawing.Size(134, 24);
            this.btnStatoAttualeIntegrazBus.TabIndex = 11;
            this.btnStatoAttualeIntegrazBus.Text = "Stato attuale:";
            this.btnStatoAttualeIntegrazBus.Visible = false;
            this.btnStatoAttualeIntegrazBus.Click += new System.EventHandler(this.btnStatoAttualeIntegrazioneGestionale_Click);
            // 
            // lblIntegrazioneConBusiness
            // 
            this.lblIntegrazioneConBusiness.Location = new System.Drawing.Point(14, 14);
            this.lblIntegrazioneConBusiness.Name = "lblIntegrazioneConBusiness";
            this.lblIntegrazioneConBusiness.Size = new System.Drawing.Size(157, 19);
            this.lblIntegrazioneConBusiness.TabIndex = 10;
            this.lblIntegrazioneConBusiness.Text = "Integrazione con gestionale";
            // 
            // btnDisattivaIntegrazioneGestionale
            // 
            this.btnDisattivaIntegrazioneGestionale.Location = new System.Drawing.Point(366, 43);
            this.btnDisattivaIntegrazioneGestionale.Name = "btnDisattivaIntegrazioneGestionale";
            this.btnDisattivaIntegrazioneGestionale.Size = new System.Drawing.Size(87, 24);
            this.btnDisattivaIntegrazioneGestionale.TabIndex = 12;
            this.btnDisattivaIntegrazioneGestionale.Text = "Disattiva";
            this.btnDisattivaIntegrazioneGestionale.Click += new System.EventHandler(this.btnDisattivaIntegrazioneGestionale_Click);
            // 
            // btnAttivaIntegrazioneGestionale
            // 
            this.btnAttivaIntegrazioneGestionale.Location = new System.Drawing.Point(273, 43);
            this.btnAttivaIntegrazioneGestionale.Name = "btnAttivaIntegrazioneGestionale";
            this.btnAttivaIntegrazioneGestionale.Size = new System.Drawing.Size(87, 24);
            this.btnAttivaIntegrazioneGestionale.TabIndex = 12;
            this.btnAttivaIntegrazioneGestionale.Text = "Attiva";
            this.btnAttivaIntegrazioneGestionale.Click += new System.EventHandler(this.btnAttivaIntegrazioneGestionale_Click);
            // 
            // PgFatturazioneElettronica
            // 
            this.PgFatturazioneElettronica.AutoScroll = true;
            this.PgFatturazioneElettronica.Controls.Add(this.radGroupBox4);
            this.PgFatturazioneElettronica.Controls.Add(this.radGroupBox3);
            this.PgFatturazioneElettronica.ItemSize = new System.Drawing.SizeF(143F, 29F);
            this.PgFatturazioneElettronica.Location = new System.Drawing.Point(6, 35);
            this.PgFatturazioneElettronica.Name = "PgFatturazioneElettronica";
            this.PgFatturazioneElettronica.Size = new System.Drawing.Size(798, 608);
            this.PgFatturazioneElettronica.Text = "Fatturazione Elettronica";
            // 
            // radGroupBox4
            // 
            this.radGroupBox4.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox4.Controls.Add(this.txtWSApi_DocEasy);
            this.radGroupBox4.Controls.Add(this.radLabel35);
            this.radGroupBox4.Controls.Add(this.chbControllaStatoDocEasy);
            this.radGroupBox4.Controls.Add(this.txtWS_DocEasy);
            this.radGroupBox4.Controls.Add(this.radLabel27);
            this.radGroupBox4.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox4.HeaderText = "DocEasy";
            this.radGroupBox4.Location = new System.Drawing.Point(3, 331);
            this.radGroupBox4.MinimumSize = new System.Drawing.Size(560, 0);
            this.radGroupBox4.Name = "radGroupBox4";
            // 
            // 
            // 
            this.radGroupBox4.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.radGroupBox4.Size = new System.Drawing.Size(789, 157);
            this.radGroupBox4.TabIndex = 35;
            this.radGroupBox4.Text = "DocEasy";
            // 
            // txtWSApi_DocEasy
            // 
            this.txtWSApi_DocEasy.Location = new System.Drawing.Point(167, 103);
            this.txtWSApi_DocEasy.MaxLength = 255;
            this.txtWSApi_DocEasy.Name = "txtWSApi_DocEasy";
            this.txtWSApi_DocEasy.Size = new System.Drawing.Size(450, 23);
            this.txtWSApi_DocEasy.TabIndex = 11;
            this.txtWSApi_DocEasy.TabStop = false;
            // 
            // radLabel35
            // 
            this.radLabel35.Location = new System.Drawing.Point(13, 107);
            this.radLabel35.Name = "radLabel35";
            this.radLabel35.Size = new System.Drawing.Size(128, 19);
            this.radLabel35.TabIndex = 44;
            this.radLabel35.Text = "Indirizzo Web Api (R5)";
            // 
            // chbControllaStatoDocEasy
            // 
            this.chbControllaStatoDocEasy.Location = new System.Drawing.Point(13, 66);
            this.chbControllaStatoDocEasy.Name = "chbControllaStatoDocEasy";
            this.chbControllaStatoDocEasy.Size = new System.Drawing.Size(362, 18);
            this.chbControllaStatoDocEasy.TabIndex = 10;
            this.chbControllaStatoDocEasy.Text = "Controlla lo stato del documento prima della sua eliminazione";
            // 
            // txtWS_DocEasy
            // 
            this.txtWS_DocEasy.Location = new System.Drawing.Point(167, 28);
            this.txtWS_DocEasy.MaxLength = 255;
            this.txtWS_DocEasy.Name = "txtWS_DocEasy";
            this.txtWS_DocEasy.Size = new System.Drawing.Size(450, 23);
            this.txtWS_DocEasy.TabIndex = 9;
            this.txtWS_DocEasy.TabStop = false;
            // 
            // radLabel27
            // 
            this.radLabel27.Location = new System.Drawing.Point(13, 32);
            this.radLabel27.Name = "radLabel27";
            this.radLabel27.Size = new System.Drawing.Size(148, 19);
            this.radLabel27.TabIndex = 40;
            this.radLabel27.Text = "Indirizzo Web Service (R3)";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Controls.Add(this.ddlCategoriaAllegatiAutofatture);
            this.radGroupBox3.Controls.Add(this.lblAllegatiAutofatture);
            this.radGroupBox3.Controls.Add(this.radLabel38);
            this.radGroupBox3.Controls.Add(this.TxtGiorniNotificheFePass);
            this.radGroupBox3.Controls.Add(this.cmbNotificheFE_Passive);
            this.radGroupBox3.Controls.Add(this.radLabel37);
            this.radGroupBox3.Controls.Add(this.cmbFEPassive);
            this.radGroupBox3.Controls.Add(this.radLabel34);
            this.radGroupBox3.Controls.Add(this.radLabel30);
            this.radGroupBox3.Controls.Add(this.ddlCategoriaManuale);
            this.radGroupBox3.Controls.Add(this.radLabel24);
            this.radGroupBox3.Controls.Add(this.chkControllaValidazioneXml);
            this.radGroupBox3.Controls.Add(this.ddlCategoriaAllegati);
            this.radGroupBox3.Controls.Add(this.chkAbilitaModificaStato1);
            this.radGroupBox3.Controls.Add(this.TxtGiorniNotificheFeAtt);
            this.radGroupBox3.Controls.Add(this.radLabel23);
            this.radGroupBox3.Controls.Add(this.radLabel22);
            this.radGroupBox3.Controls.Add(this.cmbNotifiche);
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.radGroupBox3.HeaderText = "Fattura elettronica";
            this.radGroupBox3.Location = new System.Drawing.Point(3, 13);
            this.radGroupBox3.MinimumSize = new System.Drawing.Size(560, 0);
            this.radGroupBox3.Name = "radGroupBox3";
            // 
            // 
            // 
            this.radGroupBox3.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.radGroupBox3.Size = new System.Drawing.Size(789, 312);
            this.radGroupBox3.TabIndex = 34;
            this.radGroupBox3.Text = "Fattura elettronica";
            // 
            // ddlCategoriaAllegatiAutofatture
            // 
            this.ddlCategoriaAllegatiAutofatture.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlCategoriaAllegatiAutofatture.AutoSize = false;
            this.ddlCategoriaAllegatiAutofatture.Location = new System.Drawing.Point(330, 88);
            this.ddlCategoriaAllegatiAutofatture.Name = "ddlCategoriaAllegatiAutofatture";
            this.ddlCategoriaAllegatiAutofatture.Size = new System.Drawing.Size(316, 23);
            this.ddlCategoriaAllegatiAutofatture.TabIndex = 51;
            // 
            // lblAllegatiAutofatture
            // 
            this.lblAllegatiAutofatture.Location = new System.Drawing.Point(13, 92);
            this.lblAllegatiAutofatture.Name = "lblAllegatiAutofatture";
            this.lblAllegatiAutofatture.Size = new System.Drawing.Size(170, 19);
            this.lblAllegatiAutofatture.TabIndex = 50;
            this.lblAllegatiAutofatture.Text = "Categoria Allegati Autofatture";
            // 
            // radLabel38
            // 
            this.radLabel38.Location = new System.Drawing.Point(13, 175);
            this.radLabel38.Name = "radLabel38";
            this.radLabel38.Size = new System.Drawing.Size(212, 19);
            this.radLabel38.TabIndex = 41;
            this.radLabel38.Text = "Categoria Notifiche Fatt. Eletr. Passive";
            // 
            // TxtGiorniNotificheFePass
            // 
            this.TxtGiorniNotificheFePass.Location = new System.Drawing.Point(330, 229);
            this.TxtGiorniNotificheFePass.MaskType = Telerik.WinControls.UI.MaskType.Numeric;
            this.TxtGiorniNotificheFePass.Name = "TxtGiorniNotificheFePass";
            this.TxtGiorniNotificheFePass.Size = new System.Drawing.Size(90, 23);
            this.TxtGiorniNotificheFePass.TabIndex = 6;
            this.TxtGiorniNotificheFePass.TabStop = false;
            this.TxtGiorniNotificheFePass.Text = "0";
            // 
            // cmbNotificheFE_Passive
            // 
            this.cmbNotificheFE_Passive.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbNotificheFE_Passive.AutoSize = false;
            this.cmbNotificheFE_Passive.Location = new System.Drawing.Point(330, 171);
            this.cmbNotificheFE_Passive.Name = "cmbNotificheFE_Passive";
            this.cmbNotificheFE_Passive.Size = new System.Drawing.Size(316, 23);
            this.cmbNotificheFE_Passive.TabIndex = 40;
            // 
            // radLabel37
            // 
            this.radLabel37.Location = new System.Drawing.Point(13, 233);
            this.radLabel37.Name = "radLabel37";
            this.radLabel37.Size = new System.Drawing.Size(304, 19);
            this.radLabel37.TabIndex = 49;
            this.radLabel37.Text = "Num. gg recupero e-mail per Fatture Passive/Notifiche";
            // 
            // cmbFEPassive
            // 
            this.cmbFEPassive.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbFEPassive.AutoSize = false;
            this.cmbFEPassive.Location = new System.Drawing.Point(330, 142);
            this.cmbFEPassive.Name = "cmbFEPassive";
            this.cmbFEPassive.Size = new System.Drawing.Size(316, 23);
            this.cmbFEPassive.TabIndex = 4;
            // 
            // radLabel34
            // 
            this.radLabel34.Location = new System.Drawing.Point(13, 146);
            this.radLabel34.Name = "radLabel34";
            this.radLabel34.Size = new System.Drawing.Size(212, 19);
            this.radLabel34.TabIndex = 48;
            this.radLabel34.Text = "Categoria Fatture Elettroniche Passive";
            // 
            // radLabel30
            // 
            this.radLabel30.Location = new System.Drawing.Point(13, 117);
            this.radLabel30.Name = "radLabel30";
            this.radLabel30.Size = new System.Drawing.Size(110, 19);
            this.radLabel30.TabIndex = 45;
            this.radLabel30.Text = "Categoria Manuale";
            // 
            // ddlCategoriaManuale
            // 
            this.ddlCategoriaManuale.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlCategoriaManuale.AutoSize = false;
            this.ddlCategoriaManuale.Location = new System.Drawing.Point(330, 113);
            this.ddlCategoriaManuale.Name = "ddlCategoriaManuale";
            this.ddlCategoriaManuale.Size = new System.Drawing.Size(316, 23);
            this.ddlCategoriaManuale.TabIndex = 3;
            // 
            // radLabel24
            // 
            this.radLabel24.Location = new System.Drawing.Point(13, 63);
            this.radLabel24.Name = "radLabel24";
            this.radLabel24.Size = new System.Drawing.Size(107, 19);
            this.radLabel24.TabIndex = 41;
            this.radLabel24.Text = "Categoria Allegati ";
            // 
            // chkControllaValidazioneXml
            // 
            this.chkControllaValidazioneXml.Location = new System.Drawing.Point(13, 291);
            this.chkControllaValidazioneXml.Name = "chkControllaValidazioneXml";
            this.chkControllaValidazioneXml.Size = new System.Drawing.Size(120, 18);
            this.chkControllaValidazioneXml.TabIndex = 8;
            this.chkControllaValidazioneXml.Text = "Valida import xml";
            // 
            // ddlCategoriaAllegati
            // 
            this.ddlCategoriaAllegati.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlCategoriaAllegati.AutoSize = false;
            this.ddlCategoriaAllegati.Location = new System.Drawing.Point(330, 59);
            this.ddlCategoriaAllegati.Name = "ddlCategoriaAllegati";
            this.ddlCategoriaAllegati.Size = new System.Drawing.Size(316, 23);
            this.ddlCategoriaAllegati.TabIndex = 2;
            // 
            // chkAbilitaModificaStato1
            // 
            this.chkAbilitaModificaStato1.Location = new System.Drawing.Point(13, 267);
            this.chkAbilitaModificaStato1.Name = "chkAbilitaModificaStato1";
            this.chkAbilitaModificaStato1.Size = new System.Drawing.Size(247, 18);
            this.chkAbilitaModificaStato1.TabIndex = 7;
            this.chkAbilitaModificaStato1.Text = "Abilita modifica stato fatture elettroniche";
            // 
            // TxtGiorniNotificheFeAtt
            // 
            this.TxtGiorniNotificheFeAtt.Location = new System.Drawing.Point(330, 200);
            this.TxtGiorniNotificheFeAtt.MaskType = Telerik.WinControls.UI.MaskType.Numeric;
            this.TxtGiorniNotificheFeAtt.Name = "TxtGiorniNotificheFeAtt";
            this.TxtGiorniNotificheFeAtt.Size = new System.Drawing.Size(90, 23);
            this.TxtGiorniNotificheFeAtt.TabIndex = 5;
            this.TxtGiorniNotificheFeAtt.TabStop = false;
            this.TxtGiorniNotificheFeAtt.Text = "0";
            // 
            // radLabel23
            // 
            this.radLabel23.Location = new System.Drawing.Point(13, 204);
            this.radLabel23.Name = "radLabel23";
            this.radLabel23.Size = new System.Drawing.Size(269, 19);
            this.radLabel23.TabIndex = 40;
            this.radLabel23.Text = "Num. gg recupero e-mail per Notifiche FE Attive";
            // 
            // radLabel22
            // 
            this.radLabel22.Location = new System.Drawing.Point(13, 34);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(112, 19);
            this.radLabel22.TabIndex = 39;
            this.radLabel22.Text = "Categoria Notifiche";
            // 
            // cmbNotifiche
            // 
            this.cmbNotifiche.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbNotifiche.AutoSize = false;
            this.cmbNotifiche.Location = new System.Drawing.Point(330, 30);
            this.cmbNotifiche.Name = "cmbNotifiche";
            this.cmbNotifiche.Size = new System.Drawing.Size(316, 23);
            this.cmbNotifiche.TabIndex = 1;
            // 
            // radPageViewPage1
            // 
            this.radPageViewPage1.AutoScroll = true;
            this.radPageViewPage1.Controls.Add(this.grpOpzioni);
            this.radPageViewPage1.ItemSize = new System.Drawing.SizeF(104F, 29F);
            this.radPageViewPage1.Location = new System.Drawing.Point(6, 35);
            this.radPageViewPage1.Name = "radPageViewPage1";
            this.radPageViewPage1.Size = new System.Drawing.Size(798, 608);
            this.radPageViewPage1.Text = "Opzioni generali";
            // 
            // grpOpzioni
            // 
            this.grpOpzioni.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grpOpzioni.Controls.Add(this.ddlCancellaVersioni);
            this.grpOpzioni.Controls.Add(this.chkAbilitaCreazioneThumbnail);
            this.grpOpzioni.Controls.Add(this.radLabel26);
            this.grpOpzioni.Controls.Add(this.cmbProtocollo);
            this.grpOpzioni.Controls.Add(this.chkMantieniNomeFileOriginaleInRevisione);
            this.grpOpzioni.Controls.Add(this.chkAbilitaCheckInOutMantieniTipoFile);
            this.grpOpzioni.Controls.Add(this.chkAbilitaCheckInOutFileGrafici);
            this.grpOpzioni.Controls.Add(this.chkAbilitaCheckInOut);
            this.grpOpzioni.Controls.Add(this.chkActiveDirectory);
            this.grpOpzioni.Controls.Add(this.radLabel25);
            this.grpOpzioni.Controls.Add(this.ddlGruppoWFlow);
            this.grpOpzioni.Controls.Add(this.chkChiudiFormRicerca);
            this.grpOpzioni.Controls.Add(this.chkVisulazzaAllCatInRicerca);
            this.grpOpzioni.Controls.Add(this.radLabel20);
            this.grpOpzioni.Controls.Add(this.cmbGruppo);
            this.grpOpzioni.Controls.Add(this.chkBloccaModificheStorico);
            this.grpOpzioni.Controls.Add(this.chkCancellazioneBatch);
            this.grpOpzioni.Controls.Add(this.radLabel18);
            this.grpOpzioni.Controls.Add(this.txtSogliaCompressione);
            this.grpOpzioni.Controls.Add(this.chkAggiornamentiAutomatici);
            this.grpOpzioni.Controls.Add(this.chkValidaUtentiGestionale);
            this.grpOpzioni.Controls.Add(this.chkRicercaAutomaticaFormSceltaFascicoli);
            this.grpOpzioni.Controls.Add(this.chkFiltroAutomaticoFormRicercaFiltriCateg);
            this.grpOpzioni.Controls.Add(this.radLabel8);
            this.grpOpzioni.Controls.Add(this.chkMsgCompressioneFileKo);
            this.grpOpzioni.Controls.Add(this.chkComprimiFilePDFMaggioriSoglia);
            this.grpOpzioni.Controls.Add(this.chkMsgIndicizzazioneOK);
            this.grpOpzioni.Controls.Add(this.chkMsgIndicizzazioneKo);
            this.grpOpzioni.Controls.Add(this.chkNuovoFascicoloVisibileTuttiUtenti);
            this.grpOpzioni.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grpOpzioni.HeaderText = "Opzioni";
            this.grpOpzioni.Location = new System.Drawing.Point(3, 13);
            this.grpOpzioni.MinimumSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.Name = "grpOpzioni";
            // 
            // 
            // 
            this.grpOpzioni.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.grpOpzioni.Size = new System.Drawing.Size(792, 404);
            this.grpOpzioni.TabIndex = 25;
            this.grpOpzioni.Text = "Opzioni";
            // 
            // ddlCancellaVersioni
            // 
            this.ddlCancellaVersioni.Location = new System.Drawing.Point(537, 277);
            this.ddlCancellaVersioni.Name = "ddlCancellaVersioni";
            this.ddlCancellaVersioni.Size = new System.Drawing.Size(228, 23);
            this.ddlCancellaVersioni.TabIndex = 38;
            this.ddlCancellaVersioni.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlCancellaVersioni_SelectedIndexChanged);
            // 
            // chkAbilitaCreazioneThumbnail
            // 
            this.chkAbilitaCreazioneThumbnail.Location = new System.Drawing.Point(18, 321);
            this.chkAbilitaCreazioneThumbnail.Name = "chkAbilitaCreazioneThumbnail";
            this.chkAbilitaCreazioneThumbnail.Size = new System.Drawing.Size(211, 18);
            this.chkAbilitaCreazioneThumbnail.TabIndex = 36;
            this.chkAbilitaCreazioneThumbnail.Text = "Abilita creazione anteprime in filtri";
            this.chkAbilitaCreazioneThumbnail.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkAbilitaCreazioneThumbnail_ToggleStateChanged);
            // 
            // radLabel26
            // 
            this.radLabel26.Location = new System.Drawing.Point(359, 251);
            this.radLabel26.Name = "radLabel26";
            this.radLabel26.Size = new System.Drawing.Size(107, 19);
            this.radLabel26.TabIndex = 47;
            this.radLabel26.Text = "Gruppo Protocollo";
            // 
            // cmbProtocollo
            // 
            this.cmbProtocollo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbProtocollo.Location = new System.Drawing.Point(537, 248);
            this.cmbProtocollo.Name = "cmbProtocollo";
            this.cmbProtocollo.Size = new System.Drawing.Size(228, 23);
            this.cmbProtocollo.TabIndex = 48;
            // 
            // chkMantieniNomeFileOriginaleInRevisione
            // 
            this.chkMantieniNomeFileOriginaleInRevisione.Location = new System.Drawing.Point(359, 36);
            this.chkMantieniNomeFileOriginaleInRevisione.Name = "chkMantieniNomeFileOriginaleInRevisione";
            this.chkMantieniNomeFileOriginaleInRevisione.Size = new System.Drawing.Size(242, 18);
            this.chkMantieniNomeFileOriginaleInRevisione.TabIndex = 41;
            this.chkMantieniNomeFileOriginaleInRevisione.Text = "Mantieni nome file originale in revisione";
            // 
            // chkAbilitaCheckInOutMantieniTipoFile
            // 
            this.chkAbilitaCheckInOutMantieniTipoFile.Location = new System.Drawing.Point(379, 156);
            this.chkAbilitaCheckInOutMantieniTipoFile.Name = "chkAbilitaCheckInOutMantieniTipoFile";
            this.chkAbilitaCheckInOutMantieniTipoFile.Size = new System.Drawing.Size(185, 18);
            this.chkAbilitaCheckInOutMantieniTipoFile.TabIndex = 52;
            this.chkAbilitaCheckInOutMantieniTipoFile.Text = "Mantieni tipologia file origine";
            // 
            // chkAbilitaCheckInOutFileGrafici
            // 
            this.chkAbilitaCheckInOutFileGrafici.Location = new System.Drawing.Point(379, 132);
            this.chkAbilitaCheckInOutFileGrafici.Name = "chkAbilitaCheckInOutFileGrafici";
            this.chkAbilitaCheckInOutFileGrafici.Size = new System.Drawing.Size(136, 18);
            this.chkAbilitaCheckInOutFileGrafici.TabIndex = 51;
            this.chkAbilitaCheckInOutFileGrafici.Text = "Applica su file grafici";
            // 
            // chkAbilitaCheckInOut
            // 
            this.chkAbilitaCheckInOut.Location = new System.Drawing.Point(359, 108);
            this.chkAbilitaCheckInOut.Name = "chkAbilitaCheckInOut";
            this.chkAbilitaCheckInOut.Size = new System.Drawing.Size(242, 18);
            this.chkAbilitaCheckInOut.TabIndex = 50;
            this.chkAbilitaCheckInOut.Text = "Abilita Check-In / Check-Out documenti";
            this.chkAbilitaCheckInOut.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkAbilitaCheckInOut_ToggleStateChanged);
            // 
            // chkActiveDirectory
            // 
            this.chkActiveDirectory.Location = new System.Drawing.Point(18, 273);
            this.chkActiveDirectory.Name = "chkActiveDirectory";
            this.chkActiveDirectory.Size = new System.Drawing.Size(148, 18);
            this.chkActiveDirectory.TabIndex = 34;
            this.chkActiveDirectory.Text = "Abilita Active Directory";
            // 
            // radLabel25
            // 
            this.radLabel25.Location = new System.Drawing.Point(359, 222);
            this.radLabel25.Name = "radLabel25";
            this.radLabel25.Size = new System.Drawing.Size(138, 19);
            this.radLabel25.TabIndex = 45;
            this.radLabel25.Text = "Super utente Work Flow";
            // 
            // ddlGruppoWFlow
            // 
            this.ddlGruppoWFlow.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.ddlGruppoWFlow.Location = new System.Drawing.Point(537, 219);
            this.ddlGruppoWFlow.Name = "ddlGruppoWFlow";
            this.ddlGruppoWFlow.Size = new System.Drawing.Size(228, 23);
            this.ddlGruppoWFlow.TabIndex = 46;
            // 
            // chkChiudiFormRicerca
            // 
            this.chkChiudiFormRicerca.Location = new System.Drawing.Point(359, 84);
            this.chkChiudiFormRicerca.Name = "chkChiudiFormRicerca";
            this.chkChiudiFormRicerca.Size = new System.Drawing.Size(391, 18);
            this.chkChiudiFormRicerca.TabIndex = 49;
            this.chkChiudiFormRicerca.Text = "Chiudi automaticamente pagina ricerca in categoria dopo selezione";
            // 
            // chkVisulazzaAllCatInRicerca
            // 
            this.chkVisulazzaAllCatInRicerca.Location = new System.Drawing.Point(18, 297);
            this.chkVisulazzaAllCatInRicerca.Name = "chkVisulazzaAllCatInRicerca";
            this.chkVisulazzaAllCatInRicerca.Size = new System.Drawing.Size(263, 18);
            this.chkVisulazzaAllCatInRicerca.TabIndex = 35;
            this.chkVisulazzaAllCatInRicerca.Text = "Visualizza tutte le categorie in ricerca estesa";
            // 
            // radLabel20
            // 
            this.radLabel20.Location = new System.Drawing.Point(359, 193);
            this.radLabel20.Name = "radLabel20";
            this.radLabel20.Size = new System.Drawing.Size(145, 19);
            this.radLabel20.TabIndex = 43;
            this.radLabel20.Tag = "Gruppo gestione ricerche";
            this.radLabel20.Text = "Gruppo gestione ricerche";
            // 
            // cmbGruppo
            // 
            this.cmbGruppo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppo.Location = new System.Drawing.Point(537, 190);
            this.cmbGruppo.Name = "cmbGruppo";
            this.cmbGruppo.Size = new System.Drawing.Size(228, 23);
            this.cmbGruppo.TabIndex = 44;
            // 
            // chkBloccaModificheStorico
            // 
            this.chkBloccaModificheStorico.AutoSize = false;
            this.chkBloccaModificheStorico.Location = new System.Drawing.Point(359, 351);
            this.chkBloccaModificheStorico.Name = "chkBloccaModificheStorico";
            this.chkBloccaModificheStorico.Size = new System.Drawing.Size(187, 23);
            this.chkBloccaModificheStorico.TabIndex = 40;
            this.chkBloccaModificheStorico.Text = "Blocca modifica storico";
            // 
            // chkCancellazioneBatch
            // 
            this.chkCancellazioneBatch.AutoSize = false;
            this.chkCancellazioneBatch.Location = new System.Drawing.Point(359, 322);
            this.chkCancellazioneBatch.Name = "chkCancellazioneBatch";
            this.chkCancellazioneBatch.Size = new System.Drawing.Size(223, 23);
            this.chkCancellazioneBatch.TabIndex = 39;
            this.chkCancellazioneBatch.Text = "Batch: cancella storico ";
            // 
            // radLabel18
            // 
            this.radLabel18.Location = new System.Drawing.Point(359, 279);
            this.radLabel18.Name = "radLabel18";
            this.radLabel18.Size = new System.Drawing.Size(147, 19);
            this.radLabel18.TabIndex = 37;
            this.radLabel18.Text = "Cancella doc. con versioni";
            // 
            // txtSogliaCompressione
            // 
            this.txtSogliaCompressione.Location = new System.Drawing.Point(61, 114);
            this.txtSogliaCompressione.Name = "txtSogliaCompressione";
            this.txtSogliaCompressione.Size = new System.Drawing.Size(87, 23);
            this.txtSogliaCompressione.TabIndex = 28;
            this.txtSogliaCompressione.TabStop = false;
            // 
            // chkAggiornamentiAutomatici
            // 
            this.chkAggiornamentiAutomatici.Location = new System.Drawing.Point(18, 249);
            this.chkAggiornamentiAutomatici.Name = "chkAggiornamentiAutomatici";
            this.chkAggiornamentiAutomatici.Size = new System.Drawing.Size(166, 18);
            this.chkAggiornamentiAutomatici.TabIndex = 33;
            this.chkAggiornamentiAutomatici.Text = "Aggiornamenti automatici";
            // 
            // chkValidaUtentiGestionale
            // 
            this.chkValidaUtentiGestionale.Location = new System.Drawing.Point(18, 225);
            this.chkValidaUtentiGestionale.Name = "chkValidaUtentiGestionale";
            this.chkValidaUtentiGestionale.Size = new System.Drawing.Size(201, 18);
            this.chkValidaUtentiGestionale.TabIndex = 32;
            this.chkValidaUtentiGestionale.Text = "Validazione utenti del gestionale";
            // 
            // chkRicercaAutomaticaFormSceltaFascicoli
            // 
            this.chkRicercaAutomaticaFormSceltaFascicoli.Location = new System.Drawing.Point(18, 201);
            this.chkRicercaAutomaticaFormSceltaFascicoli.Name = "chkRicercaAutomaticaFormSceltaFascicoli";
            this.chkRicercaAutomaticaFormSceltaFascicoli.Size = new System.Drawing.Size(276, 18);
            this.chkRicercaAutomaticaFormSceltaFascicoli.TabIndex = 31;
            this.chkRicercaAutomaticaFormSceltaFascicoli.Text = "Ricerca automatica in maschera scelta fascicoli";
            // 
            // chkFiltroAutomaticoFormRicercaFiltriCateg
            // 
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.Location = new System.Drawing.Point(18, 177);
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.Name = "chkFiltroAutomaticoFormRicercaFiltriCateg";
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.Size = new System.Drawing.Size(317, 18);
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.TabIndex = 30;
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.Text = "Filtro automatico in maschera filtri ricerca di categoria";
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(34, 118);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(21, 19);
            this.radLabel8.TabIndex = 27;
            this.radLabel8.Text = "KB";
            // 
            // chkMsgCompressioneFileKo
            // 
            this.chkMsgCompressioneFileKo.Location = new System.Drawing.Point(18, 153);
            this.chkMsgCompressioneFileKo.Name = "chkMsgCompressioneFileKo";
            this.chkMsgCompressioneFileKo.Size = new System.Drawing.Size(259, 18);
            this.chkMsgCompressioneFileKo.TabIndex = 29;
            this.chkMsgCompressioneFileKo.Text = "Messaggio compressione file non avvenuta";
            // 
            // chkComprimiFilePDFMaggioriSoglia
            // 
            this.chkComprimiFilePDFMaggioriSoglia.Location = new System.Drawing.Point(18, 84);
            this.chkComprimiFilePDFMaggioriSoglia.Name = "chkComprimiFilePDFMaggioriSoglia";
            this.chkComprimiFilePDFMaggioriSoglia.Size = new System.Drawing.Size(282, 18);
            this.chkComprimiFilePDFMaggioriSoglia.TabIndex = 26;
            this.chkComprimiFilePDFMaggioriSoglia.Text = "In indicizzazione comprimi files PDF superiori a:";
            this.chkComprimiFilePDFMaggioriSoglia.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkComprimiFilePDFMaggioriSoglia_ToggleStateChanged);
            // 
            // chkMsgIndicizzazioneOK
            // 
            this.chkMsgIndicizzazioneOK.Location = new System.Drawing.Point(18, 60);
            this.chkMsgIndicizzazioneOK.Name = "chkMsgIndicizzazioneOK";
            this.chkMsgIndicizzazioneOK.Size = new System.Drawing.Size(214, 18);
            this.chkMsgIndicizzazioneOK.TabIndex = 25;
            this.chkMsgIndicizzazioneOK.Text = "Messaggio indicizzazione avvenuta";
            // 
            // chkMsgIndicizzazioneKo
            // 
            this.chkMsgIndicizzazioneKo.Location = new System.Drawing.Point(359, 60);
            this.chkMsgIndicizzazioneKo.Name = "chkMsgIndicizzazioneKo";
            this.chkMsgIndicizzazioneKo.Size = new System.Drawing.Size(228, 18);
            this.chkMsgIndicizzazioneKo.TabIndex = 42;
            this.chkMsgIndicizzazioneKo.Text = "Messaggio indicizzazione non riuscita";
            // 
            // chkNuovoFascicoloVisibileTuttiUtenti
            // 
            this.chkNuovoFascicoloVisibileTuttiUtenti.Location = new System.Drawing.Point(18, 36);
            this.chkNuovoFascicoloVisibileTuttiUtenti.Name = "chkNuovoFascicoloVisibileTuttiUtenti";
            this.chkNuovoFascicoloVisibileTuttiUtenti.Size = new System.Drawing.Size(281, 18);
            this.chkNuovoFascicoloVisibileTuttiUtenti.TabIndex = 24;
            this.chkNuovoFascicoloVisibileTuttiUtenti.Text = "Nuovo fascicolo visibile a tutti i gruppi di utenti";
            // 
            // Frm_Parametri
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(810, 699);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.MinimumSize = new System.Drawing.Size(769, 580);
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Parametri generali";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_Parametri_FormClosed);
            this.Load += new System.EventHandler(this.Frm_Parametri_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pgViewParametri)).EndInit();
            this.pgViewParametri.ResumeLayout(false);
            this.pgViewParametriComuni.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupSicurezzaEstesa)).EndInit();
            this.radGroupSicurezzaEstesa.ResumeLayout(false);
            this.radGroupSicurezzaEstesa.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaSicurezza)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel28)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSicurezzaTest)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel31)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel32)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSicurezzaDominio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpParametriComuni)).EndInit();
            this.grpParametriComuni.ResumeLayout(false);
            this.grpParametriComuni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel21)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMaxNumeroFileCartelle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTopGriglia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel11)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathBaseFileSalvati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPathAggiornamenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpMail)).EndInit();
            this.grpMail.ResumeLayout(false);
            this.grpMail.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnTestEmail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpIndirizzoFrom)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel19)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpPorta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel13)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel12)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpHost)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSmtpUsername)).EndInit();
            this.pgViewParametriMacchina.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox5)).EndInit();
            this.radGroupBox5.ResumeLayout(false);
            this.radGroupBox5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel29)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeOutlookAddin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeMsgOutlookAddin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel33)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaMsgOutlooAddIn)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaMsgOutlookAddin)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel17)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeConfArchAuto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel15)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel14)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeMsgConfArchAutom)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaMsgConfArchAutom)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaMsgConfArchAutom)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel16)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStatoAttualeIntegrazBus)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnStatoAttualeIntegrazBus)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblIntegrazioneConBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDisattivaIntegrazioneGestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAttivaIntegrazioneGestionale)).EndInit();
            this.PgFatturazioneElettronica.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox4)).EndInit();
            this.radGroupBox4.ResumeLayout(false);
            this.radGroupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtWSApi_DocEasy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel35)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chbControllaStatoDocEasy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtWS_DocEasy)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel27)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            this.radGroupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaAllegatiAutofatture)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblAllegatiAutofatture)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel38)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtGiorniNotificheFePass)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNotificheFE_Passive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel37)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbFEPassive)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel34)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel30)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaManuale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel24)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkControllaValidazioneXml)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoriaAllegati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaModificaStato1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TxtGiorniNotificheFeAtt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel23)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbNotifiche)).EndInit();
            this.radPageViewPage1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grpOpzioni)).EndInit();
            this.grpOpzioni.ResumeLayout(false);
            this.grpOpzioni.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCancellaVersioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCreazioneThumbnail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel26)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMantieniNomeFileOriginaleInRevisione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOutMantieniTipoFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOutFileGrafici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAbilitaCheckInOut)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkActiveDirectory)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel25)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppoWFlow)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkChiudiFormRicerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisulazzaAllCatInRicerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel20)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccaModificheStorico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCancellazioneBatch)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel18)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSogliaCompressione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornamentiAutomatici)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkValidaUtentiGestionale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRicercaAutomaticaFormSceltaFascicoli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltroAutomaticoFormRicercaFiltriCateg)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgCompressioneFileKo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkComprimiFilePDFMaggioriSoglia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgIndicizzazioneOK)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkMsgIndicizzazioneKo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkNuovoFascicoloVisibileTuttiUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.chkCancellazioneBatch.ToggleStateChanged += this.chkCancellazioneBatch_ToggleStateChanged;
            this.chkBloccaModificheStorico.ToggleStateChanged += this.chbAbilitaModificheStorico_ToggleStateChanged;
            this.chkNuovoFascicoloVisibileTuttiUtenti.ToggleStateChanged += this.chkNuovoFascicoloVisibileTuttiUtenti_ToggleStateChanged;
            this.chkMsgIndicizzazioneKo.ToggleStateChanged += this.chkMsgIndicizzazioneKo_ToggleStateChanged;
            this.chkMsgIndicizzazioneOK.ToggleStateChanged += this.chkMsgIndicizzazioneOK_ToggleStateChanged;
            this.chkMsgCompressioneFileKo.ToggleStateChanged += this.chkMsgCompressioneFileKo_ToggleStateChanged;
            this.chkFiltroAutomaticoFormRicercaFiltriCateg.ToggleStateChanged += this.chkFiltroAutomaticoFormRicercaFiltriCateg_ToggleStateChanged;
            this.chkRicercaAutomaticaFormSceltaFascicoli.ToggleStateChanged += this.chkRicercaAutomaticaFormSceltaFascicoli_ToggleStateChanged;
            this.chkValidaUtentiGestionale.ToggleStateChanged += this.chkValidaUtentiGestionale_ToggleStateChanged;
            this.chkAggiornamentiAutomatici.ToggleStateChanged += this.chkAggiornamentiAutomatici_ToggleStateChanged;
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
