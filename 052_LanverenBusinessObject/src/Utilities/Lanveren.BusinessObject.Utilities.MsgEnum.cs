#pragma warning disable 1591

namespace Lanveren.BusinessObject.Utilities {
    
    
    public partial class MsgEnum {
        
        public partial class Visualizzatore {
            
            public partial class frm_Visualizzatore {
                
                /// <summary>
                /// Holds the key and text pairs for the archiving form: its title variants
                /// (Titolo_*), FormText, buttons, check boxes, tree and list captions. In this
                /// class the pairs are declared in ascending order of the last hyphen group of the
                /// key. That order has no effect on the compiler, since const fields are
                /// independent, so a new pair can go anywhere, but keeping each key next to its
                /// _lc_it twin keeps the pairing visible.
                /// </summary>
                public class Label {
                    
                    /// <summary>
                    /// A const string is embedded at build time into every assembly that references
                    /// it. Changing this key, or any value in the file, reaches other assemblies
                    /// only after they are rebuilt; until then they keep the old value.
                    /// </summary>
                    public const string btnInfoMultifile = "726EFD01-C244-4BBC-A0E7-00E1CF4B3BEE";

                    public const string btnInfoMultifile_lc_it = "Multi file";

                    /// <summary>
                    /// Titolo_Nuovo_lc_it and btnInserimento_lc_it both read "Nuovo" but are
                    /// separate constants under different keys, so editing one text leaves the
                    /// other unchanged.
                    /// </summary>
                    public const string Titolo_Nuovo = "5C198E6A-7385-4694-AF59-03F7E9B2923D";

                    public const string Titolo_Nuovo_lc_it = "Nuovo";

                    public const string btnFirmaDigitalmenteFileCorrente = "B1F33ACE-636C-4E7E-A569-057F89EB39C6";

                    public const string btnFirmaDigitalmenteFileCorrente_lc_it = "Firma digitalmente il file corrente";

                    public const string rdmnuFile = "16EE15CC-32A6-43E0-9D19-0C8B0D737A47";

                    public const string rdmnuFile_lc_it = "File";

                    public const string btnSfogliaFile = "D2F0A68B-CFC9-474C-A77A-1114D78A952A";

                    public const string btnSfogliaFile_lc_it = "Seleziona nuovo file";

                    public const string btnInserimento = "B1D7A07B-8435-40CA-AD40-114A79CFC1C7";

                    public const string btnInserimento_lc_it = "Nuovo";

                    public const string btnTogliDaFascicolo = "F10DABF6-5191-4DEA-BB2C-13598600B1ED";

                    public const string btnTogliDaFascicolo_lc_it = "Rimuovi da fascicolo";

                    /// <summary>
                    /// FormText is the form's caption pair. The same member name appears in most
                    /// Label classes in this file, so the enclosing class path is what tells them
                    /// apart.
                    /// </summary>
                    public const string FormText = "C8A92B73-80BF-47C2-9D1F-17FA88DE1BD2";

                    public const string FormText_lc_it = "Archiviazione documenti";

                    /// <summary>
                    /// Titolo_Modifica and btnEntraInModifica share the text "Modifica" but carry
                    /// different keys. A title and a button caption can therefore change
                    /// independently.
                    /// </summary>
                    public const string Titolo_Modifica = "FE6CAC46-4E8D-462E-A2B6-191A3FB9976F";

                    public const string Titolo_Modifica_lc_it = "Modifica";

                    public const string Titolo_Lotti = "72B127FA-C642-46D9-9A64-19C423C1B582";

                    public const string Titolo_Lotti_lc_it = "Ricerca lotti";

                    public const string btnAggiornaAttributixNotificheFEPassive = "25F75D67-C6B4-4831-B264-1ACF26F4CA2A";

                    public const string btnAggiornaAttributixNotificheFEPassive_lc_it = "Aggiorna attributi notifiche fatt elettr.";

                    /// <summary>
                    /// This button's text is the two-letter "FS". Its longer description lives in
                    /// the separate btnfiltraStessaEmail_ToolTipText pair, declared further down
                    /// because of the key ordering.
                    /// </summary>
                    public const string btnfiltraStessaEmail = "6A468838-D620-4929-AF79-1BD833B18D82";

                    public const string btnfiltraStessaEmail_lc_it = "FS";

                    /// <summary>
                    /// The short text "AL" pairs with btnVisualizzaAllegati_FE_ToolTipText, which
                    /// spells out the action. Tooltip and caption are distinct constants, each with
                    /// its own key.
                    /// </summary>
                    public const string btnVisualizzaAllegati_FE = "DD774676-2E7E-44FE-833F-1DD72BC72AA8";

                    public const string btnVisualizzaAllegati_FE_lc_it = "AL";

                    /// <summary>
                    /// This is the tooltip pair for btnDocumentiInVisione, whose caption "DV" is
                    /// declared later. The key ordering, not the control grouping, puts the tooltip
                    /// first.
                    /// </summary>
                    public const string btnDocumentiInVisione_ToolTipText = "117743FF-56F1-4780-843B-21386BD8C556";

                    public const string btnDocumentiInVisione_ToolTipText_lc_it = "Documenti in visione";

                    public const string btnOpen = "048F72A6-C332-4214-A1EC-22286EAE78A4";

                    public const string btnOpen_lc_it = "Seleziona nuova cartella";

                    public const string btnEntraInModifica = "728723BD-F3A5-455A-B8B0-2876D748E420";

                    public const string btnEntraInModifica_lc_it = "Modifica";

                    public const string twCategoria = "45B52227-19E8-4FE7-94FD-2AC1523F5013";

                    public const string twCategoria_lc_it = "Seleziona una categoria...";

                    public const string btnAssociazioneMultipla = "3DA61385-3300-40C8-9DCB-302381134728";

                    public const string btnAssociazioneMultipla_lc_it = "Associazione multipla";

                    /// <summary>
                    /// cmbtnCheckIn_Next and cmbtnCheckIn further down are two separate pairs with
                    /// different texts, one keeping the file open and one archiving the extracted
                    /// file. They are not variants of one value.
                    /// </summary>
                    public const string cmbtnCheckIn_Next = "EFC28249-BB60-4AD4-A1D3-3A1441B58EA0";

                    public const string cmbtnCheckIn_Next_lc_it = "Mantieni il file aperto e continua";

                    public const string chkSalvaCartellaIntera = "1C3EEA20-C3F7-406E-A573-3E45F5FFB34A";

                    public const string chkSalvaCartellaIntera_lc_it = "Salva intera cartella";

                    /// <summary>
                    /// This is the tooltip text for btnInLotto, whose caption is the two-letter
                    /// "IL". The suffix _ToolTipText sits before _lc_it, so the text constant's
                    /// name is the tooltip name plus _lc_it.
                    /// </summary>
                    public const string btnInLotto_ToolTipText = "389CD9ED-1051-49E7-B8F1-3E8441CD51AB";

                    public const string btnInLotto_ToolTipText_lc_it = "Documento in lotto";

                    public const string Titolo_Fascicolo = "6BD73613-5FAE-4AC5-9085-4140DABCBA81";

                    public const string Titolo_Fascicolo_lc_it = "Fascicolo";

                    /// <summary>
                    /// NullText holds the placeholder wording "min 3 caratteri". Nothing in this
                    /// file enforces a three-character minimum; the number exists only inside the
                    /// text.
                    /// </summary>
                    public const string txtFilterListView_NullText = "A88293D9-470C-46F5-B02A-41D5DD83B87C";

                    public const string txtFilterListView_NullText_lc_it = "min 3 caratteri";

                    public const string btnElimina = "EF36CAA9-9B88-4191-92CE-507672B3D9BA";

                    public const string btnElimina_lc_it = "Elimina";

                    public const string twDocumentiCaricare = "11D0AF1A-CCD4-429E-911C-5750AC80E858";

                    public const string twDocumentiCaricare_lc_it = "Documenti da archiviare...";

                    public const string btnVisualizzaAssociazioneMultipla = "9A784825-BF74-4E4C-B0ED-5E76E30CD7A1";

                    public const string btnVisualizzaAssociazioneMultipla_lc_it = "Visualizza associazione multipla";

                    public const string btnAggiornaAttributiFeXml = "1879B657-C1BD-4D71-806E-62CADCCD4960";

                    public const string btnAggiornaAttributiFeXml_lc_it = "Aggiorna attributi da fe xml";

                    public const string cmbtnCheckIn = "80C02ADE-87A5-4007-95C3-645CE349D24C";

                    public const string cmbtnCheckIn_lc_it = "Archivia il file estratto";

                    public const string btnAssociaFileCorrenteaLotto = "14CA9C5F-E0A9-497C-8444-65F4EDEC0903";

                    public const string btnAssociaFileCorrenteaLotto_lc_it = "Aggiungi il file corrente al lotto";

                    /// <summary>
                    /// This is the tooltip pair for IconaDocStatoLock, whose own text is "LK". It
                    /// follows the same short-caption-plus-tooltip pattern as the two-letter
                    /// buttons.
                    /// </summary>
                    public const string IconaDocStatoLock_ToolTipText = "6F7B3F2B-9D2C-4619-9EC7-68ED57D110A7";

                    public const string IconaDocStatoLock_ToolTipText_lc_it = "File bloccato da altro utente";

                    /// <summary>
                    /// The names btnIfoFileFirmato and btnIfoFileFE, further down, are spelled this
                    /// way in the code. Callers must use them exactly as declared.
                    /// </summary>
                    public const string btnIfoFileFirmato = "F6949E52-563C-490B-B738-729A3D4BCFBB";

                    public const string btnIfoFileFirmato_lc_it = "File firmato";

                    public const string btnExportAll = "E564005B-F0C4-48A4-94CD-748AD14A63E8";

                    public const string btnExportAll_lc_it = "Esporta pacchetto";

                    public const string btnVisualizzaAllegati_FE_ToolTipText = "405875DE-2ABE-40D2-8CC1-757B2C05ED29";

                    public const string btnVisualizzaAllegati_FE_ToolTipText_lc_it = "Visualizza allegati Fattura Elettronica Passiva";

                    public const string btnRimuoviFileDaLotto = "EBC67650-0102-4C29-A659-7D72787A2346";

                    public const string btnRimuoviFileDaLotto_lc_it = "Elimina il file corrente da lotto";

                    public const string IconaDocStatoLock = "3F8E04DC-9B21-4F46-B685-7ED3B010C07C";

                    public const string IconaDocStatoLock_lc_it = "LK";

                    public const string cmbCambiaCategoria = "D1D43B8E-AA13-4855-90CB-7FFB055A442B";

                    public const string cmbCambiaCategoria_lc_it = "Selezionare una categoria";

                    public const string btnInLotto = "DF905469-7BED-4531-9947-803EFC5FACCF";

                    public const string btnInLotto_lc_it = "IL";

                    /// <summary>
                    /// btnAnnullaFiltri here and btnAnnullaFiltro in frmFiltroDinamico both read
                    /// "Rimuovi filtri". They differ in name, plural against singular, and in key,
                    /// so they are distinct constants.
                    /// </summary>
                    public const string btnAnnullaFiltri = "B72BF136-BF83-4305-997E-836FE9A43328";

                    public const string btnAnnullaFiltri_lc_it = "Rimuovi filtri";

                    /// <summary>
                    /// Caption "IP" for this button; its descriptive tooltip is the
                    /// btnProtocolloImp_ToolTipText pair near the end of the class.
                    /// </summary>
                    public const string btnProtocolloImp = "942BFB4C-6FA6-4ADA-8E45-83C878765EB8";

                    public const string btnProtocolloImp_lc_it = "IP";

                    public const string btnIfoFileFE = "10C4C48B-21E8-4BD1-8CCB-860E2350F00A";

                    public const string btnIfoFileFE_lc_it = "Da fatt elettr";

                    public const string cmbtnUndocheckout = "496F826E-5723-48AB-8908-88F232F04A33";

                    public const string cmbtnUndocheckout_lc_it = "Annulla estrazione del file";

                    public const string btnFascicola = "A6CD849F-7072-4C95-920A-972F504B60C7";

                    public const string btnFascicola_lc_it = "Fascicola";

                    public const string chkMantieniFile = "E55D8CA0-686C-484E-939F-A0CB9AD7E7A2";

                    public const string chkMantieniFile_lc_it = "Mantieni file origine";

                    public const string btnCancellaFileFirmato = "16B7F81B-8A8A-4CC1-8F5E-A1D79020FAA7";

                    public const string btnCancellaFileFirmato_lc_it = "Elimina il file firmato e archiviato";

                    /// <summary>
                    /// Tooltip pair for btnRiepilogo, whose caption further down is "IF".
                    /// </summary>
                    public const string btnRiepilogo_ToolTipText = "BA994250-D141-4FE4-8504-A22C5AAA366F";

                    public const string btnRiepilogo_ToolTipText_lc_it = "Informazioni";

                    public const string btnDocumentiInVisione = "E121ED99-A89F-4AE4-A046-B0D03C4F30E5";

                    public const string btnDocumentiInVisione_lc_it = "DV";

                    public const string btnEliminaFilesDaLotto = "6E818A25-F84D-4CCC-A20F-BA8D30F8591D";

                    public const string btnEliminaFilesDaLotto_lc_it = "Elimina i files selezionati da lotto";

                    public const string btnRiepilogo = "54C1E5C0-3AB7-4CB1-8ADD-C82CB68629F7";

                    public const string btnRiepilogo_lc_it = "IF";

                    /// <summary>
                    /// Tooltip pair for btnValorizzaAttributi_FE, whose caption is the short "AF".
                    /// </summary>
                    public const string btnValorizzaAttributi_FE_ToolTipText = "9EE4A77E-F3F7-4686-AD6A-C98490C70F75";

                    public const string btnValorizzaAttributi_FE_ToolTipText_lc_it = "Valorizza attributi fattura elettronica";

                    public const string Titolo_Ricerca = "893CA7F0-4D05-42CF-945C-CC450A08DDC3";

                    public const string Titolo_Ricerca_lc_it = "Ricerca";

                    public const string Titolo_Sdk = "3981269D-724F-4842-841C-CD70B451F8A0";

                    public const string Titolo_Sdk_lc_it = "SDK";

                    public const string btnRicaricaFiles = "C9454AC5-EC4B-482E-BA82-CFC257D71F18";

                    public const string btnRicaricaFiles_lc_it = "Aggiorna lista file locali";

                    public const string btnfiltraStessaEmail_ToolTipText = "71207B8C-FCFD-4CAA-AF93-D131615D2C04";

                    public const string btnfiltraStessaEmail_ToolTipText_lc_it = "Filtra documenti per stessa e-mail";

                    public const string btnDuplica = "578198DD-2A5D-4724-8B9D-D4A9DB7EB1B7";

                    public const string btnDuplica_lc_it = "Duplica il documento";

                    public const string lblCerca = "8611DCAF-0211-482A-AD87-D4E1CC0F466A";

                    public const string lblCerca_lc_it = "Cerca";

                    public const string btnAggiornaAttributi = "2DBD2BD8-BB9A-4C70-9E98-DB2335A880D9";

                    public const string btnAggiornaAttributi_lc_it = "Aggiorna attributi da integrazione";

                    public const string btnValorizzaAttributi_FE = "ED5B9E30-A608-4504-9C6F-E00181ABA974";

                    public const string btnValorizzaAttributi_FE_lc_it = "AF";

                    public const string btnFascicolaAll = "608DB055-B341-47BA-BD4F-E09705986229";

                    public const string btnFascicolaAll_lc_it = "Fascicola tutti";

                    public const string chkBloccaCategoria = "E734AFB5-B1F1-4A9E-8CF1-E11406A0FF4F";

                    public const string chkBloccaCategoria_lc_it = "Blocca categoria";

                    /// <summary>
                    /// Tooltip pair for btnProtocollo1, whose caption is "PR". The same
                    /// two-letter-caption-plus-tooltip pattern recurs for IL, DV, AL, AF, FS, IF
                    /// and IP in this class.
                    /// </summary>
                    public const string btnProtocollo1_ToolTipText = "359C733A-D59E-4FDF-8B00-E82600F8CE74";

                    public const string btnProtocollo1_ToolTipText_lc_it = "Gestione del protocollo";

                    public const string Titolo_Inserimento = "5392522F-8ED8-4A05-BA7A-EA41FEA23F28";

                    public const string Titolo_Inserimento_lc_it = "Inserimento";

                    public const string btnProtocollo1 = "6A898914-A9B6-4C86-B730-EC7A21EEEA8A";

                    public const string btnProtocollo1_lc_it = "PR";

                    public const string Titolo_Indicizzazione = "7F5D927C-2107-40D6-B858-EF7B5007EFC5";

                    public const string Titolo_Indicizzazione_lc_it = "Archiviazione";

                    public const string btnProtocolloImp_ToolTipText = "B859FD71-865E-4834-BC73-F33FD6BACB31";

                    public const string btnProtocolloImp_ToolTipText_lc_it = "Impegno del protocollo";
                    
                    /// <summary>
                    /// Empty public constructor. C# does not allow a const member to be read
                    /// through an instance, so an instance of Label gives no access to these
                    /// values; they are read through the type name.
                    /// </summary>
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the zoom form: its caption and three sort-order labels numbered
            /// 1 to 3. They are declared in the order 3, caption, 2, 1, following the ascending
            /// last group of the key, not the numbering.
            /// </summary>
            public class frm_Zoom {
                
                /// <summary>
                /// Empty constructor. Label is a nested type, not a field, so constructing frm_Zoom
                /// creates no Label instance.
                /// </summary>
                public frm_Zoom() {
                }
                
                public class Label {
                    
                    public const string lblOrdinamento3 = "1EFAA6F8-55DA-4C77-AB8C-25F0ED0C7B0C";

                    public const string lblOrdinamento3_lc_it = "Ordinamento 3";

                    public const string FormText = "26BB17C9-C48C-4025-8C1A-45B3023FE0D2";

                    public const string FormText_lc_it = "Zoom";

                    public const string lblOrdinamento2 = "F238EE00-FB01-469E-9A9C-75CEFE665C38";

                    public const string lblOrdinamento2_lc_it = "Ordinamento 2";

                    public const string lblOrdinamento1 = "CF3F9749-7E32-477C-9709-E0769A7B8C9D";

                    public const string lblOrdinamento1_lc_it = "Ordinamento 1";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the filter dialog: selection buttons, reset and remove buttons,
            /// a table-loading button, and check boxes. The check boxes cover documents outside
            /// lots, signed documents, unsigned documents, automatic revisions and expired
            /// documents.
            /// </summary>
            public class frmFiltroDinamico {
                
                public frmFiltroDinamico() {
                }
                
                public class Label {

                    public const string btnSelezionaTutti = "C1019AEF-34C9-4605-9651-12E0448F3694";

                    public const string btnSelezionaTutti_lc_it = "Seleziona tutti";

                    public const string chkVisualizzaNoInLotto = "2FB3BD5C-07B3-4080-8B7B-381D99814204";

                    public const string chkVisualizzaNoInLotto_lc_it = "Visualizza documenti che non sono collegati a lotti";

                    public const string btnSeleziona = "3062EA47-7AB6-4D16-8A0A-3FA356C86387";

                    public const string btnSeleziona_lc_it = "Seleziona";

                    public const string btnRipristinaFiltri = "0DC771CB-ECCF-4071-A765-7C70121B67AA";

                    public const string btnRipristinaFiltri_lc_it = "Ripristina filtri";

                    /// <summary>
                    /// chkFiltraFileFirmati and chkFileNonFirmati further down hold opposite texts,
                    /// signed only against unsigned only. Their names do not follow a common
                    /// pattern, so match them by text, not by name.
                    /// </summary>
                    public const string chkFiltraFileFirmati = "059C8DD1-3366-46B5-9517-9B7E841A5053";

                    public const string chkFiltraFileFirmati_lc_it = "Visualizza solo documenti firmati";

                    public const string chkVisualizzaVersioni = "9E974293-0255-4082-A211-A1980D4A374E";

                    public const string chkVisualizzaVersioni_lc_it = "Visualizza revisioni automatiche";

                    public const string btnAlimentaTabelle = "B3BBFEDD-27CC-4338-AF38-A1EEA24BD8CD";

                    public const string btnAlimentaTabelle_lc_it = "Alimenta tabelle";

                    public const string chkVisualizzaScaduti = "4A5FA370-FCA1-4B21-BC52-AF1C51888E0C";

                    public const string chkVisualizzaScaduti_lc_it = "Visualizza documenti scaduti";

                    public const string FormText = "6DEE9E56-4CAF-427E-9E26-B39DB65E4CEE";

                    public const string FormText_lc_it = "Filtro";

                    public const string btnAnnullaFiltro = "A02F2F10-F3B9-4296-83B6-D0BA8CDEB664";

                    public const string btnAnnullaFiltro_lc_it = "Rimuovi filtri";

                    public const string chkFileNonFirmati = "1D082C06-4DBD-4E73-99F8-D3C7688F0E92";

                    public const string chkFileNonFirmati_lc_it = "Visualizza solo documenti non firmati";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the page-choice form: three option texts (first page, last page,
            /// insert after a page), a confirm button and the caption.
            /// </summary>
            public class frmSelezionaPagina {
                
                public frmSelezionaPagina() {
                }
                
                public class Label {
                    
                    public const string optprimaPagina = "04E67A37-3BFB-4AF3-A4AF-0DA2FD869FBF";

                    public const string optprimaPagina_lc_it = "Prima pagina";

                    public const string optUltimapagina = "D902B11F-D869-472E-9DF2-1649C597AD34";

                    public const string optUltimapagina_lc_it = "Ultima Pagina";

                    /// <summary>
                    /// btnConferma here and btnConferma in FrmWF_ConfermaAttivita share the text
                    /// "Conferma" under different keys.
                    /// </summary>
                    public const string btnConferma = "DDF1A159-44EF-4CBB-A94B-3F07FFB7FC7B";

                    public const string btnConferma_lc_it = "Conferma";

                    public const string optPaginaDopo = "044B2070-B738-4D22-98C0-912AD0F4AF54";

                    public const string optPaginaDopo_lc_it = "Inserire dopo pagina";

                    public const string FormText = "79A28F88-6A6F-438C-8632-DE48F619D515";

                    public const string FormText_lc_it = "Seleziona pagina";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds two caption pairs for a document control, one for system attributes and one
            /// for document attributes.
            /// </summary>
            public class UserControlDocumento {
                
                public UserControlDocumento() {
                }
                
                public class Label {
                    
                    public const string viewSistema = "55174F9E-7F89-4297-BC9D-9721D8EA8E93";

                    public const string viewSistema_lc_it = "Attributi di sistema";

                    public const string viewDocumento = "3F4FD827-F845-493E-BF37-FBC171FBC54E";

                    public const string viewDocumento_lc_it = "Attributi documento";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the texts for a viewer toolbar: zoom in and out, fit to screen, width or
            /// height, real size, rotate left and right, page navigation, page add, delete and
            /// move, print, export, open with the default program, and delete file.
            /// </summary>
            public class UserControlViewer_Base {
                
                public UserControlViewer_Base() {
                }
                
                public class Label {
                    
                    public const string btnZoomMeno = "52336170-3AB8-47F8-880A-1223B432BD5B";

                    public const string btnZoomMeno_lc_it = "Diminuisci ingrandimento";

                    /// <summary>
                    /// btnSpostaPagina and btnSpostaPaginaCorrente further down are separate pairs
                    /// whose texts differ only by "corrente". Both exist side by side under
                    /// different keys.
                    /// </summary>
                    public const string btnSpostaPagina = "5F4A25F4-2834-4C70-8680-142AC12B8694";

                    public const string btnSpostaPagina_lc_it = "Sposta la pagina";

                    public const string btnPrimaPagina = "19A760C3-E4BC-4006-A66D-16CB32FD4936";

                    public const string btnPrimaPagina_lc_it = "Vai alla prima pagina";

                    public const string btnPaginaPrecedente = "D05C9D26-874D-4259-8CEA-18D770AF3549";

                    public const string btnPaginaPrecedente_lc_it = "Vai a pagina precedente";

                    public const string btnAdattaSchermoLarghezza = "2DEC2D39-1F4D-4D61-AA36-2A4D488BCEA6";

                    public const string btnAdattaSchermoLarghezza_lc_it = "Adatta immagine in larghezza";

                    public const string btnRuotaSx = "1B8DA258-E63B-44FD-A252-2E50F97C2AF4";

                    public const string btnRuotaSx_lc_it = "Ruota a sinistra";

                    public const string btnEsportaFile = "DDB1390A-C161-4B18-9E56-331545363E22";

                    public const string btnEsportaFile_lc_it = "Esporta il documento in locale";

                    public const string btnAdattaAltezza = "AB3465E2-0451-40FC-9EEF-3D0A2B18890D";

                    public const string btnAdattaAltezza_lc_it = "Adatta immagine in altezza";

                    public const string btnStampa = "283609B6-4658-4040-AC15-411D2185AB4E";

                    public const string btnStampa_lc_it = "Stampa...";

                    public const string btnZoomPiu = "9F40B684-C03B-4BF0-B318-41646B2AC50E";

                    public const string btnZoomPiu_lc_it = "Aumenta ingrandimento";

                    public const string btnSaltaPagina = "535C52DB-6466-4EF6-9C6F-42ABCA4E2BE9";

                    public const string btnSaltaPagina_lc_it = "Salta alla pagina";

                    public const string btnAdattaASchermo = "39FA9434-BADA-426A-8C9F-48D3AD8DB7CC";

                    public const string btnAdattaASchermo_lc_it = "Adatta immagine allo schermo";

                    public const string btnTipologiaVisualizzazione = "362E2295-4D34-4762-92ED-4EF7DCE1AE07";

                    public const string btnTipologiaVisualizzazione_lc_it = "Tipologia visualizzazione";

                    public const string btnInfoFile = "E5D59C1E-4BCF-4BDF-9C1C-6C60FB0031B0";

                    public const string btnInfoFile_lc_it = "Informazioni sul file";

                    public const string btnAggiungiPagine = "E98366CD-95C3-4051-93DE-7244291E1CAD";

                    public const string btnAggiungiPagine_lc_it = "Aggiungi pagine al documento";

                    public const string btnCancellaPagine = "B227A428-9486-4BC7-9014-76205AAEDA75";

                    public const string btnCancellaPagine_lc_it = "Elimina pagine dal documento";

                    /// <summary>
                    /// The text "nessun documento caricato" starts lower case, unlike most texts
                    /// here. The constant stores it exactly as it is shown.
                    /// </summary>
                    public const string imageInfoLabel = "9A17DD6F-CC2B-40E6-AA1F-7D4B1CD1F82E";

                    public const string imageInfoLabel_lc_it = "nessun documento caricato";

                    /// <summary>
                    /// txtTotalePagine and txtPage below hold the words "Totale pagine" and
                    /// "Pagina" only. Any page numbers shown next to them are not part of these
                    /// constants.
                    /// </summary>
                    public const string txtTotalePagine = "132B5759-BB1B-43C8-8DD8-8472DBCDBA28";

                    public const string txtTotalePagine_lc_it = "Totale pagine";

                    /// <summary>
                    /// The name btnDimesioneReale is spelled this way in the code and must be
                    /// referenced exactly as declared.
                    /// </summary>
                    public const string btnDimesioneReale = "487BDD6E-B7DF-4EF8-99BE-B7D873F4EED4";

                    public const string btnDimesioneReale_lc_it = "Dimensioni reali";

                    public const string btnProssimaPagina = "DCCAF441-36F4-40E7-9F50-C0F2A6E8E309";

                    public const string btnProssimaPagina_lc_it = "Vai alla prossima pagina";

                    public const string btnSpostaPaginaCorrente = "132267D6-A43A-4807-9D81-C1843DC582DA";

                    public const string btnSpostaPaginaCorrente_lc_it = "Sposta la pagina corrente";

                    public const string btnUltimaPagina = "44029F55-3295-43E5-894E-C3C5F26B4C1E";

                    public const string btnUltimaPagina_lc_it = "Vai ultima pagina";

                    public const string btnEliminaFile = "3D3A6BEC-6E63-4150-AA64-DDD9BE5C2CF5";

                    public const string btnEliminaFile_lc_it = "Elimina il file";

                    public const string linkDoc = "36B24594-01DC-417A-986A-DFF1DFAD4BAC";

                    public const string linkDoc_lc_it = "Collegamento al file";

                    public const string txtPage = "D8A6B3B7-E449-4487-A0E6-E0941AC3E873";

                    public const string txtPage_lc_it = "Pagina";

                    public const string btnApriPredefinito = "30F38A84-3A73-44C4-834D-EDE2EDBA7E2E";

                    public const string btnApriPredefinito_lc_it = "Apri il documento con il programma predefinito";

                    public const string btnRuotaDx = "65221F1A-9DC2-40DA-B55D-F334F1B2EAF2";

                    public const string btnRuotaDx_lc_it = "Ruota a destra";

                    public Label() {
                    }
                }
            }
        }
        
        /// <summary>
        /// VisualizzatoreLog sits beside Visualizzatore inside MsgEnum, not inside it, so its path
        /// is MsgEnum.VisualizzatoreLog.frmLogExport.Label.
        /// </summary>
        public class VisualizzatoreLog {
            
            public VisualizzatoreLog() {
            }
            
            public class frmLogExport {
                
                public frmLogExport() {
                }
                
                /// <summary>
                /// Holds the pairs for the log export form: its caption and labels for user,
                /// category, date and file number, plus two list item texts.
                /// </summary>
                public class Label {
                    
                    public const string FormText = "7C28934D-0BD6-44CE-A2B6-1802CC5DA7B4";

                    public const string FormText_lc_it = "Log export";

                    /// <summary>
                    /// radListDataItem4 and radListDataItem2 both hold the text "a" under different
                    /// keys. They are two separate constants, so changing one text does not touch
                    /// the other.
                    /// </summary>
                    public const string radListDataItem4 = "F6DC1077-0440-4387-BDFB-575E2FB4E23F";

                    public const string radListDataItem4_lc_it = "a";

                    public const string radLabel2 = "8E3FB7BF-5DF6-4C27-AF2F-5F0139BDD13C";

                    public const string radLabel2_lc_it = "Categoria";

                    public const string radLabel5 = "D1C99E9C-11E9-4E4F-BD0F-65CED14C959C";

                    public const string radLabel5_lc_it = "Data";

                    public const string radListDataItem2 = "D1A35E83-6E56-48A9-BEF1-6C3A8F5E8ACD";

                    public const string radListDataItem2_lc_it = "a";

                    public const string radLabel1 = "50727879-E654-4F97-8D1D-A80AA8144DB5";

                    public const string radLabel1_lc_it = "Utente";

                    public const string radLabel4 = "A0B135EF-A0EB-4177-BF19-AF95B67C9C67";

                    public const string radLabel4_lc_it = "Numero File";
                    
                    public Label() {
                    }
                }
            }
        }
        
        public partial class WorkFlow {
            
            /// <summary>
            /// Empty constructor. WorkFlow's members are nested classes, so an instance carries no
            /// state.
            /// </summary>
            public WorkFlow() {
            }
            
            /// <summary>
            /// Holds a single pair, the caption of the group permissions form for free tasks.
            /// </summary>
            public class Frm_WF_PermessiAttivitaGruppi {
                
                public Frm_WF_PermessiAttivitaGruppi() {
                }
                
                public class Label {
                    
                    public const string FormText = "AA784DAE-7F32-4B3A-8A58-7A0D260F0C88";

                    public const string FormText_lc_it = "Permessi task liberi - gruppi";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the form that starts a new flow: caption, field labels for
            /// activity, new flow, password and notes, a force-close check box, and a warning text.
            /// </summary>
            public class Frm_WF_SelezionaNuovoFlusso {
                
                public Frm_WF_SelezionaNuovoFlusso() {
                }
                
                public class Label {
                    
                    /// <summary>
                    /// radLabel3_lc_it holds only the word "Password" as a label text. The generic
                    /// radLabel names do not reveal the role, so match these constants by their
                    /// texts.
                    /// </summary>
                    public const string radLabel3 = "7AECC04D-33EE-4D9A-811B-2837951B2692";

                    public const string radLabel3_lc_it = "Password";

                    public const string lblGruppoDestinazione = "88D535A3-CED9-46B6-B7E1-3596FB0FA170";

                    public const string lblGruppoDestinazione_lc_it = "Nuovo flusso";

                    public const string radLabel4 = "8F04C878-317A-4929-810A-36E913938E2C";

                    public const string radLabel4_lc_it = "Note";

                    /// <summary>
                    /// This text warns that every open activity for the same flow and the same case
                    /// folder will be closed. It is only wording; the constant does not perform
                    /// that closing.
                    /// </summary>
                    public const string radLabel2 = "83498B56-8E10-45F7-A1F8-69F5929890D2";

                    public const string radLabel2_lc_it = "Attenzione tutte le attività aperte per lo stesso flusso per lo stesso fascicolo saranno chiuse";

                    /// <summary>
                    /// chForzaChiusura also appears in FrmWF_ConfermaAttivita with the same text
                    /// but a different key. Each path refers to its own constant.
                    /// </summary>
                    public const string chForzaChiusura = "FD9D1743-B451-4829-BB8E-C9A0732A8D22";

                    public const string chForzaChiusura_lc_it = "Forza chiusura";

                    public const string radLabel1 = "5376A3B0-F31D-4A57-896D-ED07AFFC803D";

                    public const string radLabel1_lc_it = "Attività";

                    public const string FormText = "4E54706C-645C-425A-AE41-FED021B7F911";

                    public const string FormText_lc_it = "Workflow seleziona nuovo flusso";
                    
                    public Label() {
                    }
                }
            }
            
            public class frmWF_AttivitaFascicolo {
                
                public frmWF_AttivitaFascicolo() {
                }
                
                public class Label {
                    
                    public const string FormText = "BA0B7B45-9933-425D-A281-4DEC15E625CA";

                    public const string FormText_lc_it = "Workflow attività fascicolo";

                    public const string radLabel2 = "7AEBD0F6-4A41-4FF4-A0A2-BA44B64A1EED";

                    public const string radLabel2_lc_it = "Fascicolo";

                    public const string radLabel1 = "2BA5B6B3-BD96-43E4-8918-EF6EDE8FFD5E";

                    public const string radLabel1_lc_it = "Flusso";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the activity confirmation form: a confirm button, password and
            /// notes labels, destination group label, and check boxes for updating the group,
            /// closing parallel activities and forcing closure.
            /// </summary>
            public class FrmWF_ConfermaAttivita {
                
                public FrmWF_ConfermaAttivita() {
                }
                
                public class Label {
                    
                    public const string chkAggiornaGruppo = "3B4D1934-CD17-4E49-8F9B-096F84FD1DE6";

                    public const string chkAggiornaGruppo_lc_it = "Aggiorna gruppo con valori del flusso";

                    public const string FormText = "ECB9D6AD-1496-4A36-8EC9-3F3E39A0938E";

                    public const string FormText_lc_it = "Conferma attività";

                    public const string radLabel1 = "629C62B5-FFB0-490E-AC4F-5074814F70C0";

                    public const string radLabel1_lc_it = "Password";

                    public const string btnConferma = "F72019ED-E98D-4802-B73A-518CF270A343";

                    public const string btnConferma_lc_it = "Conferma";

                    public const string chChiudiFratelliAperti = "4A87C103-DDC2-46BC-9A5D-79CAB2955046";

                    public const string chChiudiFratelliAperti_lc_it = "Chiudi attività parallele";

                    public const string chForzaChiusura = "8B4A022F-C6D1-47B2-9E6E-7BA3FBE7A53C";

                    public const string chForzaChiusura_lc_it = "Forza chiusura";

                    public const string lblGruppoDestinazione = "B687F415-945B-4BA8-9819-BBB61059B090";

                    public const string lblGruppoDestinazione_lc_it = "Gruppo destinazione";

                    public const string radLabel2 = "DFEED849-F45B-40D5-97FC-CF174AA93177";

                    public const string radLabel2_lc_it = "Note";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the workflow console: column titles for user dates and notes,
            /// and commands for open activities, all users' activities, group change, closing,
            /// postponing, archiving, viewing the case folder and history, and starting a new flow.
            /// </summary>
            public class FrmWF_Consolle {
                
                public FrmWF_Consolle() {
                }
                
                public class Label {
                    
                    public const string btnNote = "7F5B2245-6970-4CC7-A2EA-00748001A078";

                    public const string btnNote_lc_it = "Edit campi aggiuntivi";

                    public const string btnIndicizzazione = "77C734C9-85C0-4CA5-832E-07A410FB94B1";

                    public const string btnIndicizzazione_lc_it = "Archivia documento";

                    public const string ColTitleDataUtente2 = "D7C5E21E-5E33-48C8-8D64-16C949C944E7";

                    public const string ColTitleDataUtente2_lc_it = "Data Utente 2";

                    public const string ColTitleNoteUtente2 = "23734E56-A0A0-44B1-A978-2E90DAC47D29";

                    public const string ColTitleNoteUtente2_lc_it = "Note 2";

                    public const string cmdTuttiUtenti = "798433FA-74F0-4FFA-81E1-3463AF58BE28";

                    public const string cmdTuttiUtenti_lc_it = "Attività di tutti gli utenti";

                    public const string ColTitleDataUtente1 = "CE45EFD9-C3C6-497A-949B-358BB501C57E";

                    public const string ColTitleDataUtente1_lc_it = "Data Utente 1";

                    public const string FormText = "BE1C395F-A18E-4F7E-995D-3C2A0043A683";

                    /// <summary>
                    /// This text is a composite format string with one placeholder. For example,
                    /// string.Format(FormText_lc_it, "admin") gives "Consolle attività workflow
                    /// (utente: admin)". With no argument, string.Format throws a FormatException
                    /// because index 0 has nothing to fill it.
                    /// </summary>
                    public const string FormText_lc_it = "Consolle attività workflow (utente: {0})";

                    public const string cmdAttivitaAperte = "E46A40E0-ADA3-4DAE-B273-42DB1BA4AC0C";

                    public const string cmdAttivitaAperte_lc_it = "Attività aperte";

                    public const string btnVisualizzaAttivitaPerFascicolo = "50F924ED-8E52-4ABB-B761-8563B4D292AB";

                    public const string btnVisualizzaAttivitaPerFascicolo_lc_it = "Visualizza storico";

                    public const string btnSelezionaNuovoFlusso = "1098EAFF-BE59-41B0-BBAF-85F43AB2F9E4";

                    public const string btnSelezionaNuovoFlusso_lc_it = "Seleziona nuovo flusso";

                    public const string btnVisualizzaFascicolo = "4F7ACBA7-F08F-4F39-B540-96800902CB75";

                    public const string btnVisualizzaFascicolo_lc_it = "Visualizza fascicolo";

                    public const string cmdCambiaGruppo = "18F67AEA-1DCB-45BA-B0F9-B2F226F36F4B";

                    public const string cmdCambiaGruppo_lc_it = "Cambia gruppo";

                    /// <summary>
                    /// btnChiudiApriLibera holds one text for a combined action, closing an
                    /// activity and inserting a free one. It is a single pair, not two.
                    /// </summary>
                    public const string btnChiudiApriLibera = "597CA05D-404A-496F-87FC-BCF0DF3A09B7";

                    public const string btnChiudiApriLibera_lc_it = "Chiudi attività e inserisci libera";

                    public const string cmdChiudiAttivita = "ADDB34FE-3126-482C-BBB4-E02DC905D2E1";

                    public const string cmdChiudiAttivita_lc_it = "Chiudi attività";

                    public const string btnRinvia = "5875D02E-AB19-4919-B82B-E2A19C4CD520";

                    public const string btnRinvia_lc_it = "Rinvia";
                    
                    public Label() {
                    }
                }
            }
            
            /// <summary>
            /// Holds the pairs for the extra-fields edit form: caption, a restore button, a group
            /// box title and labels for notes, second notes and dates.
            /// </summary>
            public class FrmWF_EditNote {
                
                public FrmWF_EditNote() {
                }
                
                public class Label {
                    
                    public const string btnRipristina = "D7D44003-024C-4795-8403-24CF6B1F1309";

                    public const string btnRipristina_lc_it = "Ripristina";

                    public const string radGroupBox1 = "6FF78006-1B1B-46A8-B515-3C2C984FA187";

                    public const string radGroupBox1_lc_it = "Campi personalizzati";

                    public const string FormText = "F7A937EB-B9A8-4253-AC26-95B50F989C96";

                    /// <summary>
                    /// FormText_lc_it here reads the same as btnNote_lc_it in FrmWF_Consolle, "Edit
                    /// campi aggiuntivi", but each has its own key.
                    /// </summary>
                    public const string FormText_lc_it = "Edit campi aggiuntivi";

                    public const string pwNoteUtente2 = "F52C6A34-D4A4-41C5-B2D4-9F1F91E3346B";

                    public const string pwNoteUtente2_lc_it = "Note 2";

                    public const string pwDateUtente = "9CE437D1-60E8-434A-BC02-A35349698E9A";

                    public const string pwDateUtente_lc_it = "Date";

                    public const string pwNoteUtente = "3833D15F-9772-46DF-B538-EF92CE7DC5AB";

                    public const string pwNoteUtente_lc_it = "Note";
                    
                    public Label() {
                    }
                }
            }
            
            public partial class FrmWF_Email {
                
                /// <summary>
                /// Empty constructor; creating an instance sets up no state.
                /// </summary>
                public FrmWF_Email() {
                }
            }
        }
    }
}
#pragma warning restore 1591
