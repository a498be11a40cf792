/*
 * Declares the fields of a Telerik WinForms form derived from VELTADEX_RadForm, and no methods, so
 * the fields carry no behavior of their own. They fall into three kinds: two boolean flags, three
 * restore_ pairs of a string and a byte array, and the controls on the form. The controls are a
 * top menu, code and description text boxes, and the RadPageView pgDitta, whose RadPageViewPage
 * fields group the rest. Many controls come in parallel sets that share a name stem, such as
 * TitContab, RespConserv and AutorizedSigned, or the numbered providerInvio and providerRicezione
 * fields, so an edit to one set usually has a twin in the others. The System.ComponentModel import
 * supplies the IContainer type of the components field.
 */
using System.ComponentModel;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaZalveNixormaticaGestione : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Starts as false through its initializer, which matches the bool default. Any code that
        /// reads it before something assigns it sees false.
        /// </summary>
        private bool bModuloFE = false;
        /// <summary>
        /// Same pattern as bModuloFE: false until assigned. The two flags are independent, so all
        /// four true and false combinations can occur.
        /// </summary>
        private bool bModuloNSO = false;
        /// <summary>
        /// The first of three string and byte array pairs whose stems match a label and a
        /// VELTADEX_RadBrowserEditor: lblTitContab_RelevantDocument and
        /// edTitContab_RelevantDocument. The string is null until assigned, and null is not the
        /// same as an empty string, so readers must handle both.
        /// </summary>
        private string restore_lblTitContab_RelevantDocument;
        /// <summary>
        /// A byte array field is null until assigned, and null differs from a zero-length array.
        /// Code that checks Length must test for null first, or it throws NullReferenceException.
        /// </summary>
        private byte[] restore_TitContab_RelevantDocument;
        /// <summary>
        /// Pairs with restore_RespConserv_RelevantDocument and matches the RespConserv label and
        /// browser editor stems. The same null rules hold as for the TitContab pair.
        /// </summary>
        private string restore_lblRespConserv_RelevantDocument;
        private byte[] restore_RespConserv_RelevantDocument;
        /// <summary>
        /// The third pair, matching lblAutorizedSigned_RelevantDocument and
        /// edAutorizedSigned_RelevantDocument. With the two other pairs it gives six restore_
        /// fields, two for each of the three document stems.
        /// </summary>
        private string restore_lblAutorizedSigned_RelevantDocument;
        private byte[] restore_AutorizedSigned_RelevantDocument;

        /// <summary>
        /// Typed as the IContainer interface from System.ComponentModel and null until assigned.
        /// Any code that disposes it has to allow for null.
        /// </summary>
        private IContainer components;
        /// <summary>
        /// The form's top menu. The three VELTADEX_RadMenuItem fields that follow are separate
        /// fields, so whether they sit in radMenu.Items depends on how the form is built.
        /// </summary>
        private RadMenu radMenu;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnAnnulla;
        private VELTADEX_RadMenuItem btnChiudi;
        /// <summary>
        /// A plain RadTextBox, so its value is a string. An empty box yields an empty string, not
        /// null.
        /// </summary>
        private RadTextBox txtDescrizione;
        private RadLabel radLabel1;
        private RadTextBox txtCodice;
        private RadLabel lblCodice;
        /// <summary>
        /// The page container. Each RadPageViewPage field below is a page that groups the controls
        /// sharing its name stem, for example radPageFE_Titolare and the TitContab controls.
        /// </summary>
        private RadPageView pgDitta;
        private RadPageViewPage radPageFE_Titolare;
        private RadPageViewPage radPageDatiTrasm;
        private RadPageViewPage radPageDatiArchInfo;
        /// <summary>
        /// The TitContab subject-type drop-down. It sits beside the two group boxes
        /// radgbTitPersonaFisica and radgbTitPersonaGiuridica, a layout repeated for RespConserv
        /// and AutorizedSigned.
        /// </summary>
        private RadDropDownList ddlTitContab_TipoSoggetto;
        private RadCheckBox chTitContab_FatturazioneElettronica;
        private RadLabel radLabel3;
        private RadLabel radLabel2;
        private RadTextBox txtTitContab_CodFiscale;
        /// <summary>
        /// Holds the TitContab person fields: Cognome, Nome, DataNascita, Sesso, ComuneStatoNascita
        /// and Provincia. radgbTitPersonaGiuridica holds txtTitContab_Denominazione.
        /// </summary>
        private RadGroupBox radgbTitPersonaFisica;
        private RadGroupBox radgbTitPersonaGiuridica;
        private RadGroupBox radGroupBox1;
        private RadTextBox txtRespConserv_CodFisc;
        private RadPageViewPage radPageRespConserv;
        /// <summary>
        /// Parallel to ddlTitContab_TipoSoggetto. Radgb group boxes pair the same way:
        /// radgbResConPersonaFisica and radgbResConPersonaGiuridica mirror the TitContab pair.
        /// </summary>
        private RadDropDownList ddlRespConserv_TipoSoggetto;
        private RadLabel radLabel16;
        private RadLabel radLabel17;
        private RadGroupBox radgbResConPersonaFisica;
        private RadGroupBox radgbResConPersonaGiuridica;
        private RadGroupBox radGroupBox4;
        private RadGroupBox radGroupBox5;
        private RadLabel radLabel39;
        private RadTextBox txtDatiTrasm_SoggettoObbTrasm;
        private RadPageViewPage radPageAssocDelegati;
        /// <summary>
        /// A VELTADEX_RadGridView on radPageAssocDelegati. Its menu is mnuAssocDelegati, with the
        /// item tlbStrumentiDelegato declared at the end.
        /// </summary>
        private VELTADEX_RadGridView grdDelegati;
        private RadPageViewPage radPageFE_Trasmittente;
        private RadPageViewPage radPageFE_Cedente;
        private RadPageViewPage radPageFE_CedenteDettaglio;
        private RadPageViewPage radPageFE_Rappresent;
        private RadPageViewPage radPageFE_Terzo;
        private RadGroupBox radGroupBox2;
        private RadLabel radLabel44;
        private RadTextBox txtFE_Trasmittente_Email;
        private RadTextBox txtFE_ProgressivoInvio;
        private RadLabel radLabel45;
        private RadTextBox txtFE_Trasmittente_Telefono;
        private RadLabel radLabel47;
        private RadLabel radLabel48;
        /// <summary>
        /// The stem here is spelled Tramisttente, as in txtFE_Tramisttente_IdPaese, while the Email
        /// and Telefono boxes use Trasmittente. A text search for one spelling misses the other
        /// fields.
        /// </summary>
        private RadTextBox txtFE_Tramisttente_IdCodice;
        private RadLabel radLabel49;
        private RadTextBox txtFE_Tramisttente_IdPaese;
        private RadGroupBox radGroupBox3;
        private RadLabel radLabel50;
        private RadTextBox txtFE_Cedente_Cognome;
        private RadTextBox txtFE_Cedente_CodiceFiscale;
        private RadLabel radLabel51;
        private RadTextBox txtFE_Cedente_Nome;
        private RadTextBox txtFE_Cedente_Denominazione;
        private RadLabel radLabel53;
        private RadLabel radLabel54;
        private RadTextBox txtFE_Cedente_IdCodice;
        private RadLabel radLabel55;
        private RadTextBox txtFE_Cedente_IdPaese;
        private RadTextBox txtFE_Cedente_Nazione;
        private RadLabel radLabel68;
        private RadTextBox txtFE_Cedente_Provincia;
        private RadLabel radLabel67;
        private RadTextBox txtFE_Cedente_Comune;
        private RadLabel radLabel66;
        private RadTextBox txtFE_Cedente_Cap;
        private RadLabel radLabel65;
        private RadTextBox txtFE_Cedente_NumeroCivico;
        private RadLabel radLabel64;
        private RadTextBox txtFE_Cedente_Indirizzo;
        private RadLabel radLabel63;
        private RadLabel radLabel62;
        private RadLabel radLabel61;
        private RadTextBox txtFE_Cedente_ProvinciaAlbo;
        private RadTextBox txtFE_Cedente_NumeroIscrizioneAlbo;
        private RadLabel radLabel60;
        private RadLabel radLabel59;
        private RadTextBox txtFE_Cedente_AlboProfessionale;
        /// <summary>
        /// A RadLabel whose name has no rad or lbl prefix. It differs from the text box
        /// txtFE_Cedente_AlboProfessionale only by the txt prefix, so the two are easy to confuse.
        /// </summary>
        private RadLabel FE_Cedente_AlboProfessionale;
        private RadTextBox txtFE_Cedente_CodEori;
        private RadLabel radLabel57;
        private RadTextBox txtFE_Cedente_Titolo;
        private RadLabel radLabel56;
        /// <summary>
        /// The only date control in the Cedente set. Its type is VELTADEX_RadDateTimePicker, not
        /// RadTextBox, so its value is read differently from the neighbouring text fields.
        /// </summary>
        private VELTADEX_RadDateTimePicker dtFE_Cedente_DataIscrizioneAlbo;
        private RadGroupBox radGroupBox6;
        private RadGroupBox radGroupBox7;
        private RadGroupBox radGroupBox8;
        private RadLabel radLabel82;
        private RadTextBox txtFE_Cedente_RifAmministrazione;
        private RadGroupBox radGroupBox9;
        /// <summary>
        /// One of several Presente check boxes, alongside chkFE_Terzo_Presente,
        /// chkFE_Cedente_Rea_Presente, chkFE_Cedente_Contatti_Presente and
        /// chkFE_Cedente_Organiz_Presente. Each sits next to the fields with the same stem.
        /// </summary>
        private RadCheckBox chkFE_Rappresent_Presente;
        private RadGroupBox radGroupBox10;
        private RadTextBox txtFE_Terzo_CodEori;
        private RadLabel radLabel83;
        private RadTextBox txtFE_Terzo_Titolo;
        private RadLabel radLabel84;
        private RadTextBox txtFE_Terzo_Cognome;
        private RadTextBox txtFE_Terzo_CodiceFiscale;
        private RadTextBox txtFE_Terzo_Nome;
        private RadTextBox txtFE_Terzo_Denominazione;
        private RadTextBox txtFE_Terzo_IdCodice;
        private RadTextBox txtFE_Terzo_IdPaese;
        private RadCheckBox chkFE_Terzo_Presente;
        private RadPageViewPage radPageFE_Pec;
        private RadTextBox txtFE_PEC_imapAddress;
        private RadGroupBox radGroupBox11;
        private RadLabel radLabel91;
        /// <summary>
        /// Named in bytes but declared as a RadTextBox, so its value is text. Any numeric use must
        /// parse it, and an empty box or a value beyond the chosen integer range fails to parse.
        /// txtFE_PEC_portaPec and txtFE_PEC_imapPort are text boxes in the same way.
        /// </summary>
        private RadTextBox txtFE_PEC_maxDimInBytes;
        private RadLabel radLabel92;
        private RadLabel radLabel93;
        private RadTextBox txtFE_PEC_indirizzoMittente;
        /// <summary>
        /// A plain RadTextBox, like txtPasswordDocEasy, txtPasswordApi, txtPassive_PasswordPec and
        /// txtApiSecret. Nothing in these declarations sets a password character on them.
        /// </summary>
        private RadTextBox txtFE_PEC_passwordPec;
        private RadLabel radLabel102;
        private RadTextBox txtFE_PEC_smtpServer;
        private RadLabel radLabel103;
        private RadTextBox txtFE_PEC_portaPec;
        private RadLabel radLabel104;
        private RadLabel radLabel105;
        private RadTextBox txtFE_PEC_userNamePec;
        private RadLabel radLabel106;
        private RadTextBox txtFE_PEC_indirizzoPecSdi;
        private RadTextBox txtFE_PEC_nomeXMLAllegatoCertificazione;
        private RadLabel radLabel109;
        private RadTextBox txtFE_PEC_mailbox;
        private RadLabel radLabel108;
        private RadTextBox txtFE_PEC_imapPort;
        private RadLabel radLabel107;
        private RadDropDownList ddlFE_Cedente_RegimeFiscale;
        private RadGroupBox radGroupBox16;
        private RadLabel radLabel110;
        /// <summary>
        /// A RadDropDownList, so its choice is read from the selected item rather than typed text.
        /// cmbPassive_ProtocolloSmtp is the parallel control in the Passive set.
        /// </summary>
        private RadDropDownList cmbProtConnessioneSmtp;
        /// <summary>
        /// A shared RadGroupBox around optNomeCognome and opDenominazione. The prefix is
        /// opDenominazione, not optDenominazione, which matters when searching for opt.
        /// </summary>
        private RadGroupBox groupBox1;
        private RadRadioButton optNomeCognome;
        private RadRadioButton opDenominazione;
        /// <summary>
        /// Groups optTerzoNomeCognome and optTerzoDenominazione, matching groupBox1 for the Cedente
        /// fields and groupBox2 for the Rappresent fields.
        /// </summary>
        private RadGroupBox groupBox3;
        private RadRadioButton optTerzoNomeCognome;
        private RadRadioButton optTerzoDenominazione;
        private RadLabel radLabel97;
        private RadLabel radLabel98;
        /// <summary>
        /// Groups optTerzoCodFisc and optTerzoPartitaIva for the Terzo set. The other radio groups
        /// shown have no such pair.
        /// </summary>
        private RadGroupBox groupBox6;
        private RadRadioButton optTerzoCodFisc;
        private RadRadioButton optTerzoPartitaIva;
        private RadLabel radLabel99;
        private RadLabel radLabel100;
        private RadPageViewPage radPageDocEasy;
        private RadLabel radLabel90;
        private RadTextBox txtTitContab_PartIva;
        /// <summary>
        /// Despite the rad prefix that other fields use for labels, this field is a RadCheckBox.
        /// Its state is a checked value, not text.
        /// </summary>
        private RadCheckBox radAnnoImpostaInfrannuale;
        private RadGroupBox gbCredenziali;
        private RadTextBox txtDominioDocEasy;
        private RadLabel radLabel89;
        private RadTextBox txtPasswordDocEasy;
        private RadLabel radLabel33;
        private RadLabel radLabel88;
        private RadTextBox txtUserDocEasy;
        private RadGroupBox gbCredenzialiApi;
        private RadTextBox txtPasswordApi;
        private RadLabel radLabel121;
        private RadTextBox txtUsernameApi;
        private RadLabel radLabel52;
        private RadTextBox txtTitContab_Cognome;
        /// <summary>
        /// Despite the txt prefix, this field is a VELTADEX_RadDateTimePicker, as is
        /// txtRespConserv_DataNascita. Code that treats every txt field as a RadTextBox breaks on
        /// these two.
        /// </summary>
        private VELTADEX_RadDateTimePicker txtTitContab_DataNascita;
        private RadLabel radLabel4;
        private RadLabel radLabel9;
        private RadTextBox txtTitContab_Nome;
        private RadLabel radLabel8;
        private RadLabel radLabel5;
        private RadTextBox txtTitContab_Provincia;
        private RadLabel radLabel6;
        private RadLabel radLabel7;
        private RadDropDownList ddlTitContab_Sesso;
        private RadTextBox txtTitContab_ComuneStatoNascita;
        private RadTextBox txtTitContab_Denominazione;
        private RadLabel radLabel10;
        private RadLabel radLabel11;
        private RadLabel radLabel15;
        private RadTextBox txtTitContab_DomFisc_ComuneStato;
        private RadTextBox txtTitContab_DomFisc_Cap;
        private RadTextBox txtTitContab_DomFisc_Provincia;
        private RadLabel radLabel14;
        private RadLabel radLabel12;
        private RadTextBox txtTitContab_DomFisc_NumCivico;
        private RadTextBox txtTitContab_DomFisc_FrazVia;
        private RadLabel radLabel13;
        private RadCheckBox chkFE_Cedente_Rea_Presente;
        private RadCheckBox chkFE_Cedente_Contatti_Presente;
        private RadTextBox txtRespConserv_Cognome;
        private VELTADEX_RadDateTimePicker txtRespConserv_DataNascita;
        private RadLabel radLabel23;
        private RadLabel radLabel18;
        private RadTextBox txtRespConserv_Nome;
        private RadLabel radLabel19;
        private RadLabel radLabel22;
        private RadTextBox txtRespConserv_Provincia;
        private RadLabel radLabel21;
        private RadLabel radLabel20;
        private RadDropDownList ddlRespConserv_Sesso;
        private RadTextBox txtRespConserv_ComuneStatoNascita;
        private RadTextBox txtRespConserv_Denominazione;
        private RadLabel radLabel24;
        private RadTextBox txtRespConserv_DomFisc_ComuneStato;
        private RadLabel radLabel25;
        private RadLabel radLabel29;
        private RadTextBox txtRespConserv_DomFisc_Cap;
        private RadTextBox txtRespConserv_DomFisc_Provincia;
        private RadLabel radLabel26;
        private RadLabel radLabel28;
        private RadTextBox txtRespConserv_DomFisc_NumCivico;
        private RadTextBox txtRespConserv_DomFisc_FrazVia;
        private RadLabel radLabel27;
        private RadCheckBox chbIntermediarioTrasm_Usato;
        private RadGroupBox rgbIntermediario;
        private RadTextBox txtIntermediarioTrasm_ImpegnoTrasm;
        private VELTADEX_RadDateTimePicker dtIntermediarioTrasm_DataImpegno;
        private RadLabel radLabel38;
        /// <summary>
        /// A RadMaskedEditBox, the only one declared. Its text can include mask characters, so
        /// compare the value with care.
        /// </summary>
        private RadMaskedEditBox txtIntermediarioTrasm_NumIscrCaf;
        private RadLabel radLabel37;
        private RadLabel radLabel36;
        private RadLabel radLabel35;
        private RadTextBox txtIntermediarioTrasm_CodFisc;
        private RadGroupBox radGroupBox15;
        private RadLabel radLabel120;
        private RadTextBox txtPassive_ImapPort;
        private RadLabel radLabel119;
        private RadTextBox txtPassive_PasswordPec;
        private RadTextBox txtPassive_UsernamePec;
        private RadLabel radLabel118;
        /// <summary>
        /// The Passive set mirrors much of the FE_PEC set: IndirizzoPec, SmtpPec, PortaPec,
        /// ImapAddress, ImapPort, Mailbox, MailboxArchivio, UsernamePec and PasswordPec. Changes to
        /// one set often need a twin in the other.
        /// </summary>
        private RadDropDownList cmbPassive_ProtocolloSmtp;
        private RadLabel radLabel31;
        private RadTextBox txtPassive_NomeAllegatoCert;
        private RadLabel radLabel40;
        private RadTextBox txtPassive_Mailbox;
        private RadLabel radLabel43;
        private RadTextBox txtPassive_ImapAddress;
        private RadLabel radLabel46;
        private RadTextBox txtPassive_MaxDimFattInBytes;
        private RadLabel radLabel96;
        private RadLabel radLabel101;
        private RadTextBox txtPassive_PreavvisoIsNonConsegna;
        private RadTextBox txtPassive_IndirizzoPec;
        private RadLabel radLabel111;
        private RadTextBox txtPassive_SmtpPec;
        private RadLabel radLabel114;
        private RadTextBox txtPassive_PortaPec;
        private RadLabel radLabel115;
        private RadLabel radLabel116;
        private RadTextBox txtPassive_IndirizzoPecSdi;
        private RadLabel radLabel117;
        private RadTextBox txtPassive_CodDest;
        private RadGroupBox radGroupBox12;
        private RadLabel radLabel34;
        private RadLabel radLabel30;
        private RadTextBox txtLuogoCons_ComuneStato;
        private RadTextBox txtLuogoCons_Cap;
        private RadTextBox txtLuogoCons_Provincia;
        private RadLabel radLabel42;
        private RadTextBox txtLuogoCons_FrazVia;
        private RadTextBox txtLuogoCons_NumCivico;
        private RadLabel radLabel41;
        private RadLabel radLabel32;
        private RadCheckBox chkFE_Cedente_Organiz_Presente;
        private RadLabel radLabel58;
        private RadTextBox txtFE_Cedente_Organiz_Nazione;
        private RadLabel radLabel75;
        private RadTextBox txtFE_Cedente_Organiz_Provincia;
        private RadTextBox txtFE_Cedente_Organiz_Indirizzo;
        private RadTextBox txtFE_Cedente_Organiz_Comune;
        private RadTextBox txtFE_Cedente_Organiz_NumeroCivico;
        private RadLabel radLabel74;
        private RadLabel radLabel71;
        private RadLabel radLabel72;
        private RadLabel radLabel73;
        private RadTextBox txtFE_Cedente_Organiz_Cap;
        private RadTextBox txtFE_Cedente_Rea_Ufficio;
        private RadLabel radLabel69;
        private RadDropDownList ddlFE_Cedente_Rea_StatoLiquidazione;
        private RadLabel radLabel76;
        private RadLabel radLabel77;
        private RadLabel radLabel79;
        private RadDropDownList ddlFE_Cedente_Rea_SocioUnico;
        private RadLabel radLabel78;
        private RadTextBox txtFE_Cedente_Rea_Capitale;
        private RadTextBox txtFE_Cedente_Rea_Numero;
        private RadLabel radLabel70;
        private RadTextBox txtFE_Cedente_Contatti_Telefono;
        private RadTextBox txtFE_Cedente_Contatti_Fax;
        private RadTextBox txtFE_Cedente_Contatti_Email;
        private RadLabel radLabel81;
        private RadLabel radLabel80;
        private RadLabel radLabel85;
        private RadLabel radLabel86;
        private RadTextBox txtFE_Rappresent_IdPaese;
        private RadLabel radLabel95;
        private RadGroupBox groupBox2;
        private RadRadioButton optRapNomeCognome;
        private RadRadioButton optRappDenominazione;
        private RadLabel radLabel112;
        private RadLabel radLabel113;
        private RadTextBox txtFE_Rappresent_Denominazione;
        private RadTextBox txtFE_Rappresent_Nome;
        private RadTextBox txtFE_Rappresent_Cognome;
        private RadTextBox txtFE_Rappresent_Titolo;
        private RadTextBox txtFE_Rappresent_IdCodice;
        private RadTextBox txtFE_Rappresent_CodiceFiscale;
        private RadTextBox txtFE_Rappresent_CodEori;
        private RadLabel radLabel94;
        private RadLabel radLabel87;
        /// <summary>
        /// Declared among the Rappresent fields but part of the Passive set.
        /// txtFE_PEC_mailboxArchivio, two fields further down, is its FE_PEC twin.
        /// </summary>
        private RadTextBox txtPassive_MailboxArchivio;
        private RadLabel radLabel122;
        private RadTextBox txtFE_PEC_mailboxArchivio;
        private RadLabel radLabel123;
        private RadTextBox txtFE_PEC_TestoPreavvisoIsNonConsegna;
        private RadLabel radLabel124;
        /// <summary>
        /// Holds gbParametriInvio and gbParametriRicezione. Each group has a provider drop-down, an
        /// enabling check box, and fifteen numbered rows.
        /// </summary>
        private RadPageViewPage rdpPanelConfigurazioneProvider;
        private RadGroupBox gbParametriInvio;
        private RadDropDownList ddlProviderInvio;
        private RadLabel radLabel125;
        /// <summary>
        /// The providerInvio set has one RadTextBox txtN, one RadLabel radLabelN and one
        /// RadDropDownList ddlN for each N from 1 to 15, but they are declared out of numeric
        /// order. Code that walks them by number must list all fifteen explicitly.
        /// </summary>
        private RadTextBox txt7_providerInvio;
        private RadTextBox txt15_providerInvio;
        private RadTextBox txt14_providerInvio;
        private RadLabel radLabel15_providerInvio;
        private RadLabel radLabel14_providerInvio;
        private RadTextBox txt9_providerInvio;
        private RadLabel radLabel9_providerInvio;
        private RadLabel radLabel7_providerInvio;
        private RadTextBox txt13_providerInvio;
        private RadLabel radLabel13_providerInvio;
        private RadTextBox txt8_providerInvio;
        private RadLabel radLabel8_providerInvio;
        private RadTextBox txt11_providerInvio;
        private RadLabel radLabel11_providerInvio;
        private RadTextBox txt10_providerInvio;
        private RadLabel radLabel10_providerInvio;
        private RadTextBox txt12_providerInvio;
        private RadLabel radLabel12_providerInvio;
        private RadLabel radLabel2_providerInvio;
        private RadTextBox txt2_providerInvio;
        private RadTextBox txt4_providerInvio;
        private RadLabel radLabel5_providerInvio;
        private RadTextBox txt5_providerInvio;
        private RadLabel radLabel6_providerInvio;
        private RadTextBox txt6_providerInvio;
        private RadLabel radLabel4_providerInvio;
        private RadLabel radLabel3_providerInvio;
        private RadTextBox txt3_providerInvio;
        private RadLabel radLabel1_providerInvio;
        private RadTextBox txt1_providerInvio;
        /// <summary>
        /// The check box for the Invio group, parallel to chkProviderRicezione. Each group also has
        /// its own provider drop-down, ddlProviderInvio and ddlProviderRicezione.
        /// </summary>
        private RadCheckBox chkProviderInvio;
        private RadGroupBox gbParametriRicezione;
        private RadCheckBox chkProviderRicezione;
        private RadDropDownList ddlProviderRicezione;
        private RadLabel radLabel126;
        /// <summary>
        /// The providerRicezione set repeats the Invio layout exactly, with indices 1 to 15 for
        /// each of txt, radLabel and ddl. Any change to one set's numbering has to be made in both.
        /// </summary>
        private RadTextBox txt7_providerRicezione;
        private RadTextBox txt15_providerRicezione;
        private RadTextBox txt14_providerRicezione;
        private RadLabel radLabel15_providerRicezione;
        private RadLabel radLabel14_providerRicezione;
        private RadTextBox txt9_providerRicezione;
        private RadLabel radLabel9_providerRicezione;
        private RadLabel radLabel7_providerRicezione;
        private RadTextBox txt13_providerRicezione;
        private RadLabel radLabel13_providerRicezione;
        private RadTextBox txt8_providerRicezione;
        private RadLabel radLabel8_providerRicezione;
        private RadTextBox txt11_providerRicezione;
        private RadLabel radLabel11_providerRicezione;
        private RadTextBox txt10_providerRicezione;
        private RadLabel radLabel10_providerRicezione;
        private RadTextBox txt12_providerRicezione;
        private RadLabel radLabel12_providerRicezione;
        private RadLabel radLabel2_providerRicezione;
        private RadTextBox txt2_providerRicezione;
        private RadTextBox txt4_providerRicezione;
        private RadLabel radLabel5_providerRicezione;
        private RadTextBox txt5_providerRicezione;
        private RadLabel radLabel6_providerRicezione;
        private RadTextBox txt6_providerRicezione;
        private RadLabel radLabel4_providerRicezione;
        private RadLabel radLabel3_providerRicezione;
        private RadTextBox txt3_providerRicezione;
        private RadLabel radLabel1_providerRicezione;
        private RadTextBox txt1_providerRicezione;
        /// <summary>
        /// Ricezione drop-downs, one for each index from 1 to 15. They pair with the
        /// txtN_providerRicezione boxes of the same index.
        /// </summary>
        private RadDropDownList ddl7_providerRicezione;
        private RadDropDownList ddl15_providerRicezione;
        private RadDropDownList ddl14_providerRicezione;
        private RadDropDownList ddl9_providerRicezione;
        private RadDropDownList ddl13_providerRicezione;
        private RadDropDownList ddl8_providerRicezione;
        private RadDropDownList ddl11_providerRicezione;
        private RadDropDownList ddl10_providerRicezione;
        private RadDropDownList ddl12_providerRicezione;
        private RadDropDownList ddl2_providerRicezione;
        private RadDropDownList ddl4_providerRicezione;
        private RadDropDownList ddl5_providerRicezione;
        private RadDropDownList ddl6_providerRicezione;
        private RadDropDownList ddl3_providerRicezione;
        private RadDropDownList ddl1_providerRicezione;
        /// <summary>
        /// Invio drop-downs, one for each index from 1 to 15. Here ddl1 comes first rather than
        /// last, unlike the Ricezione list.
        /// </summary>
        private RadDropDownList ddl1_providerInvio;
        private RadDropDownList ddl7_providerInvio;
        private RadDropDownList ddl15_providerInvio;
        private RadDropDownList ddl14_providerInvio;
        private RadDropDownList ddl9_providerInvio;
        private RadDropDownList ddl13_providerInvio;
        private RadDropDownList ddl8_providerInvio;
        private RadDropDownList ddl11_providerInvio;
        private RadDropDownList ddl10_providerInvio;
        private RadDropDownList ddl12_providerInvio;
        private RadDropDownList ddl2_providerInvio;
        private RadDropDownList ddl4_providerInvio;
        private RadDropDownList ddl5_providerInvio;
        private RadDropDownList ddl6_providerInvio;
        private RadDropDownList ddl3_providerInvio;
        /// <summary>
        /// The Arancia controls reuse base names of other fields and add an _Arancia suffix, for
        /// example radLabel101_Arancia and radLabel101, or radGroupBox15_Arancia and radGroupBox15.
        /// Without the suffix the names would clash.
        /// </summary>
        private RadPageViewPage radPageFE_Arancia;
        private RadTextBox radtxtDescrizioneIdentificativoArancia;
        private RadTextBox radtxtIdentificativoArancia;
        /// <summary>
        /// Holds the RespFormPdV text boxes Cognome, CodFiscale and Nome. These use a radTxt prefix
        /// rather than txt.
        /// </summary>
        private RadPageViewPage radPageFE_RespFormPdV;
        private RadTextBox radTxtRespFormPdV_Cognome;
        private RadTextBox radTxtRespFormPdV_CodFiscale;
        private RadTextBox radTxtRespFormPdV_Nome;
        private RadLabel radLabel101_Arancia;
        private RadLabel radLabel114_Arancia;
        private RadLabel radLabel43_Arancia;
        private RadGroupBox radGroupBox15_Arancia;
        private RadLabel radLabel31_Arancia;
        private RadLabel radLabel40_Arancia;
        private RadGroupBox radGroupBox13;
        private RadPanel pnlTesta;
        private RadPanel radPanel2;
        /// <summary>
        /// Hosts grdNsoPec and its menu mnuNsoPec, whose items are tlbNuovaPec, tlbModificaPec and
        /// tlbStrumenti with the sub-item tlbStrumenti_Elimina. radPageNSO_Cartelle repeats this
        /// grid and menu layout.
        /// </summary>
        private RadPageViewPage radPageNSO_PEC;
        /// <summary>
        /// Groups txtApiKey and txtApiSecret. gbIndirizzoWebApi, a separate group, holds txtApiUrl.
        /// </summary>
        private RadGroupBox gbApiKey;
        private RadTextBox txtApiSecret;
        private RadLabel lblApiSecret;
        private RadTextBox txtApiKey;
        private RadLabel lblApiKey;
        private VELTADEX_RadGridView grdNsoPec;
        private RadMenu mnuNsoPec;
        private VELTADEX_RadMenuItem tlbNuovaPec;
        private VELTADEX_RadMenuItem tlbModificaPec;
        private VELTADEX_RadMenuItem tlbStrumenti;
        private VELTADEX_RadMenuItem tlbStrumenti_Elimina;
        /// <summary>
        /// Parallel to radPageNSO_PEC. Its menu items use the tlbNso prefix, as in
        /// tlbNsoStrumenti_Elimina, unlike the PEC page's tlbStrumenti_Elimina.
        /// </summary>
        private RadPageViewPage radPageNSO_Cartelle;
        private VELTADEX_RadGridView grdNsoCartelle;
        private RadMenu mnuNsoCartelle;
        private VELTADEX_RadMenuItem tlbNuoveCartelle;
        private VELTADEX_RadMenuItem tlbModificaCartelle;
        private VELTADEX_RadMenuItem tlbNsoStrumenti;
        private VELTADEX_RadMenuItem tlbNsoStrumenti_Elimina;
        private RadGroupBox gbIndirizzoWebApi;
        private RadTextBox txtApiUrl;
        private RadLabel lblApiUrl;
        /// <summary>
        /// The AutorizedSigned controls label their fields with lbl names tied to each field. They
        /// use the same group box layout as TitContab and RespConserv: DatiGenerali, Domicilio,
        /// PersonaGiuridica and PersonaFisica.
        /// </summary>
        private RadPageViewPage radPageAuthSigned;
        private RadGroupBox gbAutorizedSigned_DatiGenerali;
        private RadLabel lblAutorizedSigned_TipoSoggetto;
        private RadLabel lblAutorizedSigned_CodFiscale;
        private RadLabel lblAutorizedSigned_RelevantDocument;
        private RadGroupBox gbAutorizedSigned_Domicilio;
        private RadLabel lblAutorizedSigned_DomFisc_Provincia;
        private RadLabel lblAutorizedSigned_DomFisc_Cap;
        private RadLabel lblAutorizedSigned_DomFisc_NumCivico;
        private RadLabel lblAutorizedSigned_DomFisc_FrazVia;
        private RadLabel lblAutorizedSigned_DomFisc_ComuneStato;
        private RadGroupBox gbAutorizedSigned_PersonaGiuridica;
        private RadLabel lblAutorizedSigned_Denominazione;
        private RadGroupBox gbAutorizedSigned_PersonaFisica;
        private RadLabel lblAutorizedSigned_DataNascita;
        private RadLabel lblAutorizedSigned_Provincia;
        private RadLabel lblAutorizedSigned_ComuneStatoNascita;
        private RadLabel lblAutorizedSigned_Sesso;
        private RadLabel lblAutorizedSigned_Nome;
        private RadLabel lblAutorizedSigned_Cognome;
        private RadTextBox txtAutorizedSigned_CodFiscale;
        private RadDropDownList ddlAutorizedSigned_TipoSoggetto;
        /// <summary>
        /// One of three VELTADEX_RadBrowserEditor fields, with edTitContab_RelevantDocument and
        /// edRespConserv_RelevantDocument. Each matches a restore_ string and byte array pair by
        /// stem.
        /// </summary>
        private VELTADEX_RadBrowserEditor edAutorizedSigned_RelevantDocument;
        private RadTextBox txtAutorizedSigned_Nome;
        private RadTextBox txtAutorizedSigned_Cognome;
        private RadTextBox txtAutorizedSigned_DomFisc_ComuneStato;
        private RadTextBox txtAutorizedSigned_DomFisc_Cap;
        private RadTextBox txtAutorizedSigned_DomFisc_Provincia;
        private RadTextBox txtAutorizedSigned_DomFisc_NumCivico;
        private RadTextBox txtAutorizedSigned_DomFisc_FrazVia;
        private RadTextBox txtAutorizedSigned_Denominazione;
        /// <summary>
        /// Here the date control keeps the dt prefix, unlike txtTitContab_DataNascita and
        /// txtRespConserv_DataNascita, which use txt for the same control type.
        /// </summary>
        private VELTADEX_RadDateTimePicker dtAutorizedSigned_DataNascita;
        private RadTextBox txtAutorizedSigned_Provincia;
        private RadDropDownList ddlAutorizedSigned_Sesso;
        private RadTextBox txtAutorizedSigned_ComuneStatoNascita;
        private RadGroupBox radgbTitolareContabilita;
        private VELTADEX_RadBrowserEditor edTitContab_RelevantDocument;
        private RadLabel lblTitContab_RelevantDocument;
        private RadTextBox txtTitContab_CodiceUnivoco;
        private RadLabel lblTitContab_CodiceUnivoco;
        private VELTADEX_RadBrowserEditor edRespConserv_RelevantDocument;
        private RadLabel lblRespConserv_RelevantDocument;
        /// <summary>
        /// Each of the three document stems has a NomeFile, an Esporta and an Elimina label, nine
        /// labels in all. They are RadLabel fields, not buttons.
        /// </summary>
        private RadLabel lblTitContab_RelevantDocument_NomeFile;
        private RadLabel lblTitContab_RelevantDocument_Elimina;
        private RadLabel lblTitContab_RelevantDocument_Esporta;
        private RadLabel lblRespConserv_RelevantDocument_NomeFile;
        private RadLabel lblRespConserv_RelevantDocument_Esporta;
        private RadLabel lblRespConserv_RelevantDocument_Elimina;
        private RadLabel lblAutorizedSigned_RelevantDocument_NomeFile;
        private RadLabel lblAutorizedSigned_RelevantDocument_Esporta;
        private RadLabel lblAutorizedSigned_RelevantDocument_Elimina;
        /// <summary>
        /// A VELTADEX_RadMenuItem paired by name with grdDelegati. Together with mnuAssocDelegati
        /// it sits on radPageAssocDelegati.
        /// </summary>
        private VELTADEX_RadMenuItem tlbStrumentiDelegato;
        private RadMenu mnuAssocDelegati;
    }
}
