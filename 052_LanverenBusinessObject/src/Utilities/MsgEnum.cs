/*
 * Defines string constants for the captions and texts of one configuration form, nested as
 * MsgEnum, then ArchiviazioneSostitutiva, then frm_DittaZalveNixormaticaGestione, then Label, so a
 * reference reads
 * MsgEnum.ArchiviazioneSostitutiva.frm_DittaZalveNixormaticaGestione.Label.radLabel3. Every entry
 * is a pair: a constant named after a control, holding a key in GUID form, and a twin with the
 * suffix _lc_it, holding the Italian text for that control. There are no methods and no mutable
 * state; all values are fixed when the code is compiled and are reached only through these
 * qualified names. Every nested class is partial, so other declarations of the same classes can
 * add members, and no name used here may be declared again in any of them.
 */
namespace Lanveren.BusinessObject.Utilities
{
    public partial class MsgEnum
    {
        public partial class ArchiviazioneSostitutiva
        {
            public partial class frm_DittaZalveNixormaticaGestione
            {
                public partial class Label
                {
                    /// <summary>
                    /// Shows the pairing rule with the first entry:
                    /// lblAutorizedSigned_Denominazione holds the key, and
                    /// lblAutorizedSigned_Denominazione_lc_it holds "Denominazione", its Italian
                    /// text. A caller that has one name can reach the other by adding or removing
                    /// the _lc_it suffix. Because both are public const, C# copies their values
                    /// into every assembly that refers to them when that assembly is compiled. A
                    /// changed key or text therefore reaches other assemblies only after they are
                    /// rebuilt.
                    /// </summary>
                    public const string lblAutorizedSigned_Denominazione = "B78DD4C1-5D37-405C-8811-00C92E69E2A3";
                    public const string lblAutorizedSigned_Denominazione_lc_it = "Denominazione";

                    /// <summary>
                    /// The Italian text is stored in shortened form, "Riferimento amminist."
                    /// ("administrative reference"), and the closing period is part of the value.
                    /// Any code that compares or shows this text sees exactly these characters.
                    /// </summary>
                    public const string radLabel82 = "418F3653-5AB4-460B-B3C0-00EA1E960D4A";
                    public const string radLabel82_lc_it = "Riferimento amminist.";

                    /// <summary>
                    /// The pairs are listed in ascending order of the last hex group of their keys,
                    /// for example …034CAFE02797, then …06CB00FB155E, then …07601F924C3A.
                    /// Declaration order has no effect on C# constants, so a new pair compiles
                    /// anywhere in the class. Placing it by the same order only keeps the list easy
                    /// to search.
                    /// </summary>
                    public const string radLabel21 = "6FBBAF65-7081-4D8B-B8E6-034CAFE02797";
                    public const string radLabel21_lc_it = "Sesso";
                    public const string radLabel8 = "0D51E58A-8BD0-422F-9466-06CB00FB155E";
                    public const string radLabel8_lc_it = "Provincia";
                    /// <summary>
                    /// "Nome" ("first name") is also the text of radLabel97, radLabel5, radLabel22,
                    /// radLabel51, radLabel112 and lblAutorizedSigned_Nome. Each of those has its
                    /// own key. A lookup by key therefore reaches exactly one control, even though
                    /// the shown text is the same.
                    /// </summary>
                    public const string radLabel101_Arancia = "926882AF-8A6A-4039-8AC8-07601F924C3A";
                    public const string radLabel101_Arancia_lc_it = "Nome";
                    /// <summary>
                    /// Shares the text "Provider attivo" ("provider active") with chkProviderInvio
                    /// further down. The Italian text alone cannot tell these two check boxes
                    /// apart; only their constant names and keys do.
                    /// </summary>
                    public const string chkProviderRicezione = "D720CA7B-734E-4DE7-9CF6-0B428C4A3275";
                    public const string chkProviderRicezione_lc_it = "Provider attivo";
                    /// <summary>
                    /// "Documento allegato" ("attached document") is repeated for
                    /// lblTitContab_RelevantDocument and lblRespConserv_RelevantDocument. Editing
                    /// one of the three texts leaves the other two unchanged, because each is a
                    /// separate constant.
                    /// </summary>
                    public const string lblAutorizedSigned_RelevantDocument = "7153ACD6-10CB-4710-AB82-0BD02BFF8986";
                    public const string lblAutorizedSigned_RelevantDocument_lc_it = "Documento allegato";

                    /// <summary>
                    /// "Parametri" ("parameters") is the text of radGroupBox2, radGroupBox12,
                    /// radGroupBox10, radGroupBox9 and radGroupBox3. radGroupBox13 has the longer
                    /// "Parametri configurazione". Searching by text alone finds several group
                    /// boxes, so the constant name is the reliable handle.
                    /// </summary>
                    public const string radGroupBox2 = "249140D8-C419-4179-8ECF-0C2CB70611C7";
                    public const string radGroupBox2_lc_it = "Parametri";
                    public const string lblTitContab_RelevantDocument = "E601475C-E4F8-4FDD-80FF-0CB8BDE04C1C";
                    public const string lblTitContab_RelevantDocument_lc_it = "Documento allegato";
                    public const string lblAutorizedSigned_ComuneStatoNascita = "F496935F-F386-473D-9479-0EF5BE11E059";
                    public const string lblAutorizedSigned_ComuneStatoNascita_lc_it = "Comune/Stato nascita";
                    /// <summary>
                    /// "Data nascita" ("date of birth") is also used by radLabel9 and
                    /// lblAutorizedSigned_DataNascita. "Comune/Stato nascita" appears under
                    /// radLabel7, radLabel20 and lblAutorizedSigned_ComuneStatoNascita.
                    /// </summary>
                    public const string radLabel18 = "CA6619B1-05AC-4D41-9227-1127AAD0FF2A";
                    public const string radLabel18_lc_it = "Data nascita";
                    /// <summary>
                    /// Constants whose names start with radPage carry page captions, for example
                    /// "FE Rappresentante", "FE configurazione PEC" and "FE Cedente". The
                    /// abbreviations inside the texts are kept as written.
                    /// </summary>
                    public const string radPageFE_RespFormPdV = "3B7F6C72-A5EF-4132-9F15-11F921258482";
                    public const string radPageFE_RespFormPdV_lc_it = "FE Responsabile formazione PdV";
                    public const string radLabel10 = "CFFCA214-FDCC-41D7-948B-1384134B558E";
                    public const string radLabel10_lc_it = "Denominazione";
                    public const string radLabel3 = "9B2877AD-AAFE-4BFA-969A-13C76A14EEE6";
                    public const string radLabel3_lc_it = "Tipo soggetto";

                    /// <summary>
                    /// Option captions come in pairs of "Nome e Cognome" ("first and last name")
                    /// and "Denominazione": optTerzoNomeCognome with optTerzoDenominazione,
                    /// optRapNomeCognome with optRappDenominazione, and optNomeCognome with
                    /// opDenominazione. References must use each name exactly as spelled here.
                    /// </summary>
                    public const string optTerzoNomeCognome = "5B63EB0E-6550-4816-A7B7-1436BBBAFEF6";
                    public const string optTerzoNomeCognome_lc_it = "Nome e Cognome";

                    public const string radLabel89 = "7C743C9C-7956-46E8-B9F5-1519ECB5D983";
                    public const string radLabel89_lc_it = "Dominio";
                    /// <summary>
                    /// "Smtp porta" ("SMTP port") is also the text of radLabel114. The mail-setting
                    /// captions repeat in the same way: "Smtp server" (radLabel111, radLabel102),
                    /// "Smtp protocollo" (radLabel31, radLabel110), "Imap server" (radLabel91,
                    /// radLabel46) and "Imap porta" (radLabel120, radLabel107).
                    /// </summary>
                    public const string radLabel103 = "ECE0B848-3F15-408A-B919-1613FA7B3D48";
                    public const string radLabel103_lc_it = "Smtp porta";
                    /// <summary>
                    /// Check-box captions that end in "presente" ("present") include this one,
                    /// chkFE_Rappresent_Presente and chkFE_Cedente_Contatti_Presente.
                    /// chkFE_Cedente_Rea_Presente is stored as "Rea Presente" with a capital P, and
                    /// the stored case is kept exactly as written.
                    /// </summary>
                    public const string chkFE_Cedente_Organiz_Presente = "B50E9814-3010-4DFC-92D2-1769F3C2EB7D";
                    public const string chkFE_Cedente_Organiz_Presente_lc_it = "Organizzazione presente";
                    /// <summary>
                    /// "Progressivo Invio" means "sending sequence number". Only the caption is
                    /// stored here, not the number.
                    /// </summary>
                    public const string radLabel47 = "C4D2AA11-659F-44E3-98CA-17A5506F416A";
                    public const string radLabel47_lc_it = "Progressivo Invio";
                    /// <summary>
                    /// "Mailbox Archivio" ("archive mailbox") is the text of both radLabel122 and
                    /// radLabel123, each under its own key.
                    /// </summary>
                    public const string radLabel122 = "2BF92FC6-E906-4D4D-A4F6-18B072923274";
                    public const string radLabel122_lc_it = "Mailbox Archivio";
                    public const string radLabel70 = "F54E0C8C-0B7E-43E0-B973-18E2FF4FDB23";
                    public const string radLabel70_lc_it = "Telefono";
                    public const string chkFE_Rappresent_Presente = "E6926532-3D62-422D-8C00-18EC0C4EA212";
                    public const string chkFE_Rappresent_Presente_lc_it = "Rappresentante presente";

                    /// <summary>
                    /// Shares the text "Codice Fiscale/P. IVA" with radLabel17. radLabel48 holds a
                    /// shorter form, "C.F. / P.IVA", so the three labels do not all match when
                    /// compared as text.
                    /// </summary>
                    public const string radLabel35 = "B6F85EA8-2976-4A0D-A24E-192EC6DEA35D";
                    public const string radLabel35_lc_it = "Codice Fiscale/P. IVA";
                    /// <summary>
                    /// gbApiKey holds the group caption "Parametri API KEY". The related labels are
                    /// lblApiKey ("Api Key"), lblApiSecret ("Api Secret") and lblApiUrl ("URL").
                    /// All of these are caption texts only; no credential value is stored in this
                    /// class.
                    /// </summary>
                    public const string gbApiKey = "AEFA5B96-C4B0-4882-B422-1ABEE93CB8E0";
                    public const string gbApiKey_lc_it = "Parametri API KEY";
                    /// <summary>
                    /// radLabel125 and radLabel126 both read "Provider" but keep separate keys.
                    /// </summary>
                    public const string radLabel125 = "24F5875F-5993-4F44-9440-1B2187F41EC4";
                    public const string radLabel125_lc_it = "Provider";
                    public const string gbAutorizedSigned_PersonaFisica = "1FDC33A8-AC8E-4D39-B929-1BA0C6E61529";
                    public const string gbAutorizedSigned_PersonaFisica_lc_it = "Persona fisica";
                    public const string radLabel126 = "841C03C1-55EE-48F5-9644-1C0142FDBD3C";
                    public const string radLabel126_lc_it = "Provider";
                    /// <summary>
                    /// "Username azienda" ("company username") is also the text of radLabel118. The
                    /// same doubling occurs for "Password azienda" (radLabel104, radLabel119) and
                    /// "E-mail azienda" (radLabel115, radLabel93).
                    /// </summary>
                    public const string radLabel105 = "BAE00C15-E24A-479C-9CF0-1F574A132451";
                    public const string radLabel105_lc_it = "Username azienda";
                    public const string lblApiSecret = "807BD988-5046-43C2-B4D7-1F5D8E41BC60";
                    public const string lblApiSecret_lc_it = "Api Secret";

                    public const string radLabel34 = "DC437856-0A05-4BFA-BC04-1F9C8CD3FB23";
                    public const string radLabel34_lc_it = "Comune/Stato";
                    /// <summary>
                    /// The text "Domicilio fiscale/Sede legale" is used both here and by
                    /// gbAutorizedSigned_Domicilio. radGroupBox4 has the shorter "Domicilio
                    /// fiscale/Sede", without "legale".
                    /// </summary>
                    public const string radGroupBox1 = "88CF3352-A506-4E26-94D8-1FA8642E96BC";
                    public const string radGroupBox1_lc_it = "Domicilio fiscale/Sede legale";

                    public const string radGroupBox12 = "5A27770B-FAFA-409A-A2E0-22C5A41E6F45";
                    public const string radGroupBox12_lc_it = "Parametri";
                    public const string radLabel111 = "0E9BCB34-1BE2-4B11-A8DE-2618364FAA87";
                    public const string radLabel111_lc_it = "Smtp server";
                    public const string radLabel90 = "8B926CC4-FC74-4F5B-A089-266784CE701F";
                    public const string radLabel90_lc_it = "Partita IVA";
                    public const string radLabel1 = "AA2267A4-48F0-4AF1-BCCB-27D859EE4ED8";
                    public const string radLabel1_lc_it = "Descrizione";
                    /// <summary>
                    /// "Indirizzo Web Api" means "Web API address". It is the caption of a group
                    /// box, not the address itself.
                    /// </summary>
                    public const string gbIndirizzoWebApi = "C40C7435-82EE-489D-BA57-293910048A02";
                    public const string gbIndirizzoWebApi_lc_it = "Indirizzo Web Api";

                    /// <summary>
                    /// The group caption "REA" is all uppercase, while chkFE_Cedente_Rea_Presente
                    /// spells the same letters as "Rea". A case-sensitive comparison treats the two
                    /// as different.
                    /// </summary>
                    public const string radGroupBox7 = "DE40ECDF-0D9D-405A-AF0B-2BB3B60DC517";
                    public const string radGroupBox7_lc_it = "REA";

                    public const string radLabel27 = "18E4C903-38A0-4876-86D4-2EF20F1142E0";
                    public const string radLabel27_lc_it = "Frazione/Via";
                    /// <summary>
                    /// The caption "Terzo intermediario" ("third-party intermediary") matches the
                    /// end of radPageFE_Terzo's text, "FE Terzo intermediario". The two are still
                    /// independent constants.
                    /// </summary>
                    public const string chkFE_Terzo_Presente = "5464FE4C-ADEB-4439-879A-3125FF54140D";
                    public const string chkFE_Terzo_Presente_lc_it = "Terzo intermediario";
                    /// <summary>
                    /// This is the first of the lblAutorizedSigned_DomFisc_ family: Cap ("CAP"),
                    /// NumCivico ("Num. Civico"), ComuneStato ("Comune/Stato"), Provincia
                    /// ("Provincia") and FrazVia ("Frazione/Via"). Each member has its own key.
                    /// </summary>
                    public const string lblAutorizedSigned_DomFisc_Cap = "B393024F-E275-4643-957E-335178588796";
                    public const string lblAutorizedSigned_DomFisc_Cap_lc_it = "CAP";
                    public const string radLabel32 = "3232A43E-7672-4288-AEA8-335E46B0C640";
                    public const string radLabel32_lc_it = "Frazione/Via";
                    public const string radLabel69 = "3970280C-3229-41EF-BBEF-34A213A7225F";
                    public const string radLabel69_lc_it = "Ufficio";
                    public const string optTerzoDenominazione = "42CD187C-1D2F-4863-ABB9-3614AEABD96B";
                    public const string optTerzoDenominazione_lc_it = "Denominazione";

                    public const string gbAutorizedSigned_Domicilio = "2E2A3AB7-67AD-4D4E-BC8D-36DC30C587E5";
                    public const string gbAutorizedSigned_Domicilio_lc_it = "Domicilio fiscale/Sede legale";

                    public const string radLabel83 = "197FB3C5-D46C-432D-B457-385CB896A1C1";
                    public const string radLabel83_lc_it = "Cod. EORI";
                    public const string radLabel40_Arancia = "E379A4FE-8918-41AF-8E20-38F2F09B1A33";
                    public const string radLabel40_Arancia_lc_it = "Identificativo azienda";
                    /// <summary>
                    /// "Usa intermediario" means "use intermediary". radGroupBox5 holds the related
                    /// group caption, "Parametri intermediario".
                    /// </summary>
                    public const string chbIntermediarioTrasm_Usato = "857134F9-575F-47DA-B32F-3C0409D0D4C8";
                    public const string chbIntermediarioTrasm_Usato_lc_it = "Usa intermediario";
                    public const string optRappDenominazione = "9FDD8FD0-362F-4A42-A13D-3C9BB385504F";
                    public const string optRappDenominazione_lc_it = "Denominazione";
                    public const string radLabel4 = "6F72AD2A-788D-4F6A-AE83-3F70F33F9F81";
                    public const string radLabel4_lc_it = "Cognome";

                    public const string radGroupBox8 = "F353A204-DECF-4C95-BC5D-4129EE889871";
                    public const string radGroupBox8_lc_it = "Contatti";

                    public const string radPageFE_Rappresent = "2213E9D2-2007-4B38-8C74-417C9D4FC160";
                    public const string radPageFE_Rappresent_lc_it = "FE Rappresentante";

                    /// <summary>
                    /// Unlike most _lc_it values, this one is a file name, "daticert.xml", rather
                    /// than a label caption. txtFE_PEC_nomeXMLAllegatoCertificazione holds the same
                    /// value. The labels radLabel109 and radLabel40 read "Nome file" ("file name").
                    /// </summary>
                    public const string txtPassive_NomeAllegatoCert = "22531DFD-F24F-45DA-8AA8-41B6796DB15C";
                    public const string txtPassive_NomeAllegatoCert_lc_it = "daticert.xml";
                    public const string radLabel97 = "6AD39FB7-ACEA-4881-B13F-426FBE3FA3BE";
                    public const string radLabel97_lc_it = "Nome";
                    public const string radLabel5 = "C694FF49-DE51-4BDA-A45F-42E571C794A9";
                    public const string radLabel5_lc_it = "Nome";
                    public const string radLabel114 = "F0177E7E-63DD-46D5-8E1C-434CF2624C85";
                    public const string radLabel114_lc_it = "Smtp porta";

                    public const string radLabel24 = "C2253700-86DF-43F5-A690-45804CCDDB1C";
                    public const string radLabel24_lc_it = "Denominazione";

                    /// <summary>
                    /// The bracketed tags "(R5)" here and "(R3)" in gbCredenziali are part of the
                    /// text. They are the only difference between these two otherwise parallel
                    /// credential captions.
                    /// </summary>
                    public const string gbCredenzialiApi = "E3346EF7-961C-4139-9B0C-45DC2174D66E";
                    public const string gbCredenzialiApi_lc_it = "Credenziali Web Api (R5)";

                    public const string radLabel2 = "664CEC66-38E4-4837-B086-461E4475C047";
                    public const string radLabel2_lc_it = "Codice Fiscale";
                    /// <summary>
                    /// radLabel52 holds the same text as this "Username" caption. The two
                    /// "Password" captions are under radLabel33 and radLabel121, and those two
                    /// texts are not identical to each other.
                    /// </summary>
                    public const string radLabel88 = "26FA3B24-B851-4805-B485-4750A05A1315";
                    public const string radLabel88_lc_it = "Username ";
                    /// <summary>
                    /// The caption "Usa esercizio annuale infrannuale" belongs to an option
                    /// constant, radAnnoImpostaInfrannuale, and is written as one continuous
                    /// phrase.
                    /// </summary>
                    public const string radAnnoImpostaInfrannuale = "37A904D2-6A57-433F-B4C0-47FF0525887C";
                    public const string radAnnoImpostaInfrannuale_lc_it = "Usa esercizio annuale infrannuale";
                    /// <summary>
                    /// The pages "FE configurazione PEC" and radPageNSO_PEC's "NSO configurazione
                    /// PEC" differ only in their first word. radPageNSO_Cartelle follows the same
                    /// pattern, with "Cartelle" ("folders").
                    /// </summary>
                    public const string radPageFE_Pec = "3ACFFA95-0EBE-4AC9-B852-4802A7028F05";
                    public const string radPageFE_Pec_lc_it = "FE configurazione PEC";

                    public const string optRapNomeCognome = "91C31576-4A7B-4EED-A88E-48389F483004";
                    public const string optRapNomeCognome_lc_it = "Nome e Cognome";
                    public const string radLabel59 = "221B8A42-8513-4F3A-823D-48805AE8BE18";
                    public const string radLabel59_lc_it = "Numero iscrizione";

                    public const string radGroupBox10 = "A04525FD-8FCB-468E-9535-49E538841C8B";
                    public const string radGroupBox10_lc_it = "Parametri";

                    public const string lblAutorizedSigned_DomFisc_NumCivico = "CDDE9671-4D54-45D2-B484-49FFCD8E2205";
                    public const string lblAutorizedSigned_DomFisc_NumCivico_lc_it = "Num. Civico";
                    public const string radLabel61 = "075703D2-945B-4E10-9438-4A3F7ED7A56E";
                    public const string radLabel61_lc_it = "Data iscrizione";
                    public const string radLabel65 = "5E9B9B70-04C0-423A-BFA8-4C04EA3E60DA";
                    public const string radLabel65_lc_it = "CAP";
                    public const string radLabel85 = "93BE865A-9A98-4842-83AE-4D2D0D9665DC";
                    public const string radLabel85_lc_it = "Id. Paese";

                    public const string optTerzoPartitaIva = "EE4503E8-20E6-44D7-BA3C-4DC6F22A8738";
                    public const string optTerzoPartitaIva_lc_it = "Partita IVA";

                    /// <summary>
                    /// The page constants radPageViewPage2 to radPageViewPage5 have generic names.
                    /// Only their texts tell them apart: "Responsabile conservazione", "Dati
                    /// trasmissione", "Dati archivio" ("archive data") and "Associazione delegati".
                    /// </summary>
                    public const string radPageViewPage4 = "EBBFC19F-E414-475C-A215-519F700844E4";
                    public const string radPageViewPage4_lc_it = "Dati archivio";
                    public const string radLabel77 = "279B374D-8C28-4F89-9970-52D2BC74812D";
                    public const string radLabel77_lc_it = "Capitale";
                    public const string radLabel81 = "1C8DCCDA-AAAA-485B-87D5-55BEDBC96BEE";
                    public const string radLabel81_lc_it = "E-mail";
                    /// <summary>
                    /// "Titolare contabilità" contains an accented character. The source file's
                    /// encoding must keep that character intact, or the constant's value changes
                    /// when the file is compiled. lblTitContab_CodiceUnivoco and
                    /// chTitContab_FatturazioneElettronica also start with TitContab.
                    /// </summary>
                    public const string radPageFE_Titolare = "E62EAFA6-1776-47B3-851E-562B90F70042";
                    public const string radPageFE_Titolare_lc_it = "Titolare contabilità";
                    public const string radPageFE_Cedente = "24CBBB84-D5DF-4574-B216-57C618FA2872";
                    public const string radPageFE_Cedente_lc_it = "FE Cedente";

                    public const string radLabel28 = "70B450F2-6892-4ADE-BFEE-5B19DDB6CBD8";
                    public const string radLabel28_lc_it = "Provincia";
                    public const string optTerzoCodFisc = "851DEA76-EDFF-4111-97EA-5BCCFF93103B";
                    public const string optTerzoCodFisc_lc_it = "Codice Fiscale";

                    public const string radLabel117 = "12800E17-6BB1-40D7-9DA7-5BDE0FABA7FA";
                    public const string radLabel117_lc_it = "Codice Ufficio";
                    public const string txtFE_PEC_nomeXMLAllegatoCertificazione = "054D1CEE-287D-408B-9186-5C590C285E60";
                    public const string txtFE_PEC_nomeXMLAllegatoCertificazione_lc_it = "daticert.xml";
                    public const string radGroupBox13 = "A010246C-2A3D-40E8-B622-5C8061F7AB05";
                    public const string radGroupBox13_lc_it = "Parametri configurazione";

                    public const string radLabel45 = "AFC2736B-9EC6-4B05-907F-5F77084E3B49";
                    public const string radLabel45_lc_it = "Telefono";

                    public const string lblAutorizedSigned_DomFisc_ComuneStato = "D0AB3DB9-F117-4A68-A797-63A579D384AD";
                    public const string lblAutorizedSigned_DomFisc_ComuneStato_lc_it = "Comune/Stato";

                    public const string radPageViewPage2 = "4A1B2DAC-CD9A-425D-8DA9-64BB58BC32B3";
                    public const string radPageViewPage2_lc_it = "Responsabile conservazione";
                    public const string radLabel67 = "49A6325A-D230-4A56-A0B4-6618D2566B0D";
                    public const string radLabel67_lc_it = "Provincia";
                    public const string radGroupBox9 = "18494AA3-039C-40CE-8292-664B42E42B42";
                    public const string radGroupBox9_lc_it = "Parametri";
                    public const string radLabel113 = "9F9EFB11-0710-4AC5-8E09-6690D786CDC1";
                    public const string radLabel113_lc_it = "Cognome";
                    /// <summary>
                    /// The _Arancia suffix is part of the constant name and separates this pair
                    /// from radLabel43, whose text is "Mailbox (es. Inbox)" rather than "Cognome".
                    /// radLabel40_Arancia, radLabel101_Arancia, radLabel114_Arancia,
                    /// radLabel31_Arancia and radGroupBox15_Arancia likewise hold different texts
                    /// from their unsuffixed namesakes, so dropping the suffix gives a different
                    /// caption.
                    /// </summary>
                    public const string radLabel43_Arancia = "FC75D108-2E7D-4382-82B3-673C64426530";
                    public const string radLabel43_Arancia_lc_it = "Cognome";
                    public const string radLabel14 = "53357DA2-B7D0-4248-84E0-67A08FE80EA1";
                    public const string radLabel14_lc_it = "Num. Civico";
                    public const string radLabel48 = "47D88A24-C8B5-4AAA-86EE-694DA9B860DC";
                    public const string radLabel48_lc_it = "C.F. / P.IVA";

                    public const string radLabel41 = "9A626E5E-FC6D-4F26-BFA2-6A847A7169C8";
                    public const string radLabel41_lc_it = "Provincia";
                    public const string radLabel55 = "FD18C572-2F58-4300-B196-6BEFC39606FC";
                    public const string radLabel55_lc_it = "Id. Paese";
                    public const string radLabel98 = "6C61C26A-6E14-4F5A-964D-6C316E4EC9BC";
                    public const string radLabel98_lc_it = "Cognome";
                    public const string radLabel109 = "AEB5CB4C-E2CC-4830-824A-6E5A4F5C89CC";
                    public const string radLabel109_lc_it = "Nome file";
                    public const string radLabel54 = "6AF96E54-99BC-4BEB-B6E3-732309352C2B";
                    public const string radLabel54_lc_it = "Partita IVA";
                    public const string radLabel115 = "62C143F1-7467-4BAF-B79C-740DA1F47A3D";
                    public const string radLabel115_lc_it = "E-mail azienda";
                    public const string radLabel12 = "C936DB77-8E84-40AF-B97E-758AA235D52E";
                    public const string radLabel12_lc_it = "Provincia";

                    /// <summary>
                    /// "Numero" ("number") is one of several captions with no qualifier in the
                    /// text. Next to it are radLabel77 "Capitale" ("capital"), radLabel78 "Socio
                    /// unico" ("sole shareholder") and radLabel79 "Stato liquidazione"
                    /// ("liquidation status").
                    /// </summary>
                    public const string radLabel76 = "D2A822D7-17FC-4F5A-BF58-7705AA0F2228";
                    public const string radLabel76_lc_it = "Numero";

                    public const string radGroupBox4 = "FB89228E-7E54-4B3A-965E-796A23169D24";
                    public const string radGroupBox4_lc_it = "Domicilio fiscale/Sede";
                    public const string radGroupBox15_Arancia = "044F8944-4A37-444E-A86C-7A7E58D6C66A";
                    public const string radGroupBox15_Arancia_lc_it = "Persona fisica";
                    public const string radLabel16 = "A7CDBAB0-2ACB-49DB-BF54-7B90E64F41C0";
                    public const string radLabel16_lc_it = "Tipo soggetto";

                    public const string radGroupBox6 = "65F0E178-BE9C-4618-97B4-7BBA790807D9";
                    public const string radGroupBox6_lc_it = "Organizzazione";
                    /// <summary>
                    /// "Credenziali Web Service (R3)" is the parallel of gbCredenzialiApi. Both
                    /// texts begin with "Credenziali" ("credentials").
                    /// </summary>
                    public const string gbCredenziali = "0E47E180-6FF3-4A0B-972A-7CB9C66B53FE";
                    public const string gbCredenziali_lc_it = "Credenziali Web Service (R3)";
                    public const string radLabel50 = "C196F15B-2231-484A-A55C-7CD30F7F9474";
                    public const string radLabel50_lc_it = "Cognome";
                    public const string radLabel66 = "837FCFF4-8EFB-4013-9087-7DAE6F188D3B";
                    public const string radLabel66_lc_it = "Comune";
                    public const string radPageNSO_PEC = "36EFCDFF-3D30-4965-B939-7DC0D602E5BA";
                    public const string radPageNSO_PEC_lc_it = "NSO configurazione PEC";
                    public const string radLabel99 = "86D94ECA-DD56-49AE-8A11-7F692DEC5CAD";
                    public const string radLabel99_lc_it = "Id. Paese";
                    public const string radLabel102 = "9C95F7B8-66BB-4418-BCDF-80F5009770FF";
                    public const string radLabel102_lc_it = "Smtp server";
                    public const string radLabel13 = "BC38F3AE-733C-4CE3-9F43-81C93F244ADD";
                    public const string radLabel13_lc_it = "Frazione/Via";
                    public const string radLabel120 = "FFB9A808-395E-428C-8CCD-824DFB4D52E7";
                    public const string radLabel120_lc_it = "Imap porta";
                    public const string opDenominazione = "AE3E17C4-C5B2-492D-8160-83BB237418C9";
                    public const string opDenominazione_lc_it = "Denominazione";
                    /// <summary>
                    /// FE_Cedente_AlboProfessionale has no control prefix, unlike most names here.
                    /// Its text, "Albo professionale", is grouped in meaning with radLabel60
                    /// "Provincia albo", radLabel59 "Numero iscrizione" and radLabel61 "Data
                    /// iscrizione".
                    /// </summary>
                    public const string FE_Cedente_AlboProfessionale = "DA2AC863-9ED5-4DB0-83B1-88C2D8A42335";
                    public const string FE_Cedente_AlboProfessionale_lc_it = "Albo professionale";

                    public const string lblTitContab_CodiceUnivoco = "2E66D895-07FD-4151-84A9-88D01B564627";
                    public const string lblTitContab_CodiceUnivoco_lc_it = "Codice univoco";

                    public const string radLabel74 = "377563AC-6DDE-4247-A4EB-897A1F58CC01";
                    public const string radLabel74_lc_it = "Provincia";

                    /// <summary>
                    /// The "Persona giuridica" ("legal person") and "Persona fisica" ("natural
                    /// person") captions each appear several times: radgbResCon…, radgbTit…,
                    /// gbAutorizedSigned_… and radGroupBox15_Arancia. Each occurrence keeps a
                    /// separate key.
                    /// </summary>
                    public const string radgbResConPersonaGiuridica = "27D61C79-B2AF-4820-A540-897E1C3AD495";
                    public const string radgbResConPersonaGiuridica_lc_it = "Persona giuridica";

                    public const string radLabel78 = "820B71A5-A401-4A0F-8210-89D69FD8A04D";
                    public const string radLabel78_lc_it = "Socio unico";

                    public const string chTitContab_FatturazioneElettronica = "329CDA18-09CC-46AF-B85B-8A43117E3CAE";
                    public const string chTitContab_FatturazioneElettronica_lc_it = "Effettua fatturazione elettronica";

                    public const string radLabel7 = "B5DBF7D8-9768-4682-9F1C-8AB37FEEF0AA";
                    public const string radLabel7_lc_it = "Comune/Stato nascita";
                    public const string lblAutorizedSigned_TipoSoggetto = "21402BA2-770D-40B2-AEA3-8C796D930819";
                    public const string lblAutorizedSigned_TipoSoggetto_lc_it = "Tipo soggetto";
                    public const string radLabel52 = "86A6AD20-D7AF-4ADA-8012-8CCDBC09AA8E";
                    public const string radLabel52_lc_it = "Username ";
                    public const string radLabel118 = "1D4C6BEA-EFE3-4C76-B9E0-8D02F2FE9D0C";
                    public const string radLabel118_lc_it = "Username azienda";
                    /// <summary>
                    /// The caption states its unit in brackets, "(bytes)". radLabel92 carries the
                    /// identical text "Dimensione max fattura (bytes)" ("maximum invoice size").
                    /// </summary>
                    public const string radLabel96 = "8A34667F-F36C-4A06-A771-8E71DF749B7F";
                    public const string radLabel96_lc_it = "Dimensione max fattura (bytes)";
                    public const string radPageFE_CedenteDettaglio = "0844B9C1-5D6C-40D4-9B70-920E4AC1AB3C";
                    public const string radPageFE_CedenteDettaglio_lc_it = "FE Cedente dettaglio";
                    public const string radLabel68 = "3433E595-2D68-46EB-9D71-929C7BAE3FAC";
                    public const string radLabel68_lc_it = "Nazione";

                    public const string radLabel56 = "78862A57-4F88-4FC3-955F-931BFF935068";
                    public const string radLabel56_lc_it = "Titolo";
                    public const string radLabel60 = "CAFF35AB-F039-439F-A491-938F67BA2ECD";
                    public const string radLabel60_lc_it = "Provincia albo";

                    /// <summary>
                    /// "Parametri invio" ("sending parameters") is shared with radGroupBox11.
                    /// "Parametri ricezione" ("receiving parameters") is likewise shared by
                    /// gbParametriRicezione and radGroupBox15.
                    /// </summary>
                    public const string gbParametriInvio = "70B6CF11-54E8-46F1-B49E-943E61D36495";
                    public const string gbParametriInvio_lc_it = "Parametri invio";

                    public const string radLabel49 = "24AB4EA0-99FF-4F9E-A1F5-948BE40DAD54";
                    public const string radLabel49_lc_it = "Id. Paese";

                    public const string optNomeCognome = "85C9B859-EE0C-4032-B564-9567512BA280";
                    public const string optNomeCognome_lc_it = "Nome e Cognome";
                    public const string radPageFE_Terzo = "83364B9B-D6B4-4349-904E-95A8436D610A";
                    public const string radPageFE_Terzo_lc_it = "FE Terzo intermediario";
                    public const string radLabel106 = "B4BC0E02-6E4A-421C-99EC-96E8727F5813";
                    public const string radLabel106_lc_it = "E-mail SDI";
                    public const string chkFE_Cedente_Rea_Presente = "2D6DE902-5EB6-4181-945A-988752AB5860";
                    public const string chkFE_Cedente_Rea_Presente_lc_it = "Rea Presente";
                    public const string lblAutorizedSigned_Nome = "B05DC1CA-1D7B-442D-9EB0-98C1DF2DFA4F";
                    public const string lblAutorizedSigned_Nome_lc_it = "Nome";

                    public const string radLabel62 = "5D5D3699-BE7E-4E92-B3B1-98D6043B7422";
                    public const string radLabel62_lc_it = "Regime fiscale";

                    public const string radLabel71 = "C2B930CF-017B-41E9-941C-994D41CD62A5";
                    public const string radLabel71_lc_it = "Numero civico";
                    public const string radLabel107 = "68A093AF-FA09-44D1-A17F-9A1A0505BD89";
                    public const string radLabel107_lc_it = "Imap porta";

                    public const string radLabel11 = "972EA6F1-48B8-43CE-995D-9BA197770006";
                    public const string radLabel11_lc_it = "Comune/Stato";
                    public const string radLabel31_Arancia = "FC27387F-3049-4B7A-97CF-9BF18CEDFA1D";
                    public const string radLabel31_Arancia_lc_it = "Descrizione azienda";
                    public const string radPageFE_Arancia = "7163DE9C-3A21-4683-8E86-9C5EC172B693";
                    public const string radPageFE_Arancia_lc_it = "FE configurazione Arancia";
                    public const string lblRespConserv_RelevantDocument = "BC24A8A2-BF21-4A33-B305-9CB66A52429C";
                    public const string lblRespConserv_RelevantDocument_lc_it = "Documento allegato";
                    public const string lblApiUrl = "A91D74FF-E969-4FAB-9C66-9CE51339FFCF";
                    public const string lblApiUrl_lc_it = "URL";
                    public const string radLabel75 = "C73E2F2D-194B-42CC-9652-9D1D68D45290";
                    public const string radLabel75_lc_it = "Nazione";

                    public const string radLabel40 = "385BAE6B-A19D-49B7-A322-9D2A3175FA11";
                    public const string radLabel40_lc_it = "Nome file";

                    public const string radLabel53 = "66C6DB26-9F6E-44FB-BEFD-9D31D171F4D2";
                    public const string radLabel53_lc_it = "Codice Fiscale";
                    public const string radLabel31 = "437EB8DF-98FE-4324-9880-9DF8B864B18F";
                    public const string radLabel31_lc_it = "Smtp protocollo";
                    /// <summary>
                    /// The text contains single quotes around 'Non consegna' ("non-delivery"). In a
                    /// regular C# string literal these need no escaping; only a double quote would.
                    /// radLabel101 holds the same text.
                    /// </summary>
                    public const string radLabel124 = "DDB27950-B50D-4079-8F30-9F4223395487";
                    public const string radLabel124_lc_it = "Stringa specifica per 'Non consegna'";

                    public const string radLabel51 = "17B34BF5-C2B8-481E-B7EC-9FB218D44233";
                    public const string radLabel51_lc_it = "Nome";

                    public const string radLabel33 = "3547F06E-B948-47FD-88C9-A0C70F8B6BC7";
                    public const string radLabel33_lc_it = "Password ";

                    /// <summary>
                    /// "Titolo" ("title") is also the text of radLabel56 and radLabel84. "Cod.
                    /// EORI" appears three times, under radLabel83, radLabel94 and radLabel57.
                    /// </summary>
                    public const string radLabel95 = "7ABAA178-CEE2-49DE-9281-A3AEB629B78C";
                    public const string radLabel95_lc_it = "Titolo";

                    public const string radLabel116 = "D7B76B69-DBE2-4CE9-9D99-A56FA65868B9";
                    public const string radLabel116_lc_it = "E-mail SDI";
                    public const string radLabel93 = "28F23E16-C795-48A1-BA39-A5F8C1266A85";
                    public const string radLabel93_lc_it = "E-mail azienda";

                    public const string radGroupBox15 = "E622ED72-810F-4AAA-8479-A67EE2AB4B60";
                    public const string radGroupBox15_lc_it = "Parametri ricezione";
                    public const string lblAutorizedSigned_Sesso = "9422BF69-0E64-47CA-AAEC-A81B768BBA43";
                    public const string lblAutorizedSigned_Sesso_lc_it = "Sesso";
                    public const string radLabel9 = "0493DB8F-45CA-422B-A455-A8C1F36AB787";
                    public const string radLabel9_lc_it = "Data nascita";
                    public const string radLabel121 = "E3A9E569-0F0F-4964-9361-AADB8D0FCCA9";
                    public const string radLabel121_lc_it = "Password";

                    public const string radLabel23 = "57485110-4212-4F1F-93A2-AB0BE3BB390D";
                    public const string radLabel23_lc_it = "Cognome";
                    public const string lblAutorizedSigned_CodFiscale = "EE77A89A-0772-4E6F-8A0F-AB29AADB452F";
                    public const string lblAutorizedSigned_CodFiscale_lc_it = "Codice fiscale";
                    public const string radLabel22 = "CDFC6C41-7D66-4851-B7CB-AB9FE4D727EF";
                    public const string radLabel22_lc_it = "Nome";
                    public const string gbParametriRicezione = "4F86EE6D-A32A-4E7D-8D80-ACEB17F3C6CE";
                    public const string gbParametriRicezione_lc_it = "Parametri ricezione";
                    public const string DocEasy = "A988399C-07BC-46F5-B502-AE2AAF17D622";
                    public const string DocEasy_lc_it = "Configurazione DocEasy";

                    public const string radLabel80 = "EB001FC4-4D60-42C6-B63A-AEF11689F801";
                    public const string radLabel80_lc_it = "Fax";
                    public const string radLabel119 = "C847F73F-B29D-40B1-9140-B03150E19E8F";
                    public const string radLabel119_lc_it = "Password azienda";

                    public const string radLabel26 = "821DBDB1-45E9-4E2C-AE46-B12DAD72E327";
                    public const string radLabel26_lc_it = "Num. Civico";

                    public const string radLabel100 = "461DE520-5259-4151-8621-B2534881F2CE";
                    public const string radLabel100_lc_it = "Partita IVA";
                    public const string radLabel123 = "DD3D9147-728D-4C24-9331-B46FC6274134";
                    public const string radLabel123_lc_it = "Mailbox Archivio";
                    public const string radLabel87 = "C2C7D724-33C3-46B6-94A3-B5BDDAB019C9";
                    public const string radLabel87_lc_it = "Codice Fiscale";
                    public const string radPageViewPage3 = "DAFD323F-9D2F-402C-92D0-BAD9C13F902B";
                    public const string radPageViewPage3_lc_it = "Dati trasmissione";
                    public const string radPageFE_Trasmittente = "51E53EB1-641F-436F-8C9F-BCA88BB95F57";
                    public const string radPageFE_Trasmittente_lc_it = "FE Trasmittente";
                    public const string radLabel91 = "EDEA4498-EC26-44E0-A825-BD4BAA036BBE";
                    public const string radLabel91_lc_it = "Imap server";

                    /// <summary>
                    /// The group captions "Persona giuridica", "Dati generali" ("general data") and
                    /// "Persona fisica" under gbAutorizedSigned_ sit alongside the
                    /// lblAutorizedSigned_ labels. The constant names show this grouping, but the
                    /// texts do not.
                    /// </summary>
                    public const string radGroupBox3 = "B417DB58-B916-4783-B9B1-BE43F5734430";
                    public const string radGroupBox3_lc_it = "Parametri";
                    public const string gbAutorizedSigned_PersonaGiuridica = "D3536198-8DD2-4AE9-8FD0-BF25A9E8542C";
                    public const string gbAutorizedSigned_PersonaGiuridica_lc_it = "Persona giuridica";
                    public const string gbAutorizedSigned_DatiGenerali = "1DD53D9B-C999-4DB8-A389-BF5E24899B0F";
                    public const string gbAutorizedSigned_DatiGenerali_lc_it = "Dati generali";
                    public const string radLabel36 = "19023828-124B-4FBD-A254-BF6258E7A26F";
                    public const string radLabel36_lc_it = "Data impegno";

                    public const string radGroupBox11 = "F0C78DFB-AEE4-4A1E-BFD8-C0CA9B529891";
                    public const string radGroupBox11_lc_it = "Parametri invio";
                    public const string radLabel94 = "DAB6D0B5-A792-4C8C-BE2B-C1B9972D5852";
                    public const string radLabel94_lc_it = "Cod. EORI";
                    public const string lblAutorizedSigned_Cognome = "CC8C302D-03BB-41CE-BD5F-C20C45B52E95";
                    public const string lblAutorizedSigned_Cognome_lc_it = "Cognome";
                    public const string radPageNSO_Cartelle = "34986712-E3EB-4782-BC64-C29A6178B345";
                    public const string radPageNSO_Cartelle_lc_it = "NSO configurazione Cartelle";
                    /// <summary>
                    /// "Autorizzato a firmare" means "authorized to sign". It is the page caption
                    /// for the lblAutorizedSigned_ and gbAutorizedSigned_ entries.
                    /// </summary>
                    public const string radPageAuthSigned = "F3515C03-A212-4EB7-8361-C313258FE579";
                    public const string radPageAuthSigned_lc_it = "Autorizzato a firmare";
                    public const string lblApiKey = "8588B439-774C-4A2B-9DFA-C31899F5D408";
                    public const string lblApiKey_lc_it = "Api Key";
                    /// <summary>
                    /// The text includes an example in brackets, "(es. Inbox)". radLabel108 holds
                    /// the same text.
                    /// </summary>
                    public const string radLabel43 = "396C07FD-2C32-442A-93F3-C34CF016B4FC";
                    public const string radLabel43_lc_it = "Mailbox (es. Inbox)";
                    public const string radLabel114_Arancia = "8C119700-E78B-4589-90AC-C42BFEFEE0F6";
                    public const string radLabel114_Arancia_lc_it = "Codice Fiscale";
                    public const string radLabel72 = "0A0BC4BA-780F-46C9-BD15-C48960F253D1";
                    public const string radLabel72_lc_it = "CAP";
                    public const string radLabel6 = "E8E2664B-1D59-44F5-887F-C519BFB11F84";
                    public const string radLabel6_lc_it = "Sesso";

                    public const string radGroupBox5 = "EA021A34-F6A2-489B-BD21-C534EC6B7581";
                    public const string radGroupBox5_lc_it = "Parametri intermediario";
                    public const string chkFE_Cedente_Contatti_Presente = "15B1528C-D284-455A-BE8B-C8C0400C51D9";
                    public const string chkFE_Cedente_Contatti_Presente_lc_it = "Contatti presente";

                    public const string radgbResConPersonaFisica = "C47D7F6D-9C68-47C6-9561-C9AB8323191C";
                    public const string radgbResConPersonaFisica_lc_it = "Persona fisica";
                    public const string radLabel73 = "DF0628DF-A15F-49EF-8650-CA37E34E10A8";
                    public const string radLabel73_lc_it = "Comune";

                    public const string radgbTitPersonaGiuridica = "2B9ED564-4157-49D4-B32E-CA91E2160209";
                    public const string radgbTitPersonaGiuridica_lc_it = "Persona giuridica";

                    public const string radLabel64 = "9544D82A-FE40-4F1D-B19E-CADEC0F740E1";
                    public const string radLabel64_lc_it = "Numero civico";

                    public const string radLabel17 = "99C868AE-7B46-4FFE-B139-D024302D2191";
                    public const string radLabel17_lc_it = "Codice Fiscale/P. IVA";

                    /// <summary>
                    /// "Associazione delegati" means "delegates association". It is the caption of
                    /// the last of the generically named radPageViewPage constants.
                    /// </summary>
                    public const string radPageViewPage5 = "893A5071-258D-48BC-B152-D09D53AD5ED2";
                    public const string radPageViewPage5_lc_it = "Associazione delegati";
                    public const string radLabel57 = "3E96438F-9652-4E2D-BC9D-D0F303E093CC";
                    public const string radLabel57_lc_it = "Cod. EORI";
                    public const string radLabel108 = "62674032-6466-420A-9DEA-D1AEF1D7BF5F";
                    public const string radLabel108_lc_it = "Mailbox (es. Inbox)";
                    public const string radLabel19 = "CE6716DB-E4BC-4F8C-B452-D603B250B7D8";
                    public const string radLabel19_lc_it = "Provincia";
                    public const string lblAutorizedSigned_DomFisc_Provincia = "2B57F7C6-5640-4C5F-A350-D6D72BD09BCA";
                    public const string lblAutorizedSigned_DomFisc_Provincia_lc_it = "Provincia";

                    public const string radLabel84 = "21C05E69-0770-40E4-9282-D85438204489";
                    public const string radLabel84_lc_it = "Titolo";

                    public const string chkProviderInvio = "ED74A06D-B6D8-40FC-BF41-D995C584D101";
                    public const string chkProviderInvio_lc_it = "Provider attivo";

                    public const string radLabel25 = "F20C5EB0-FF63-4DD3-BBBC-DA11799E5A97";
                    public const string radLabel25_lc_it = "CAP";

                    public const string radLabel58 = "8B53370C-308D-4828-8308-DA1D6993763E";
                    public const string radLabel58_lc_it = "Indirizzo";
                    public const string radLabel46 = "7129EEBC-81BF-40E1-86F7-DBD38CF6A24D";
                    public const string radLabel46_lc_it = "Imap server";
                    public const string lblCodice = "0D4B3148-45A0-42A6-BC5F-DD9A1E5FDB21";
                    public const string lblCodice_lc_it = "Codice";

                    public const string radLabel42 = "B06A4EB4-4148-4BB8-9521-DDC303126943";
                    public const string radLabel42_lc_it = "Num. Civico";

                    public const string radLabel37 = "EF9DBDA4-6814-4019-8431-DDF04AE23B0E";
                    public const string radLabel37_lc_it = "Num. iscrizione";
                    public const string radLabel112 = "8549BB33-372D-4AB3-B9B1-DEF13BF87837";
                    public const string radLabel112_lc_it = "Nome";
                    public const string radLabel86 = "5EF8B820-7EBF-403F-AF26-E2589CEF6462";
                    public const string radLabel86_lc_it = "Partita IVA";
                    /// <summary>
                    /// rdpPanelConfigurazioneProvider starts with rdp rather than radPage. Its
                    /// text, "FE configurazione Provider", still follows the same "FE
                    /// configurazione …" wording as the page captions.
                    /// </summary>
                    public const string rdpPanelConfigurazioneProvider = "179FEF21-B137-4A2B-AE56-E3B798272F76";
                    public const string rdpPanelConfigurazioneProvider_lc_it = "FE configurazione Provider";
                    public const string radLabel101 = "C80C0B2D-E04B-477D-A32A-E3F32B75BF18";
                    public const string radLabel101_lc_it = "Stringa specifica per 'Non consegna'";

                    public const string radLabel20 = "0E2C2634-FC93-4351-9F9E-E41549AAA226";
                    public const string radLabel20_lc_it = "Comune/Stato nascita";

                    public const string radgbTitPersonaFisica = "64E7AECD-465C-41D1-A911-E456D7C09A12";
                    public const string radgbTitPersonaFisica_lc_it = "Persona fisica";

                    public const string radLabel30 = "14C6C315-4EA5-45A8-BCF1-E5005B420575";
                    public const string radLabel30_lc_it = "CAP";
                    public const string lblAutorizedSigned_DataNascita = "A3BFD12B-9685-4253-95C8-EABE0B9ED566";
                    public const string lblAutorizedSigned_DataNascita_lc_it = "Data nascita";

                    public const string radLabel29 = "85EA6807-CF69-45C2-8BA2-EC0E5080CD52";
                    public const string radLabel29_lc_it = "Comune/Stato";

                    public const string radLabel110 = "048087E0-304B-4B2D-BDD0-ECA3337BD5A9";
                    public const string radLabel110_lc_it = "Smtp protocollo";
                    public const string radLabel38 = "3B4B2A8F-55B5-4C78-8B46-ECF2CE58A9CA";
                    /// <summary>
                    /// "Impegno trasmissione" ("transmission commitment") sits with radLabel36
                    /// "Data impegno" ("commitment date"). The two texts share the word "impegno".
                    /// </summary>
                    public const string radLabel38_lc_it = "Impegno trasmissione";
                    public const string radLabel92 = "5DDC0AAC-ADC7-4F3B-81E4-F09D5DC2BC22";
                    public const string radLabel92_lc_it = "Dimensione max fattura (bytes)";

                    public const string lblAutorizedSigned_Provincia = "911B998D-2C97-4443-9771-F201BFC02963";
                    public const string lblAutorizedSigned_Provincia_lc_it = "Provincia";

                    public const string radLabel79 = "AA3A22DD-EED7-41CB-9001-F35CD3922E8F";
                    public const string radLabel79_lc_it = "Stato liquidazione";
                    public const string radLabel44 = "6CAA801A-726D-47D0-B321-F43FB2F1B5EE";
                    public const string radLabel44_lc_it = "E-mail";

                    public const string radLabel15 = "E3AE974B-E7A6-44FC-9AC2-F5F252AD55FF";
                    public const string radLabel15_lc_it = "CAP";

                    /// <summary>
                    /// FormText has no control prefix. It pairs a key with "Configurazione ditta"
                    /// ("company configuration").
                    /// </summary>
                    public const string FormText = "D71B77D7-E478-4629-AE46-F6A3C0F7D3B7";
                    public const string FormText_lc_it = "Configurazione ditta";

                    public const string radLabel63 = "8E71EFE0-4C4D-4BF2-9E2C-F7EB395B2328";
                    public const string radLabel63_lc_it = "Indirizzo";
                    public const string radLabel104 = "796BAC16-A457-4B89-95C5-FAFCB1D3C59C";
                    public const string radLabel104_lc_it = "Password azienda";
                    /// <summary>
                    /// This is the last member of the lblAutorizedSigned_DomFisc_ family. Like
                    /// every pair here, its key constant and its _lc_it text must be added or
                    /// removed together, so that the suffix rule keeps working for every name.
                    /// </summary>
                    public const string lblAutorizedSigned_DomFisc_FrazVia = "7CC35129-91B0-4D15-8AF3-FEDF93B90369";
                    public const string lblAutorizedSigned_DomFisc_FrazVia_lc_it = "Frazione/Via";
                }
            }
        }
    }
}
