using System;
using System.Linq;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

using TelerikWinFormGriglie.ArchiviazioneSostitutiva;
using TelerikWinFormGriglie.Fascicoli;

using Lanveren.BusinessObject.GestoreFramework;

using System.Collections.Generic;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : VELTADEX_RadForm
    {
        #region Stampa-Ricevute-Connettore_FE

        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                this.rdmMenu.BeginInit();

                this.btnRimuoviFileDaLotto.Image = ClsUtilityTelerik.GetResourceIcon("icon_elimina");
                this.btnCancellaFileFirmato.Image = ClsUtilityTelerik.GetResourceIcon("icon_elimina");
                this.btnEliminaFilesDaLotto.Image = ClsUtilityTelerik.GetResourceIcon("icon_elimina");

                this.rdmMenu.EndInit();

                this.Text = GetMsg("C8A92B73-80BF-47C2-9D1F-17FA88DE1BD2"); // "Visualizzatore documenti"                              
                #region RADMenu 
                this.rdmnuFile.Text = GetMsg("16EE15CC-32A6-43E0-9D19-0C8B0D737A47"); // "Strumenti";

                this.btnDuplica.Text = GetMsg("578198DD-2A5D-4724-8B9D-D4A9DB7EB1B7"); // "Duplica"
                this.btnAggiornaAttributi.Text = GetMsg("2DBD2BD8-BB9A-4C70-9E98-DB2335A880D9"); // "Aggiorna ric. attributi"
                this.btnAggiornaAttributixNotificheFEPassive.Text = GetMsg("25F75D67-C6B4-4831-B264-1ACF26F4CA2A");
                this.btnExportAll.Text = GetMsg("E564005B-F0C4-48A4-94CD-748AD14A63E8");  // "Scarica file originale"
                this.btnAssociazioneMultipla.Text = GetMsg("3DA61385-3300-40C8-9DCB-302381134728");  // "Associa a piu di una categoria"                
                this.btnVisualizzaAssociazioneMultipla.Text = GetMsg("9A784825-BF74-4E4C-B0ED-5E76E30CD7A1");  // "Visualizza associazione a piu di una categoria"
                this.btnAggiornaAttributi.Text = GetMsg("2DBD2BD8-BB9A-4C70-9E98-DB2335A880D9"); //"Aggiorna ric.attributi"
                this.btnAggiornaAttributixNotificheFEPassive.Text = GetMsg("25F75D67-C6B4-4831-B264-1ACF26F4CA2A"); //"Aggiorna Attributi da Notifiche FE passive"
                this.btnAnnulla.Text = GetMsg("540CCEDD-FD3B-4A88-ABA6-79D6BFB15096"); // "Annulla"
                this.btnAssociaFileCorrenteaLotto.Text = GetMsg("14CA9C5F-E0A9-497C-8444-65F4EDEC0903"); // "Associa File a Lotto"
                this.btnAssociazioneMultipla.Text = GetMsg("3DA61385-3300-40C8-9DCB-302381134728"); // "Associa a più di una categoria"
                this.btnCancellaFileFirmato.Text = GetMsg("16B7F81B-8A8A-4CC1-8F5E-A1D79020FAA7"); // "Cancella file firmato"
                this.btnDocumentiInVisione.Text = GetMsg("E121ED99-A89F-4AE4-A046-B0D03C4F30E5"); // "Documenti in visione"
                this.btnDuplica.Text = GetMsg("578198DD-2A5D-4724-8B9D-D4A9DB7EB1B7"); // "Duplica"
                this.btnExportAll.Text = GetMsg("E564005B-F0C4-48A4-94CD-748AD14A63E8"); // "Scarica file originale"
                this.btnFiltraStessaEmail.Text = GetMsg("6A468838-D620-4929-AF79-1BD833B18D82"); // "Filtra su stessa email"
                this.btnFirmaDigitalmenteFileCorrente.Text = GetMsg("B1F33ACE-636C-4E7E-A569-057F89EB39C6"); // "Firma documento"
                this.btnIfoFileFE.Text = GetMsg("10C4C48B-21E8-4BD1-8CCB-860E2350F00A");
                this.btnIfoFileFirmato.Text = GetMsg("F6949E52-563C-490B-B738-729A3D4BCFBB");
                this.btnInfoMultifile.Text = GetMsg("726EFD01-C244-4BBC-A0E7-00E1CF4B3BEE");
                this.btnInLotto.Text = GetMsg("DF905469-7BED-4531-9947-803EFC5FACCF"); // "In lotto"
                this.btnInserimento.Text = GetMsg("B1D7A07B-8435-40CA-AD40-114A79CFC1C7"); // "Inserisci nuovo documento"
                this.btnProtocollo1.Text = GetMsg("6A898914-A9B6-4C86-B730-EC7A21EEEA8A"); // "Numero protocollo”
                this.btnProtocolloImp.Text = GetMsg("942BFB4C-6FA6-4ADA-8E45-83C878765EB8"); // "Numero protocollo intelligente"
                this.btnVisualizzaAllegati_FE.Text = GetMsg("DD774676-2E7E-44FE-833F-1DD72BC72AA8"); // "Scarica allegati"
                this.btnRiepilogo.Text = GetMsg("54C1E5C0-3AB7-4CB1-8ADD-C82CB68629F7"); // "Riepilogo documenti"
                this.btnRimuoviFileDaLotto.Text = GetMsg("EBC67650-0102-4C29-A659-7D72787A2346"); // "Rimuovi File"
                this.btnValorizzaAttributi_FE.Text = GetMsg("ED5B9E30-A608-4504-9C6F-E00181ABA974"); // "Aggiorna attributi"
                this.btnVisualizzaAssociazioneMultipla.Text = GetMsg("9A784825-BF74-4E4C-B0ED-5E76E30CD7A1"); // "Visualizza associazione 'Più di una categoria'"
                this.chkBloccaCategoria.Text = GetMsg("E734AFB5-B1F1-4A9E-8CF1-E11406A0FF4F"); // "Blocca"
                this.chkMantieniFile.Text = GetMsg("E55D8CA0-686C-484E-939F-A0CB9AD7E7A2"); // "Mantieni files importati"
                this.chkSalvaCartellaIntera.Text = GetMsg("1C3EEA20-C3F7-406E-A573-3E45F5FFB34A"); // "Salva intera cartella"
                this.cmbtnCheckIn.Text = GetMsg("80C02ADE-87A5-4007-95C3-645CE349D24C"); // "Scarica ed edita con Autocad"
                this.cmbtnCheckIn_Next.Text = GetMsg("EFC28249-BB60-4AD4-A1D3-3A1441B58EA0"); // "Carica documento da Autocad"
                this.cmbtnUndocheckout.Text = GetMsg("496F826E-5723-48AB-8908-88F232F04A33"); // "Annulla scaricamento"
                this.IconaDocStatoLock.Text = GetMsg("3F8E04DC-9B21-4F46-B685-7ED3B010C07C"); // "Icona stato documento"

                this.cmbCambiaCategoria.Text = GetMsg("D1D43B8E-AA13-4855-90CB-7FFB055A442B"); // "-"
                this.twCategoria.Text = GetMsg("45B52227-19E8-4FE7-94FD-2AC1523F5013"); // "Categoria corrente"
                this.twDocumentiCaricare.Text = GetMsg("11D0AF1A-CCD4-429E-911C-5750AC80E858"); // "File da caricare"

                this.btnFascicola.Text = GetMsg("A6CD849F-7072-4C95-920A-972F504B60C7"); // "Mette in fascicolo";
                this.btnFascicolaAll.Text = GetMsg("608DB055-B341-47BA-BD4F-E09705986229"); // "Mette in fascicolo tutti";
                this.btnTogliDaFascicolo.Text = GetMsg("F10DABF6-5191-4DEA-BB2C-13598600B1ED"); // "Toglie da fascicolo";

                this.btnEliminaFilesDaLotto.Text = GetMsg("6E818A25-F84D-4CCC-A20F-BA8D30F8591D");  // "Elimina File selezionati"

                #endregion
                #region Toolbar
                this.btnOpen.ButtonElement.ToolTipText = GetMsg("048F72A6-C332-4214-A1EC-22286EAE78A4"); // apertura cartella
                this.lblCerca.Text = GetMsg("8611DCAF-0211-482A-AD87-D4E1CC0F466A"); // "Cerca:";
                this.btnSfogliaFile.ButtonElement.ToolTipText = GetMsg("D2F0A68B-CFC9-474C-A77A-1114D78A952A"); // "Apre la cartella"
                this.btnRicaricaFiles.ButtonElement.ToolTipText = GetMsg("C9454AC5-EC4B-482E-BA82-CFC257D71F18"); // "Ricarica la cartella dopo aver modificato il contenuto esternamente"

                this.IconaDocStatoLock.ButtonElement.ToolTipText = GetMsg("6F7B3F2B-9D2C-4619-9EC7-68ED57D110A7"); // "Stato documento (Locked / Unlocked)"
                this.btnDocumentiInVisione.ButtonElement.ToolTipText = GetMsg("117743FF-56F1-4780-843B-21386BD8C556"); // "Documenti in visione"
                this.btnFiltraStessaEmail.ButtonElement.ToolTipText = GetMsg("71207B8C-FCFD-4CAA-AF93-D131615D2C04"); // "Filtra su stessa email"
                this.btnInLotto.ButtonElement.ToolTipText = GetMsg("389CD9ED-1051-49E7-B8F1-3E8441CD51AB"); // "Documento associato ad un lotto"
                this.btnProtocollo1.ButtonElement.ToolTipText = GetMsg("359C733A-D59E-4FDF-8B00-E82600F8CE74"); // "documento protocollato"
                this.btnVisualizzaAllegati_FE.ButtonElement.ToolTipText = GetMsg("405875DE-2ABE-40D2-8CC1-757B2C05ED29"); // "Scarica file multipli da documento/i FE"
                this.btnRiepilogo.ButtonElement.ToolTipText = GetMsg("BA994250-D141-4FE4-8504-A22C5AAA366F"); // "Riepilogo dati compilati sul documento"
                this.btnValorizzaAttributi_FE.ButtonElement.ToolTipText = GetMsg("9EE4A77E-F3F7-4686-AD6A-C98490C70F75"); // "Aggiorna attributi da documento/i FE"
                this.btnProtocolloImp.ButtonElement.ToolTipText = GetMsg("B859FD71-865E-4834-BC73-F33FD6BACB31"); // "documento con numero di protocollo intelligente"
                this.txtFilterListView.NullText = GetMsg("A88293D9-470C-46F5-B02A-41D5DD83B87C");  // "filtra per..."
                #endregion
                #region GenericIcons
                this.btnOpen.Image = ClsUtilityTelerik.GetResourceIcon("icon_cartella");
                this.btnSfogliaFile.Image = ClsUtilityTelerik.GetResourceIcon("icon_ricerche_create");
                this.btnRicaricaFiles.Image = ClsUtilityTelerik.GetResourceIcon("icon_aggiorna");
                this.btnPrimoDocumento.Image = ClsUtilityTelerik.GetResourceIcon("icon_vai_primo");
                this.btnPrevDocumento.Image = ClsUtilityTelerik.GetResourceIcon("icon_indietro_di_uno");
                this.btnNextDocumento.Image = ClsUtilityTelerik.GetResourceIcon("icon_avanti_di_uno");
                this.btnUltimoDocumento.Image = ClsUtilityTelerik.GetResourceIcon("icon_vai_ultimo");
                this.lblIconCategorie.Image = ClsUtilityTelerik.GetResourceIcon("icon_categorie");
                this.rdmnuFile.Image = ClsUtilityTelerik.GetResourceIcon("icon_strumenti");
                #endregion
                //oggetto lista dei files caricabili
                //set di proprietà del controllo
                this.lvFiles.AllowEdit = false;
                this.lvFiles.AllowRemove = false;
                this.lvFiles.AllowDrop = false;
                this.lvFiles.MultiSelect = false;
                this.lvFiles.ShowCheckBoxes = false;
                this.lvFiles.ShowColumnHeaders = true;

                //set di alcune proprietà dei pannelli dockabilì                 
                this.twDocumentiCaricare.DockState = DockState.Floating;
                this.twDocumentiCaricare.ToolCaptionButtons = ToolStripCaptionButtons.AutoHide;

                this.twFascicolo.DockState = DockState.AutoHide;
                this.twLotto.DockState = DockState.AutoHide;

                this.chkBloccaCategoria.Checked = false;
                this.chkBloccaCategoria.Visible = false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        #endregion

        #region Logica del codice

        private bool AggiornaLotto(bool bPulisci, ClsASLottiTestata lotto)
        {
            ClsASLottiTestata objASLotti = new ClsASLottiTestata(this);
            List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocumenti = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
            lDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(lotto.Codice.Value);
            if (lDocumenti != null && lDocumenti.Count > 0)
            {
                List<int> lstIdCategorie = new List<int>();
                foreach (Lanveren.BusinessObject.Utilities.Utility.Documento docTmp in lDocumenti)
                {
                    if (!lstIdCategorie.Contains(docTmp.idCategoria))
                    {
                        lstIdCategorie.Add(docTmp.idCategoria);
                    }
                }
                bRefreshCombo = false;
                LoadComboCategoriaSDK(lstIdCategorie);
                this.listaDocumenti = lDocumenti;
                this.bRefreshCombo = true;
                this.CaricaDocumento(this.listaDocumenti[0].idCategoria, this.listaDocumenti[0].idDocumento, 0);
                this.lblTotDocumenti.Text = this.listaDocumenti.Count.ToString();
                this.lblTotDocumenti.Visible = true; 
                this.txtIdDocumentoCorrente.Text = (1).ToString();
                this.lottoCorrente = lotto;
                bPulisci = false;
            }
            else
            {
                //-4- Lotto senza documenti. 
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_2363, enumErrorType.ATTENZIONE);
            }
            if (bPulisci)
            {
                ScaricaDocumento(true, 0);
                this.cmbCambiaCategoria.Items.Clear();
                this.lottoCorrente = null;
            }
            return bPulisci;
        }

        private bool AggiornaFascicolo(bool bPulisci, TestaFascicolo fascicolo)
        {
            ClsFascicolo objFascicoliTestata = new ClsFascicolo(this);
            List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocumenti = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
            lDocumenti = objFascicoliTestata.GetDocumentiPerFascicolo(fascicolo.Codice.Value, false);
            if (bPulisci)
            {
                ScaricaDocumento(true, 0);
                this.bRefreshCombo = false;
                this.cmbCambiaCategoria.Items.Clear();
                this.fascicoloCorrente = null;
            }
            if (lDocumenti != null && lDocumenti.Count > 0)
            {
                List<int> lstIdCategorie = new List<int>();
                foreach (Lanveren.BusinessObject.Utilities.Utility.Documento docTmp in lDocumenti)
                {
                    if (!lstIdCategorie.Contains(docTmp.idCategoria))
                    {
                        lstIdCategorie.Add(docTmp.idCategoria);
                    }
                }
                bRefreshCombo = false;
                LoadComboCategoriaSDK(lstIdCategorie);
                this.listaDocumenti = lDocumenti;

                this.bRefreshCombo = true;
                this.CaricaDocumento(this.listaDocumenti[0].idCategoria, this.listaDocumenti[0].idDocumento, 0);
                this.lblTotDocumenti.Text = this.listaDocumenti.Count.ToString();
                this.txtIdDocumentoCorrente.Text = (1).ToString();
                this.fascicoloCorrente = fascicolo;

                bPulisci = false;
            }
            else
            {
                //-5- Fascicolo senza documenti. 
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERR_2363, enumErrorType.ATTENZIONE);
            }
            if (bPulisci)
            {
                ScaricaDocumento(true, 0);
                this.cmbCambiaCategoria.Items.Clear();
                this.fascicoloCorrente = null;
            }
            return bPulisci;
        }

        private System.Collections.Generic.List<int> categorieAmmesseIndicizzazione = null;

        private int? idFascicoloWorkFlow = null;

        public System.Boolean bCambioPath = false;

        public System.Boolean bDisabilitaSelezione = false;

        private System.Boolean bSdk = false;

        public System.Boolean CallByFascicoli = false;

        public System.Boolean CallByLotti = false;

        private System.Boolean bRicercaMultipla = false;

        private System.Boolean bMessaggio = false;

        private System.Boolean isPanelAttributiHide = false;

        Lanveren.BusinessObject.GestoreFramework.ClsDocumento docSDK = null;

        public Lanveren.BusinessObject.GestoreFramework.ClsDocumento docFatturaElettronicaXml = null;

        System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<int>> listaDocumentiSDK = new System.Collections.Generic.Dictionary<int, System.Collections.Generic.List<int>>();

        private List<Lanveren.BusinessObject.Utilities.Utility.Documento> listaDocumentiByRicercaMultipla = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();

        private Boolean IsModuloCheckInOutAbilitato = false;
        private Boolean IsModuloCheckInOutAbilitato_FileGrafici = false;
        private Boolean IsLockFileEstratto = false;
        private Boolean IsLockFileEstrattoOwner = false;

        private ClsOutlook objOutlook = null;
        private int codiceCategoriaOutlookAttributiXML = 0;
        private Boolean ForzaCategoriaOutlookAttributiXML = false;

        private int CategoriaOutlook = 0;

        /// <summary>
        /// classe contenente le proprietà del filtro dinamico
        /// </summary>
        private frmFiltroDinamico frmFiltroAttivo = null;

        public event EventHandler currentFormClose;

        public event EventHandler currentFormSaveDoc;


        //Gestione documenti con lavorazione
        List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocumentiOriginali;

        int idDocumentoVisualizzareOriginali = 0;
        int idCategoriaVisualizzareOriginali = 0;
        public bool bCallRicEstesa = false;

        /// oggetto lotto corrente
        private ClsASLottiTestata lottoCorrente = null;
        private TestaFascicolo fascicoloCorrente = null;

        private List<frm_Visualizzatore.ClsTipoFileCartellaSorgente> ElencoFilesCartella;
        private bool bInModifica;
        private ClsDocumento docCorrente;
        private List<Lanveren.BusinessObject.Utilities.Utility.Documento> listaDocumenti;
        private ClsCategoria clsCat;
        private ClsDocumentiVisione_Collection objUtentiDocumenti;
        public bool bCallByDuplica;
        public ClsDocumento docDaDuplicare;
        private bool AttivaVisualizzazioneInserimento;

        private System.ComponentModel.IContainer components;
        private RadPageViewPage pvThumbnailView;
        private RadSplitContainer radSplitContainer4;
        private SplitPanel splitPanel10;
        private SplitPanel splitPanel11;
        private RadButton radBrnZoomPiu;
        private RadButton radBtnZoomMeno;
        private RadDock radDock1;
        private DocumentWindow documentWindow1;
        private DocumentContainer documentContainer1;

        private DocumentTabStrip documentTabStrip1;
        private TelerikWinFormGriglie.ArchiviazioneSostitutiva.UC_Lotti ucLotti;
        private RadLabel radLabel1;
        private RadLabel lblTotDocumenti;
        private RadTextBox txtIdDocumentoCorrente;
        private RadListView lvFiles;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.FolderBrowserDialog openFolderDialog;
        private RadCheckBox chkMantieniFile;
        private RadCheckBox chkSalvaCartellaIntera;

        #region componenti generati

        private RadPanel pnlThumbnail;
        private RadLabel sizeLabel;
        private UserControlViewer_Base ucVisualizzatore;
        private RadLabel lblFascicoli;
        private VELTADEX_RadMenuItem btnStrumenti;
        private VELTADEX_RadMenuItem btnDuplica;
        private VELTADEX_RadMenuItem btnElimina;
        private VELTADEX_RadMenuItem btnEliminaTutti;
        private VELTADEX_RadMenuItem btnAggiornaAttributi;
        private VELTADEX_RadMenuItem btnAggiornaAttributixNotificheFEPassive;
        private VELTADEX_RadMenuItem btnExportAll;
        private VELTADEX_RadMenuItem btnAssociazioneMultipla;
        private VELTADEX_RadMenuItem btnVisualizzaAssociazioneMultipla;
        private VELTADEX_RadMenuItem btnChiudi;
        private Telerik.WinControls.UI.RadMenu rdmMenu;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        private RadMenuSeparatorItem radMenuSeparatorItem2;
        private RadMenuSeparatorItem radMenuSeparatorItem3;
        private RadMenuSeparatorItem radMenuSeparatorItem4;
        private UserControlDocumento ucAttributiDocumento;
        private RadPanel pnlCategoriaRecord;
        private RadButton btnUltimoDocumento;
        private RadButton btnNextDocumento;
        private RadButton btnPrevDocumento;
        private RadButton btnPrimoDocumento;
        private RadLabel lblIconCategorie;
        private RadPanel pnlElencoIconeDocumento;
        private RadButton btnDocumentiInVisione;
        private RadButton btnValorizzaAttributi_FE;
        private RadButton btnFiltraStessaEmail;
        private RadButton btnProtocollo1;
        private RadButton btnProtocolloImp;
        private RadButton IconaDocStatoLock;
        private RadButton btnInLotto;

        private RadButton btnRiepilogo;

        private RadCheckBox chkBloccaCategoria;
        private ToolTabStrip toolTabStrip1;
        private RadPanel radPanel1;
        private ToolWindow twDocumentiCaricare;
        private RadTextBox txtRicerca;
        private RadTextBox txtFilterListView;
        private RadLabel lblCerca;
        private RadButton btnOpen;
        private RadButton btnSfogliaFile;
        private RadButton btnRicaricaFiles;
        private RadPanel radPanel2;
        private RadLabel btnInfoMultifile;
        private RadLabel btnIfoFileFirmato;
        private RadLabel btnIfoFileFE;
        private VELTADEX_RadMenuItem rdmnuFile;
        private VELTADEX_RadMenuItem btnInserimento;
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnEntraInModifica;
        private VELTADEX_RadMenuItem btnAnnulla;
        private VELTADEX_RadMenuItem btnAcquisisciDocumenti;
        private VELTADEX_RadMenuItem btnFirmaDigitalmenteFileCorrente;
        private VELTADEX_RadMenuItem btnCancellaFileFirmato;
        private RadMenuSeparatorItem radMenuSeparatorItem5;
        private VELTADEX_RadMenuItem btnAssociaFileCorrenteaLotto;
        private VELTADEX_RadMenuItem btnRimuoviFileDaLotto;
        private VELTADEX_RadMenuItem cmbtnCheckIn;
        private VELTADEX_RadMenuItem cmbtnCheckIn_Next;
        private VELTADEX_RadMenuItem cmbtnUndocheckout;
        private VELTADEX_RadMenuItem btnFascicola;
        private VELTADEX_RadMenuItem btnFascicolaAll;
        private RadMenuSeparatorItem radMenuSeparatorItem7;
        private VELTADEX_RadMenuItem btnTogliDaFascicolo;
        private UC_Fascicoli ucFascicoli;
        private RadPanel radPanel3;
        private ToolWindow twFascicolo;
        private RadPanel pnlUC_Fascicolo;
        private ToolWindow twLotto;
        private RadPanel pnlUC_Lotto;
        private ToolTabStrip toolTabStrip5;
        private RadSplitContainer radSplitContainer1;
        private RadDropDownList cmbCambiaCategoria;
        private ToolWindow twCategoria;
        private ToolTabStrip toolTabStrip4;
        private ToolTabStrip toolTabStrip3;
        private ToolTabStrip toolTabStrip2;
        private VELTADEX_RadMenuItem btnFiltraDocumenti;
        private VELTADEX_RadMenuItem btnAnnullaFiltri;
        private RadMenuItem btnEliminaFilesDaLotto;

        private RadMenuSeparatorItem radMenuSeparatorItem8;
        private RadButton btnVisualizzaAllegati_FE;
        #endregion









        #endregion

        public string SelectedFolder
        {
            get
            {
                try
                {   
                    return this.txtRicerca.Text;
                }
                catch
                {
                    return string.Empty;
                }
            }
            set
            {
                this.txtRicerca.Text = value;
            }
        }
    }
}
