/*
 * Settings form that builds its controls, sets their captions from message keys, opens on the
 * common-parameters page and handles closing and the saved-files base folder button. Control
 * starts in the constructor, which creates the controls and then calls InitializeDesignComponent
 * to overwrite their captions through the base form's GetMsg, so the two calls must stay in that
 * order. The folder handler checks the path typed in txtPathBaseFileSalvati through
 * ClsGestoreFiles and ClsFunzioni and writes the result back into the same text box. Errors in
 * these methods are passed to ClsException.GestException with the method's name instead of being
 * rethrown. The public fields let other code hold the parameter object, change flags and
 * recent-items state alongside the form.
 */
using System;
using System.Net.Sockets;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using System.Linq;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Parametri : VELTADEX_RadForm
    {
        public ClsParametri param;
        private const string NomeClasse = "Frm_Parametri";
        /// <summary>
        /// Public change flag; being a bool field with no initializer, it starts false for each new
        /// form until some code sets it.
        /// </summary>
        public bool bCambiamentiAvvenuti;
        /// <summary>
        /// Starts as the empty string, not null, so code that reads it before any value is stored
        /// can compare or use it without a null check.
        /// </summary>
        public string oldCartellaBaseIndicizzati = string.Empty;
        /// <summary>
        /// Starts false on each new form; the initializer only makes explicit the default a bool
        /// field would have anyway.
        /// </summary>
        public bool bCartellaBaseIndicizzatiCambiata = false;
        /// <summary>
        /// Created for every form instance by the field initializer, which runs before the
        /// constructor body, so it is never null inside the constructor even if InitializeComponent
        /// throws.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Standard WinForms container for the form's non-visual components; the control fields
        /// that follow are the form's controls, referenced by name in the methods below.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private CommandBarStripElement cmdBarNuova;
        private CommandBarButton btnSalvaCreaNuova;
        private CommandBarButton btnSalvaNuovaEsci;
        private CommandBarStripElement commandBarStripElement1;
        private CommandBarButton commandBarButton1;
        private CommandBarButton commandBarButton2;
        private CommandBarStripElement commandBarStripElement4;
        private CommandBarButton commandBarButton3;
        private CommandBarButton commandBarButton4;
        private CommandBarStripElement commandBarStripElement5;
        private CommandBarButton commandBarButton5;
        private CommandBarButton commandBarButton6;
        private CommandBarButton commandBarButton7;
        private CommandBarStripElement commandBarStripElement3;
        private CommandBarButton commandBarButton8;
        private CommandBarButton commandBarButton9;
        private CommandBarButton commandBarButton10;
        private CommandBarButton btnNuovoCampo;
        private CommandBarButton btnSalvaCampo;
        private CommandBarButton btnRipristinaCampo;
        private CommandBarButton btnCancellaCampo;
        private CommandBarButton btnDirittiGruppo;
        private CommandBarButton btnDirittiDitta;
        private RadOpenFileDialog openFileDialog;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnChiudi;
        private RadMenu radMenuMetadato;
        private RadGroupBox grpMail;
        private RadLabel radLabel13;
        private RadLabel radLabel12;
        private RadTextBox txtSmtpPassword;
        private RadTextBox txtSmtpHost;
        private RadLabel radLabel4;
        private RadTextBox txtSmtpUsername;
        /// <summary>
        /// Page view holding the parameter pages; the constructor selects pgViewParametriComuni in
        /// it so the form always opens on the common-parameters page regardless of which page was
        /// last selected at design time.
        /// </summary>
        private RadPageView pgViewParametri;
        private RadPageViewPage pgViewParametriComuni;
        private RadGroupBox grpParametriComuni;
        private RadLabel radLabel1;
        private RadLabel radLabel11;
        private RadLabel radLabel7;
        private RadButton btnPathBaseFileSalvati;
        private RadLabel radLabel10;
        private RadButton btnPathAggiornamenti;
        private RadLabel radLabel6;
        private RadLabel radLabel5;
        private RadTextBox txtPathBaseFileSalvati;
        private RadTextBox txtPathAggiornamenti;
        private RadLabel radLabel3;
        private RadLabel radLabel2;
        private RadPageViewPage pgViewParametriMacchina;
        private RadButton btnDisattivaMsgConfArchAutom;
        private RadButton btnDisattivaIntegrazioneGestionale;
        private RadButton btnAttivaMsgConfArchAutom;
        private RadButton btnAttivaIntegrazioneGestionale;
        private RadButton btnStatoAttualeMsgConfArchAutom;
        private RadButton btnStatoAttualeIntegrazBus;
        private RadLabel radLabel14;
        private RadLabel lblIntegrazioneConBusiness;
        private RadGroupBox radGroupBox2;
        private RadLabel radLabel15;
        private RadGroupBox radGroupBox1;
        private RadMaskedEditBox txtMaxNumeroFileCartelle;
        private RadMaskedEditBox txtTopGriglia;
        private RadLabel radLabel9;
        private RadLabel lblStatoAttualeConfArchAuto;
        private RadLabel lblStatoAttualeIntegrazBus;
        private RadMaskedEditBox txtSmtpPorta;
        private RadLabel radLabel17;
        private RadLabel radLabel16;
        private RadTextBox txtSmtpIndirizzoFrom;
        private RadLabel radLabel19;
        private RadButton btnPathFirmati;
        private RadTextBox txtPathFirmati;
        private RadLabel radLabel21;
        private RadPageViewPage PgFatturazioneElettronica;
        private RadGroupBox radGroupBox3;
        private RadCheckBox chkControllaValidazioneXml;
        private RadCheckBox chkAbilitaModificaStato1;
        private RadMaskedEditBox TxtGiorniNotificheFeAtt;
        private RadLabel radLabel23;
        private RadLabel radLabel22;
        private RadDropDownList cmbNotifiche;
        private RadLabel radLabel24;
        private RadDropDownList ddlCategoriaAllegati;
        private RadGroupBox radGroupBox4;
        private RadTextBox txtWS_DocEasy;
        private RadLabel radLabel27;
        private RadCheckBox chbControllaStatoDocEasy;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel2;
        private RadPageViewPage radPageViewPage1;
        private RadGroupBox grpOpzioni;
        private RadCheckBox chkMantieniNomeFileOriginaleInRevisione;
        private RadCheckBox chkAbilitaCheckInOutMantieniTipoFile;
        private RadCheckBox chkAbilitaCheckInOutFileGrafici;
        private RadCheckBox chkAbilitaCheckInOut;
        private RadCheckBox chkActiveDirectory;
        private RadLabel radLabel25;
        private RadDropDownList ddlGruppoWFlow;
        private RadCheckBox chkChiudiFormRicerca;
        private RadCheckBox chkVisulazzaAllCatInRicerca;
        private RadLabel radLabel20;
        private RadDropDownList cmbGruppo;
        private RadCheckBox chkBloccaModificheStorico;
        private RadCheckBox chkCancellazioneBatch;
        private RadLabel radLabel18;
        private RadDropDownList ddlCancellaVersioni;
        private RadMaskedEditBox txtSogliaCompressione;
        private RadCheckBox chkAggiornamentiAutomatici;
        private RadCheckBox chkValidaUtentiGestionale;
        private RadCheckBox chkRicercaAutomaticaFormSceltaFascicoli;
        private RadCheckBox chkFiltroAutomaticoFormRicercaFiltriCateg;
        private RadLabel radLabel8;
        private RadCheckBox chkMsgCompressioneFileKo;
        private RadCheckBox chkComprimiFilePDFMaggioriSoglia;
        private RadCheckBox chkMsgIndicizzazioneOK;
        private RadCheckBox chkMsgIndicizzazioneKo;
        private RadCheckBox chkNuovoFascicoloVisibileTuttiUtenti;
        private RadGroupBox radGroupSicurezzaEstesa;
        private RadCheckBox chkAbilitaSicurezza;
        private RadTextBox txtSicurezzaPassword;
        private RadLabel radLabel28;
        private RadButton btnSicurezzaTest;
        private RadLabel radLabel31;
        private RadTextBox txtSicurezzaUtente;
        private RadLabel radLabel32;
        private RadTextBox txtSicurezzaDominio;
        private RadLabel radLabel26;
        private RadDropDownList cmbProtocollo;
        private RadCheckBox chkAbilitaCreazioneThumbnail;
        private RadGroupBox radGroupBox5;
        private RadLabel radLabel29;
        private RadLabel lblStatoAttualeOutlookAddin;
        private RadButton btnStatoAttualeMsgOutlookAddin;
        private RadLabel radLabel33;
        private RadButton btnDisattivaMsgOutlooAddIn;
        private RadButton btnAttivaMsgOutlookAddin;
        private RadLabel radLabel30;
        private RadDropDownList ddlCategoriaManuale;
        private RadDropDownList cmbFEPassive;
        private RadLabel radLabel34;
        private RadTextBox txtWSApi_DocEasy;
        private RadLabel radLabel35;
        private RadMaskedEditBox TxtGiorniNotificheFePass;
        private RadLabel radLabel37;
        private RadLabel radLabel38;
        private RadDropDownList cmbNotificheFE_Passive;
        private RadButton btnTestEmail;
        private RadDropDownList ddlCategoriaAllegatiAutofatture;
        private RadLabel lblAllegatiAutofatture;

        /// <summary>
        /// Builds the form in a fixed order: create controls, replace their captions, then pick the
        /// starting page.
        /// </summary>
        public Frm_Parametri()
        {
            // A failure at any step is reported and swallowed, so the caller still receives a form
            // object, possibly with some controls missing or captions not yet replaced.
            try
            {
                // Must run first: every control field referenced afterwards is null until this
                // creates it, and InitializeDesignComponent would then fail on its first caption
                // assignment.
                InitializeComponent();
                // Overwrites the captions set by InitializeComponent, so any caption edited there
                // for a control listed in InitializeDesignComponent is replaced at runtime.
                this.InitializeDesignComponent();
                // Selecting by page object rather than index keeps the starting page correct even
                // if pages are reordered in the page view.
                pgViewParametri.SelectedPage = pgViewParametriComuni;
            }
            catch (Exception ex)
            {
                // ".ctor" is passed as the location tag so the reported error can be told apart
                // from those raised by the other methods, which pass their own names.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, ".ctor");
            }
        }

        /// <summary>
        /// Assigns each listed control's Text from a message looked up through the base form's
        /// GetMsg by a fixed key string; public, so it can be called again after construction to
        /// refresh the captions.
        /// </summary>
        public void InitializeDesignComponent()
        {
            // Shows the wait cursor while the lookups run; the finally block below puts the
            // default cursor back whether the assignments succeed or throw.
            Cursor.Current = Cursors.WaitCursor;

            // All assignments share one try, so if one lookup or assignment throws, the remaining
            // controls keep whatever Text InitializeComponent gave them and only that first error
            // is reported.
            try
            {
                // Each key is an opaque identifier passed unchanged to GetMsg; a control keeps its
                // key only through this line, so renaming a control here does not change which
                // message it receives.
                btnAttivaIntegrazioneGestionale.Text = base.GetMsg("01A37A10-EC6E-4F5D-B611-49C9E0CF100A");
                btnAttivaMsgConfArchAutom.Text = base.GetMsg("60E9B60D-F4CE-41D8-93B5-82272F977A99");
                btnAttivaMsgOutlookAddin.Text = base.GetMsg("22A7E513-94C8-4560-97D8-53C09D88F040");
                btnCancellaCampo.Text = base.GetMsg("EB1761F1-DC7F-46AE-A098-05188646F89B");
                btnDirittiDitta.Text = base.GetMsg("50CBF6DC-F9F8-4D3A-AFBF-4743BB61531F");
                btnDirittiGruppo.Text = base.GetMsg("3C8F990B-80A0-4A78-8E76-42086FBD59E0");
                btnDisattivaIntegrazioneGestionale.Text = base.GetMsg("D4D099BD-6A46-4866-9A0E-0CFB8334D5AF");
                btnDisattivaMsgConfArchAutom.Text = base.GetMsg("0BA254E4-A3C6-46CF-BFD9-5EB17E20FF55");
                btnDisattivaMsgOutlooAddIn.Text = base.GetMsg("BDE5BB0C-95CA-4FD1-A746-76EB05DBE6B8");
                btnRipristina.Text = base.GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096");
                btnRipristinaCampo.Text = base.GetMsg("C6FBD6B9-BEE0-4E6E-B612-57B609F8BBDC");
                btnSalvaCampo.Text = base.GetMsg("619E420E-95FA-46E2-826C-4B464F3C3249");
                btnSalvaCreaNuova.Text = base.GetMsg("CA2A2A3C-9AF2-4C83-938F-F5DB592A3396");
                btnSicurezzaTest.Text = base.GetMsg("9FAB1FD6-8974-4A75-8067-2F0713FD7E38");
                btnStatoAttualeIntegrazBus.Text = base.GetMsg("E1177DDF-C310-4D16-B9EF-5D4F78697A7D");
                btnStatoAttualeMsgConfArchAutom.Text = base.GetMsg("ECFBB370-F26A-4164-A2D1-271F4E9EBC84");
                btnStatoAttualeMsgOutlookAddin.Text = base.GetMsg("DC9750C9-22EB-4369-9038-C20A216B2D8C");
                btnTestEmail.Text = base.GetMsg("35ED2DD4-51E7-46F3-AD1F-C0D712C8677F");
                chbControllaStatoDocEasy.Text = base.GetMsg("80E857F7-7D7B-4EC3-8EC9-C4B789024B38");
                chkAbilitaCheckInOut.Text = base.GetMsg("102201BD-8602-46F5-881C-486DE51ACE72");
                chkAbilitaCheckInOutFileGrafici.Text = base.GetMsg("BBF2A42F-6C22-44DE-A732-995A1E5AC773");
                chkAbilitaCheckInOutMantieniTipoFile.Text = base.GetMsg("BEDCBADF-0BA5-4A7F-9984-FF95E3DC83F4");
                chkAbilitaCreazioneThumbnail.Text = base.GetMsg("E82AF53E-0279-4A1B-B640-FB88C6023A81");
                chkAbilitaModificaStato1.Text = base.GetMsg("54D3BD85-D658-4D76-8317-8CFFC882F4BB");
                chkAbilitaSicurezza.Text = base.GetMsg("14640629-1195-43DE-B9E1-7C308E4A2B4A");
                chkActiveDirectory.Text = base.GetMsg("F311E0FE-D73D-4B21-A974-814B9BAF12CA");
                chkAggiornamentiAutomatici.Text = base.GetMsg("E6290BFC-EE3F-4CE4-B3A1-4ED90F2FC16F");
                chkBloccaModificheStorico.Text = base.GetMsg("07F6F66A-7CF0-4A67-AA18-F4C7992B3F8A");
                chkCancellazioneBatch.Text = base.GetMsg("0DEF60C8-F0A0-4B02-9B52-BD7462F20C48");
                chkChiudiFormRicerca.Text = base.GetMsg("B4D16BD9-BABB-4046-B741-BE6D53BD2CC3");
                chkComprimiFilePDFMaggioriSoglia.Text = base.GetMsg("46B7F1D5-D933-49A0-93DB-A8CDB62514C9");
                chkControllaValidazioneXml.Text = base.GetMsg("08B11B95-4781-4AA8-8B51-8EDF2F5BD481");
                chkFiltroAutomaticoFormRicercaFiltriCateg.Text = base.GetMsg("20EA4383-A07B-4113-8927-BCE9302A1AE7");
                chkMantieniNomeFileOriginaleInRevisione.Text = base.GetMsg("95E8250C-1843-4B7F-A7B2-15B04D0BEAF1");
                chkMsgCompressioneFileKo.Text = base.GetMsg("26EBF769-534E-4DA8-9B30-F8617413DE20");
                chkMsgIndicizzazioneKo.Text = base.GetMsg("C8ACAC71-1C0D-417F-972A-99710CB5B073");
                chkMsgIndicizzazioneOK.Text = base.GetMsg("95E36046-0CCA-4624-B7C4-5EE836CC2EBF");
                chkNuovoFascicoloVisibileTuttiUtenti.Text = base.GetMsg("7FFBD646-D94F-47E0-909D-A4C0038D79B5");
                chkRicercaAutomaticaFormSceltaFascicoli.Text = base.GetMsg("9896C8A8-D5AC-4CF9-89C8-3E8F12B528EB");
                chkValidaUtentiGestionale.Text = base.GetMsg("C127B546-2AB3-4D02-85C6-5446FEC40317");
                chkVisulazzaAllCatInRicerca.Text = base.GetMsg("4A564390-72E1-45BD-A4FB-D38E1024E3EE");
                commandBarButton2.Text = base.GetMsg("E584EE24-7E4C-419F-976D-C4CB28976399");
                commandBarButton4.Text = base.GetMsg("E26C569D-030E-41BC-9F1E-201BC7A157CB");
                commandBarButton6.Text = base.GetMsg("4040562C-5E83-4EE8-8289-0F9475420D29");
                commandBarButton7.Text = base.GetMsg("65B2BEDB-AFBC-4540-8887-53984897A7E1");
                // Sets the form's own title bar text, not a child control's caption, using the
                // same lookup as the controls.
                this.Text = base.GetMsg("1A5C2BEC-8C48-4C58-ACA0-DAA84A7F5A66");
                grpMail.Text = base.GetMsg("3F4BDA0D-8A54-45DF-B098-91BE88A240C2");
                grpOpzioni.Text = base.GetMsg("79C9D877-7D9E-4237-87BB-59C8AE557BD0");
                grpParametriComuni.Text = base.GetMsg("F33D3CCE-1180-4AAB-8869-C8BD537B52E0");
                lblIntegrazioneConBusiness.Text = base.GetMsg("A821785C-AA2F-4DD7-BFAB-FFEB42BFC49D");
                // Page captions are set like other controls; the tab shown for each page in
                // pgViewParametri displays this text.
                PgFatturazioneElettronica.Text = base.GetMsg("B56E002B-B28D-404F-A123-F9C0D8884543");
                pgViewParametri.Text = base.GetMsg("2CABBE32-0AF6-433C-997A-573361AB1FFB");
                pgViewParametriComuni.Text = base.GetMsg("DC60EFE1-B35C-4B64-888F-C3FD668B50E4");
                pgViewParametriMacchina.Text = base.GetMsg("E73E9AED-C1F2-4A11-8C3B-1E3F0F2FDC16");
                radGroupBox3.Text = base.GetMsg("9A74AF75-B683-48DE-8CE0-BE91F01E7BAA");
                radGroupBox4.Text = base.GetMsg("C5A429E3-92EA-46DA-8813-BE05B0F123CB");
                radGroupSicurezzaEstesa.Text = base.GetMsg("1D1F4137-79F4-4787-B266-9773997FB034");
                radLabel1.Text = base.GetMsg("DDDEE880-A1E8-4EF1-A6ED-819F39B88A59");
                radLabel10.Text = base.GetMsg("4FF8ECD1-2237-4F51-9209-2108B5F18AD4");
                radLabel11.Text = base.GetMsg("2E21CA1A-0FF3-448B-896C-285A0479649D");
                radLabel12.Text = base.GetMsg("D133ADAD-C8E2-491C-886C-41C9CB9C7829");
                radLabel13.Text = base.GetMsg("4A1BF95B-E562-4508-B793-13D7EFBB74CB");
                radLabel14.Text = base.GetMsg("86FEAF06-DE6F-4861-AE2F-C965B98312A0");
                radLabel15.Text = base.GetMsg("2703D71A-177A-47A1-8A1E-1BBA39D6B674");
                radLabel16.Text = base.GetMsg("A47185B7-D75E-48DC-BE15-F372FB204785");
                radLabel17.Text = base.GetMsg("8F2D38EC-8550-478D-8776-75983D09F7CB");
                radLabel18.Text = base.GetMsg("0A2C4606-6B43-4BA7-B9DE-2F890C1ADD9A");
                radLabel19.Text = base.GetMsg("C07B403B-EEA0-4D31-8D4B-3F63D57865AB");
                radLabel2.Text = base.GetMsg("4E753463-F67D-4EDB-B8A4-08660DD2AAEC");
                radLabel20.Text = base.GetMsg("DFE48B7D-F695-45BA-B706-63F3660E334E");
                radLabel21.Text = base.GetMsg("53E997F8-6AE5-461F-BDA3-09FA10E1D03C");
                radLabel22.Text = base.GetMsg("A344D545-5753-465B-B309-D6F181F5386C");
                radLabel23.Text = base.GetMsg("80DD898A-A15F-45EA-9E86-F24DEE50B0B2");
                radLabel24.Text = base.GetMsg("238F3379-139A-4F86-8CCF-2B2791D855D5");
                // lblAllegatiAutofatture is assigned here among the numbered labels, so the
                // assignments are not strictly ordered by control name; order only matters in that
                // an exception stops every assignment after it.
                lblAllegatiAutofatture.Text = base.GetMsg("569105A8-009F-478D-93DC-FBA084E9E3E6");
                radLabel25.Text = base.GetMsg("E6575BB5-D723-49ED-9137-39AD74C45D0A");
                radLabel26.Text = base.GetMsg("B42BEC90-4EB9-450D-8C47-FE5516DFDD5C");
                radLabel27.Text = base.GetMsg("56E8BC57-8D46-407C-A940-8455B326D950");
                radLabel28.Text = base.GetMsg("D1C18489-4DFC-4F66-893F-2E75786B186C");
                radLabel29.Text = base.GetMsg("7944DA58-BB2C-4349-9041-3F7E84BBFA5D");
                radLabel3.Text = base.GetMsg("804108C1-02F9-4218-A915-D9831BBE2802");
                radLabel30.Text = base.GetMsg("DB6D03A3-A10D-41E4-9ABA-E96F9598913E");
                radLabel31.Text = base.GetMsg("DC041868-9C16-4948-84D4-63CD260BAFC0");
                radLabel32.Text = base.GetMsg("BB9102B6-9068-479B-846E-FEA5C0CEE868");
                radLabel33.Text = base.GetMsg("45CF4B4A-9947-4D65-924B-283BCB7935B7");
                radLabel34.Text = base.GetMsg("138946F9-B5A6-4E75-9365-EF67CAAA7F5F");
                radLabel35.Text = base.GetMsg("74B3E958-E3F1-4797-8DE9-4A93CEE99CC0");
                radLabel37.Text = base.GetMsg("5BBB1B5D-A3E5-4372-B4BD-E9B1FFE87B60");
                radLabel38.Text = base.GetMsg("1F624AD1-D5E1-40BE-B462-788E2632E343");
                radLabel4.Text = base.GetMsg("8E1B90A0-FE70-419E-A031-CCECBF67E6E4");
                radLabel5.Text = base.GetMsg("065DCD1B-9472-49CE-92E4-CC1C30BABC4A");
                radLabel6.Text = base.GetMsg("5C1BDABA-950C-4FA3-A860-7DC10575B3A9");
                radLabel7.Text = base.GetMsg("76221B46-2DC9-476B-A9A3-BAEADA5D62D1");
                radLabel8.Text = base.GetMsg("954D62BE-C9F1-49AF-BA2C-E08706296F88");
                radLabel9.Text = base.GetMsg("8A00CDF8-E9EE-414A-8843-E9CD63389515");
                radPageViewPage1.Text = base.GetMsg("13E16ABF-A9A6-4637-9062-1B040E73E88B");
            }
            catch (Exception ex)
            {
                // Reports the failure with the method name as location tag, then falls through to
                // the finally block so the cursor is reset.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                // Runs after both success and failure, so the wait cursor set at the top never
                // stays on after this method returns.
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Closes the form through the normal WinForms Close path, so any closing events on the
        /// form still fire.
        /// </summary>
        void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Checks the saved-files base folder typed by the user and normalises the text when the
        /// check passes; on failure it reports an error and puts the caret back in the text box for
        /// correction.
        /// </summary>
        void btnPathBaseFileSalvati_Click(object sender, EventArgs e)
        {
            // Any exception from the file checks or from the focus calls is reported through the
            // catch below instead of escaping the click event.
            try
            {
                // Only a non-empty path is checked; for example "" skips the folder check and goes
                // straight to the else branch.
                if (!txtPathBaseFileSalvati.Text.Equals(string.Empty))
                {
                    // When the check returns true the box text is replaced with what
                    // ImpostaCartella returns for that same text; when it returns false the text
                    // is left as typed so the user can correct it.
                    if (ClsGestoreFiles.EsistenzaCartella(txtPathBaseFileSalvati.Text, true))
                        txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);
                    else
                    {
                        // Reports the fixed error code, then selects the hosted text box inside
                        // the Telerik control so keyboard focus lands in the field that failed;
                        // the cast to RadHostItem reaches that inner control.
                        ClsException.GestException(Utility.enumErrore.ERR_E002_CART_CREATA_CORRETTAMENTE);
                        (txtPathBaseFileSalvati.TextBoxElement.TextBoxItem as RadHostItem).HostedControl.Select();
                    }
                }
                else
                    txtPathBaseFileSalvati.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileSalvati.Text);
            }
            catch (Exception ex)
            {
                // Reports the exception with this handler's name, then tries to return focus to
                // the path box the same way as the failed-check branch above.
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnPathBaseFileSalvati_Click");
                (txtPathBaseFileSalvati.TextBoxElement.TextBoxItem as RadHostItem).HostedControl.Select();
            }
        }
    }
}
