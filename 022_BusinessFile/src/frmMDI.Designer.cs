namespace BusinessFile
{
    partial class frmMDI
    {
        /// <summary>
        /// The window's controls: the main menu (rdm*), the account menu, the status bar with the documents-in-review
        /// counter, and the dock whose desktop page holds the quick-access tiles and the recent-documents list.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.timerDocumentiInVisione = new System.Windows.Forms.Timer(this.components);
            this.radMenuMDI = new Telerik.WinControls.UI.RadMenu();
            this.radMenuFormChild = new Telerik.WinControls.UI.RadMenu();
            this.rdmRootHome = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmHomeDesktop = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem27 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmHomeChiudi = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRootDocumenti = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmDocumentiIndicizzazione = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem11 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmDocumentiRicerca = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem12 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmDocumentiFascicoli = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRootStrumenti = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiTabelleBase = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiTabelleBaseAlimenta = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiTabelleBaseImportExcel = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem13 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiArchivSost = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiArchiviSostLotti = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiArchiviSostPdD = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiFatturaElettronica = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiFatturazioneElettronicaSyncPec = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem10 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiFatturazioneElettronicaConsole = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem14 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiWorkflow = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem17 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiGdprLog = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem31 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiLinkDiff = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmStrumentiLinkDiffElaborazione = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem9 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmStrumentiLinkDiffVisualizzaLog = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRootImpostazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniAnagrafica = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniAnagraficaDitte = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniAnagraficaUtenti = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniAnagraficaGruppi = new Telerik.WinControls.UI.RadMenuItem();
            Telerik.WinControls.UI.RadMenuItem rdmImpostazioniModuli = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniCategorie = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniCategorieStruttura = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniCategorieNotifiche = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniCategorieMappatura = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniMetadati = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniTabelleBaseStruttura = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem19 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniParametri = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriGenerali = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriPersonalizzati = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem7 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniParametriConnessioneDb = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriScanner = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriBarcode = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriFormatoFogli = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem8 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniParametriOutlook = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniParametriEmailPec = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem30 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniParametriMessaggiLingua = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniGdpr = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniProtocollo = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem21 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniArchivSost = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostParametri = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostMarcTemp = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniArchivSostTipoDoc = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostClassiRagg = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostMagicNumber = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostCatTipoDoc = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem3 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniArchivSostDelegati = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniArchivSostVisibVerificatore = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniZalveNix = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniFatturazioneElettronica = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniFatturaElettronicaMappTipiDoc = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniFatturaElettronicaSoggEmittente = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem22 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniIntegrazione = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniIntegrazioneDitte = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniIntegrazioneUtenti = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem4 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniIntegrazioneTabBaseTabGest = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniIntegrazioneTabBaseOggetti = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniIntegrazioneOggettiCateg = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniIntegrazioneNomeFascicoli = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem5 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniIntegrazioneDatabase = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniLinkDiff = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniLinkDiffSchedulazione = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem15 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniLinkDiffOggettiCat = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem23 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmImpostazioniWorkflow = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniWorkflowModelli = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniWorkflowTask = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmImpostazioniWorkflowModelliEmail = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRootAiuto = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmAiutoHelpOnline = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem6 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmAiutoNoteVersione = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem24 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmAiutoInformazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmRootProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.rdmProfiloCambioDitta = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem25 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmProfiloCambioPassword = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuSeparatorItem28 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.rdmProfiloTemi = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem1 = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem2 = new Telerik.WinControls.UI.RadMenuItem();
            this.radStatusBarMDI = new Telerik.WinControls.UI.RadStatusStrip();
            this.lblDocumentiVisualizzare = new Telerik.WinControls.UI.RadLabelElement();
            this.lblNumDocVisualizzare = new Telerik.WinControls.UI.RadLabelElement();
            this.radDockMDI = new Telerik.WinControls.UI.Docking.RadDock();
            this.documentContainerMDI = new Telerik.WinControls.UI.Docking.DocumentContainer();
            this.documentTabStripMDI = new Telerik.WinControls.UI.Docking.DocumentTabStrip();
            this.frmDesktop = new Telerik.WinControls.UI.Docking.DocumentWindow();
            this.radLayoutControlDesk = new Telerik.WinControls.UI.RadLayoutControl();
            this.layoutControlTitolo = new Telerik.WinControls.UI.LayoutControlLabelItem();
            this.layoutControlSeparator = new Telerik.WinControls.UI.LayoutControlLabelItem();
            this.layoutControlLeftBar = new Telerik.WinControls.UI.LayoutControlLabelItem();
            this.layoutControlRightBar = new Telerik.WinControls.UI.LayoutControlLabelItem();
            this.layoutControlBottomBar = new Telerik.WinControls.UI.LayoutControlLabelItem();
            this.layoutControlItem6 = new Telerik.WinControls.UI.LayoutControlItem();
            this.btnPersonalizzaAccRapido = new Telerik.WinControls.UI.RadButton();
            this.layoutControlPanorama = new Telerik.WinControls.UI.LayoutControlItem();
            this.radTile = new Lanveren.BusinessObject.Utilities.VELTADEX_RadPanorama();
            this.tileGroupElement1 = new Telerik.WinControls.UI.TileGroupElement();
            this.layoutControlPanelView = new Telerik.WinControls.UI.LayoutControlItem();
            this.rdpviewGrid = new Telerik.WinControls.UI.RadPageView();
            this.rdpviewDocumentiRecenti = new Telerik.WinControls.UI.RadPageViewPage();
            this.layoutControlItem1 = new Telerik.WinControls.UI.LayoutControlItem();
            this.radPageViewDesktop = new Telerik.WinControls.UI.RadPageView();
            this.menuListView = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.menuLisViewStrip = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnIconViewMenu = new Telerik.WinControls.UI.CommandBarButton();
            this.btnDetailsViewMenu = new Telerik.WinControls.UI.CommandBarButton();
            this.btnListViewMenu = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarSeparator1 = new Telerik.WinControls.UI.CommandBarSeparator();
            this.lblOrdinaMenu = new Telerik.WinControls.UI.CommandBarLabel();
            this.cmbOrdinamentoListView = new Telerik.WinControls.UI.CommandBarDropDownList();
            this.lvDocumentiRecenti = new Telerik.WinControls.UI.RadListView();
            this.SuspendLayout();
            this.rdmHomeDesktop.Name = "rdmHomeDesktop";
            this.rdmHomeDesktop.Text = "Desktop";
            this.rdmHomeDesktop.Click += new System.EventHandler(this.rdmHomeDesktop_Click);
            this.radMenuSeparatorItem27.Name = "radMenuSeparatorItem27";
            this.rdmHomeChiudi.Name = "rdmHomeChiudi";
            this.rdmHomeChiudi.Text = "Chiudi";
            this.rdmHomeChiudi.Click += new System.EventHandler(this.rdmHomeChiudi_Click);
            this.rdmRootHome.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmHomeDesktop,
            this.radMenuSeparatorItem27,
            this.rdmHomeChiudi});
            this.rdmRootHome.Name = "rdmRootHome";
            this.rdmRootHome.Text = "Home";
            this.rdmDocumentiIndicizzazione.Name = "rdmDocumentiIndicizzazione";
            this.rdmDocumentiIndicizzazione.Text = "Indicizzazione";
            this.rdmDocumentiIndicizzazione.Click += new System.EventHandler(this.rdmDocumentiIndicizzazione_Click);
            this.radMenuSeparatorItem11.Name = "radMenuSeparatorItem11";
            this.rdmDocumentiRicerca.Name = "rdmDocumentiRicerca";
            this.rdmDocumentiRicerca.Text = "Ricerca";
            this.rdmDocumentiRicerca.Click += new System.EventHandler(this.rdmDocumentoRicerca_Click);
            this.radMenuSeparatorItem12.Name = "radMenuSeparatorItem12";
            this.rdmDocumentiFascicoli.Name = "rdmDocumentiFascicoli";
            this.rdmDocumentiFascicoli.Text = "Fascicoli";
            this.rdmDocumentiFascicoli.Click += new System.EventHandler(this.rdmDocumentiFascicoli_Click);
            this.rdmRootDocumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmDocumentiIndicizzazione,
            this.radMenuSeparatorItem11,
            this.rdmDocumentiRicerca,
            this.radMenuSeparatorItem12,
            this.rdmDocumentiFascicoli});
            this.rdmRootDocumenti.Name = "rdmRootDocumenti";
            this.rdmRootDocumenti.Text = "Documenti";
            this.rdmStrumentiTabelleBaseAlimenta.Name = "rdmStrumentiTabelleBaseAlimenta";
            this.rdmStrumentiTabelleBaseAlimenta.Text = "Alimenta";
            this.rdmStrumentiTabelleBaseAlimenta.Click += new System.EventHandler(this.rdmStrumentiTabelleBaseAlimenta_Click);
            this.rdmStrumentiTabelleBaseImportExcel.Name = "rdmStrumentiTabelleBaseImportExcel";
            this.rdmStrumentiTabelleBaseImportExcel.Text = "Importa da Excel";
            this.rdmStrumentiTabelleBaseImportExcel.Click += new System.EventHandler(this.rdmStrumentiTabelleBaseImportExcel_Click);
            this.rdmStrumentiTabelleBase.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmStrumentiTabelleBaseAlimenta,
            this.rdmStrumentiTabelleBaseImportExcel});
            this.rdmStrumentiTabelleBase.Name = "rdmStrumentiTabelleBase";
            this.rdmStrumentiTabelleBase.Text = "Tabelle base";
            this.radMenuSeparatorItem13.Name = "radMenuSeparatorItem13";
            this.rdmStrumentiArchiviSostLotti.Name = "rdmStrumentiArchiviSostLotti";
            this.rdmStrumentiArchiviSostLotti.Text = "Lotti";
            this.rdmStrumentiArchiviSostLotti.Click += new System.EventHandler(this.rdmStrumentiArchiviSostLotti_Click);
            this.rdmStrumentiArchiviSostPdD.Name = "rdmStrumentiArchiviSostPdD";
            this.rdmStrumentiArchiviSostPdD.Text = "Pacchetti di distribuzione";
            this.rdmStrumentiArchiviSostPdD.Click += new System.EventHandler(this.rdmStrumentiArchiviSostPdD_Click);
            this.rdmStrumentiArchivSost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmStrumentiArchiviSostLotti,
            this.rdmStrumentiArchiviSostPdD});
            this.rdmStrumentiArchivSost.Name = "rdmStrumentiArchivSost";
            this.rdmStrumentiArchivSost.Text = "Archiviazione sostitutiva";
            this.rdmStrumentiFatturazioneElettronicaSyncPec.Name = "rdmStrumentiFatturazioneElettronicaSyncPec";
            this.rdmStrumentiFatturazioneElettronicaSyncPec.Text = "Sincronizza PEC";
            this.rdmStrumentiFatturazioneElettronicaSyncPec.Click += new System.EventHandler(this.rdmStrumentiFatturazioneElettronicaSyncPec_Click);
            this.radMenuSeparatorItem10.Name = "radMenuSeparatorItem10";
            this.rdmStrumentiFatturazioneElettronicaConsole.Name = "rdmStrumentiFatturazioneElettronicaConsole";
            this.rdmStrumentiFatturazioneElettronicaConsole.Text = "Console";
            this.rdmStrumentiFatturazioneElettronicaConsole.Click += new System.EventHandler(this.rdmStrumentiFatturazioneElettronicaConsole_Click);
            this.rdmStrumentiFatturaElettronica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmStrumentiFatturazioneElettronicaSyncPec,
            this.radMenuSeparatorItem10,
            this.rdmStrumentiFatturazioneElettronicaConsole});
            this.rdmStrumentiFatturaElettronica.Name = "rdmStrumentiFatturaElettronica";
            this.rdmStrumentiFatturaElettronica.Text = "Fatturazione elettronica";
            this.radMenuSeparatorItem14.Name = "radMenuSeparatorItem14";
            this.rdmStrumentiWorkflow.Name = "rdmStrumentiWorkflow";
            this.rdmStrumentiWorkflow.Text = "Workflow";
            this.rdmStrumentiWorkflow.Click += new System.EventHandler(this.rdmStrumentiWorkflow_Click);
            this.radMenuSeparatorItem17.Name = "radMenuSeparatorItem17";
            this.rdmStrumentiGdprLog.Name = "rdmStrumentiGdprLog";
            this.rdmStrumentiGdprLog.Text = "Log GDPR";
            this.rdmStrumentiGdprLog.Click += new System.EventHandler(this.rdmStrumentiGdprLog_Click);
            this.radMenuSeparatorItem31.Name = "radMenuSeparatorItem31";
            this.rdmStrumentiLinkDiffElaborazione.Name = "rdmStrumentiLinkDiffElaborazione";
            this.rdmStrumentiLinkDiffElaborazione.Text = "Elaborazione";
            this.rdmStrumentiLinkDiffElaborazione.Click += new System.EventHandler(this.rdmStrumentiLinkDiffElaborazione_Click);
            this.radMenuSeparatorItem9.Name = "radMenuSeparatorItem9";
            this.rdmStrumentiLinkDiffVisualizzaLog.Name = "rdmStrumentiLinkDiffVisualizzaLog";
            this.rdmStrumentiLinkDiffVisualizzaLog.Text = "Visualizza log";
            this.rdmStrumentiLinkDiffVisualizzaLog.Click += new System.EventHandler(this.rdmStrumentiLinkDiffVisualizzaLog_Click);
            this.rdmStrumentiLinkDiff.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmStrumentiLinkDiffElaborazione,
            this.radMenuSeparatorItem9,
            this.rdmStrumentiLinkDiffVisualizzaLog});
            this.rdmStrumentiLinkDiff.Name = "rdmStrumentiLinkDiff";
            this.rdmStrumentiLinkDiff.Text = "Link differito";
            this.rdmRootStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmStrumentiTabelleBase,
            this.radMenuSeparatorItem13,
            this.rdmStrumentiArchivSost,
            this.rdmStrumentiFatturaElettronica,
            this.radMenuSeparatorItem14,
            this.rdmStrumentiWorkflow,
            this.radMenuSeparatorItem17,
            this.rdmStrumentiGdprLog,
            this.radMenuSeparatorItem31,
            this.rdmStrumentiLinkDiff});
            this.rdmRootStrumenti.Name = "rdmRootStrumenti";
            this.rdmRootStrumenti.Text = "Strumenti";
            this.rdmImpostazioniAnagraficaDitte.Name = "rdmImpostazioniAnagraficaDitte";
            this.rdmImpostazioniAnagraficaDitte.Text = "Ditte";
            this.rdmImpostazioniAnagraficaDitte.Click += new System.EventHandler(this.rdmImpostazioniAnagraficaDitte_Click);
            this.rdmImpostazioniAnagraficaUtenti.Name = "rdmImpostazioniAnagraficaUtenti";
            this.rdmImpostazioniAnagraficaUtenti.Text = "Utenti";
            this.rdmImpostazioniAnagraficaUtenti.Click += new System.EventHandler(this.rdmImpostazioniAnagraficaUtenti_Click);
            this.rdmImpostazioniAnagraficaGruppi.Name = "rdmImpostazioniAnagraficaGruppi";
            this.rdmImpostazioniAnagraficaGruppi.Text = "Gruppi";
            this.rdmImpostazioniAnagraficaGruppi.Click += new System.EventHandler(this.rdmImpostazioniAnagraficaGruppi_Click);
            this.rdmImpostazioniAnagrafica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniAnagraficaDitte,
            this.rdmImpostazioniAnagraficaUtenti,
            this.rdmImpostazioniAnagraficaGruppi});
            this.rdmImpostazioniAnagrafica.Name = "rdmImpostazioniAnagrafica";
            this.rdmImpostazioniAnagrafica.Text = "Anagrafica";
            rdmImpostazioniModuli.Name = "rdmImpostazioniModuli";
            rdmImpostazioniModuli.Text = "Moduli";
            rdmImpostazioniModuli.Click += new System.EventHandler(this.rdmImpostazioniModuli_Click);
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.rdmImpostazioniCategorieStruttura.Name = "rdmImpostazioniCategorieStruttura";
            this.rdmImpostazioniCategorieStruttura.Text = "Struttura";
            this.rdmImpostazioniCategorieStruttura.Click += new System.EventHandler(this.rdmImpostazioniCategorieStruttura_Click);
            this.rdmImpostazioniCategorieNotifiche.Name = "rdmImpostazioniCategorieNotifiche";
            this.rdmImpostazioniCategorieNotifiche.Text = "Notifiche";
            this.rdmImpostazioniCategorieNotifiche.Click += new System.EventHandler(this.rdmImpostazioniCategorieNotifiche_Click);
            this.rdmImpostazioniCategorieMappatura.Name = "rdmImpostazioniCategorieMappatura";
            this.rdmImpostazioniCategorieMappatura.Text = "Mappatura";
            this.rdmImpostazioniCategorieMappatura.Click += new System.EventHandler(this.rdmImpostazioniCategorieMappatura_Click);
            this.rdmImpostazioniCategorie.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniCategorieStruttura,
            this.rdmImpostazioniCategorieNotifiche,
            this.rdmImpostazioniCategorieMappatura});
            this.rdmImpostazioniCategorie.Name = "rdmImpostazioniCategorie";
            this.rdmImpostazioniCategorie.Text = "Categorie";
            this.rdmImpostazioniMetadati.Name = "rdmImpostazioniMetadati";
            this.rdmImpostazioniMetadati.Text = "Metadati";
            this.rdmImpostazioniMetadati.Click += new System.EventHandler(this.rdmImpostazioniMetadati_Click);
            this.rdmImpostazioniTabelleBaseStruttura.Name = "rdmImpostazioniTabelleBaseStruttura";
            this.rdmImpostazioniTabelleBaseStruttura.Text = "Tabelle base";
            this.rdmImpostazioniTabelleBaseStruttura.Click += new System.EventHandler(this.rdmImpostazioniTabelleBaseStruttura_Click);
            this.radMenuSeparatorItem19.Name = "radMenuSeparatorItem19";
            this.rdmImpostazioniParametriGenerali.Name = "rdmImpostazioniParametriGenerali";
            this.rdmImpostazioniParametriGenerali.Text = "Generali";
            this.rdmImpostazioniParametriGenerali.Click += new System.EventHandler(this.rdmImpostazioniParametriGenerali_Click);
            this.rdmImpostazioniParametriPersonalizzati.Name = "rdmImpostazioniParametriPersonalizzati";
            this.rdmImpostazioniParametriPersonalizzati.Text = "Personalizzati";
            this.rdmImpostazioniParametriPersonalizzati.Click += new System.EventHandler(this.rdmImpostazioniParametriPersonalizzati_Click);
            this.radMenuSeparatorItem7.Name = "radMenuSeparatorItem7";
            this.rdmImpostazioniParametriConnessioneDb.Name = "rdmImpostazioniParametriConnessioneDb";
            this.rdmImpostazioniParametriConnessioneDb.Text = "Connessione database";
            this.rdmImpostazioniParametriConnessioneDb.Click += new System.EventHandler(this.rdmImpostazioniParametriConnessioneDb_Click);
            this.rdmImpostazioniParametriScanner.Name = "rdmImpostazioniParametriScanner";
            this.rdmImpostazioniParametriScanner.Text = "Scanner";
            this.rdmImpostazioniParametriScanner.Click += new System.EventHandler(this.rdmImpostazioniParametriScanner_Click);
            this.rdmImpostazioniParametriBarcode.Name = "rdmImpostazioniParametriBarcode";
            this.rdmImpostazioniParametriBarcode.Text = "Barcode";
            this.rdmImpostazioniParametriBarcode.Click += new System.EventHandler(this.rdmImpostazioniParametriBarcode_Click);
            this.rdmImpostazioniParametriFormatoFogli.Name = "rdmImpostazioniParametriFormatoFogli";
            this.rdmImpostazioniParametriFormatoFogli.Text = "Formato fogli";
            this.rdmImpostazioniParametriFormatoFogli.Click += new System.EventHandler(this.rdmImpostazioniParametriFormatoFogli_Click);
            this.radMenuSeparatorItem8.Name = "radMenuSeparatorItem8";
            this.rdmImpostazioniParametriOutlook.Name = "rdmImpostazioniParametriOutlook";
            this.rdmImpostazioniParametriOutlook.Text = "Outlook";
            this.rdmImpostazioniParametriOutlook.Click += new System.EventHandler(this.rdmImpostazioniParametriOutlook_Click);
            this.rdmImpostazioniParametriEmailPec.Name = "rdmImpostazioniParametriEmailPec";
            this.rdmImpostazioniParametriEmailPec.Text = "Email / PEC";
            this.rdmImpostazioniParametriEmailPec.Click += new System.EventHandler(this.rdmImpostazioniParametriEmailPec_Click);
            this.radMenuSeparatorItem30.Name = "radMenuSeparatorItem30";
            this.rdmImpostazioniParametriMessaggiLingua.Name = "rdmImpostazioniParametriMessaggiLingua";
            this.rdmImpostazioniParametriMessaggiLingua.Text = "Messaggi e lingua";
            this.rdmImpostazioniParametriMessaggiLingua.Click += new System.EventHandler(this.rdmnuImpostazioniParametriMessaggiLingua_Click);
            this.rdmImpostazioniParametri.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniParametriGenerali,
            this.rdmImpostazioniParametriPersonalizzati,
            this.radMenuSeparatorItem7,
            this.rdmImpostazioniParametriConnessioneDb,
            this.rdmImpostazioniParametriScanner,
            this.rdmImpostazioniParametriBarcode,
            this.rdmImpostazioniParametriFormatoFogli,
            this.radMenuSeparatorItem8,
            this.rdmImpostazioniParametriOutlook,
            this.rdmImpostazioniParametriEmailPec,
            this.radMenuSeparatorItem30,
            this.rdmImpostazioniParametriMessaggiLingua});
            this.rdmImpostazioniParametri.Name = "rdmImpostazioniParametri";
            this.rdmImpostazioniParametri.Text = "Parametri";
            this.rdmImpostazioniGdpr.Name = "rdmImpostazioniGdpr";
            this.rdmImpostazioniGdpr.Text = "GDPR";
            this.rdmImpostazioniGdpr.Click += new System.EventHandler(this.rdmImpostazioniGdpr_Click);
            this.rdmImpostazioniProtocollo.Name = "rdmImpostazioniProtocollo";
            this.rdmImpostazioniProtocollo.Text = "Protocollo";
            this.rdmImpostazioniProtocollo.Click += new System.EventHandler(this.rdmImpostazioniProtocollo_Click);
            this.radMenuSeparatorItem21.Name = "radMenuSeparatorItem21";
            this.rdmImpostazioniArchivSostParametri.Name = "rdmImpostazioniArchivSostParametri";
            this.rdmImpostazioniArchivSostParametri.Text = "Parametri";
            this.rdmImpostazioniArchivSostParametri.Click += new System.EventHandler(this.rdmImpostazioniArchivSostParametri_Click);
            this.rdmImpostazioniArchivSostMarcTemp.Name = "rdmImpostazioniArchivSostMarcTemp";
            this.rdmImpostazioniArchivSostMarcTemp.Text = "Marche temporali";
            this.rdmImpostazioniArchivSostMarcTemp.Click += new System.EventHandler(this.rdmImpostazioniArchivSostMarcTemp_Click);
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.rdmImpostazioniArchivSostTipoDoc.Name = "rdmImpostazioniArchivSostTipoDoc";
            this.rdmImpostazioniArchivSostTipoDoc.Text = "Tipologie documento";
            this.rdmImpostazioniArchivSostTipoDoc.Click += new System.EventHandler(this.rdmImpostazioniArchivSostTipoDoc_Click);
            this.rdmImpostazioniArchivSostClassiRagg.Name = "rdmImpostazioniArchivSostClassiRagg";
            this.rdmImpostazioniArchivSostClassiRagg.Text = "Classi di raggruppamento";
            this.rdmImpostazioniArchivSostClassiRagg.Click += new System.EventHandler(this.rdmImpostazioniArchivSostClassiRagg_Click);
            this.rdmImpostazioniArchivSostMagicNumber.Name = "rdmImpostazioniArchivSostMagicNumber";
            this.rdmImpostazioniArchivSostMagicNumber.Text = "Magic number";
            this.rdmImpostazioniArchivSostMagicNumber.Click += new System.EventHandler(this.rdmImpostazioniArchivSostMagicNumber_Click);
            this.rdmImpostazioniArchivSostCatTipoDoc.Name = "rdmImpostazioniArchivSostCatTipoDoc";
            this.rdmImpostazioniArchivSostCatTipoDoc.Text = "Categorie lotti";
            this.rdmImpostazioniArchivSostCatTipoDoc.Click += new System.EventHandler(this.rdmImpostazioniArchivSostCatTipoDoc_Click);
            this.radMenuSeparatorItem3.Name = "radMenuSeparatorItem3";
            this.rdmImpostazioniArchivSostDelegati.Name = "rdmImpostazioniArchivSostDelegati";
            this.rdmImpostazioniArchivSostDelegati.Text = "Delegati";
            this.rdmImpostazioniArchivSostDelegati.Click += new System.EventHandler(this.rdmImpostazioniArchivSostDelegati_Click);
            this.rdmImpostazioniArchivSostVisibVerificatore.Name = "rdmImpostazioniArchivSostVisibVerificatore";
            this.rdmImpostazioniArchivSostVisibVerificatore.Text = "Visibilità verificatore";
            this.rdmImpostazioniArchivSostVisibVerificatore.Click += new System.EventHandler(this.rdmImpostazioniArchivSostVisibVerificatore_Click);
            this.rdmImpostazioniArchivSost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniArchivSostParametri,
            this.rdmImpostazioniArchivSostMarcTemp,
            this.radMenuSeparatorItem2,
            this.rdmImpostazioniArchivSostTipoDoc,
            this.rdmImpostazioniArchivSostClassiRagg,
            this.rdmImpostazioniArchivSostMagicNumber,
            this.rdmImpostazioniArchivSostCatTipoDoc,
            this.radMenuSeparatorItem3,
            this.rdmImpostazioniArchivSostDelegati,
            this.rdmImpostazioniArchivSostVisibVerificatore});
            this.rdmImpostazioniArchivSost.Name = "rdmImpostazioniArchivSost";
            this.rdmImpostazioniArchivSost.Text = "Archiviazione sostitutiva";
            this.rdmImpostazioniZalveNix.Name = "rdmImpostazioniZalveNix";
            this.rdmImpostazioniZalveNix.Text = "Ditte intermediario";
            this.rdmImpostazioniZalveNix.Click += new System.EventHandler(this.rdmImpostazioniZalveNix_Click);
            this.rdmImpostazioniFatturaElettronicaMappTipiDoc.Name = "rdmImpostazioniFatturaElettronicaMappTipiDoc";
            this.rdmImpostazioniFatturaElettronicaMappTipiDoc.Text = "Mappatura tipi documento";
            this.rdmImpostazioniFatturaElettronicaMappTipiDoc.Click += new System.EventHandler(this.rdmImpostazioniFatturaElettronicaMappTipiDoc_Click);
            this.rdmImpostazioniFatturaElettronicaSoggEmittente.Name = "rdmImpostazioniFatturaElettronicaSoggEmittente";
            this.rdmImpostazioniFatturaElettronicaSoggEmittente.Text = "Soggetti emittenti";
            this.rdmImpostazioniFatturaElettronicaSoggEmittente.Click += new System.EventHandler(this.rdmImpostazioniFatturaElettronicaSoggEmittente_Click);
            this.rdmImpostazioniFatturazioneElettronica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniFatturaElettronicaMappTipiDoc,
            this.rdmImpostazioniFatturaElettronicaSoggEmittente});
            this.rdmImpostazioniFatturazioneElettronica.Name = "rdmImpostazioniFatturazioneElettronica";
            this.rdmImpostazioniFatturazioneElettronica.Text = "Fatturazione elettronica";
            this.radMenuSeparatorItem22.Name = "radMenuSeparatorItem22";
            this.rdmImpostazioniIntegrazioneDitte.Name = "rdmImpostazioniIntegrazioneDitte";
            this.rdmImpostazioniIntegrazioneDitte.Text = "Ditte";
            this.rdmImpostazioniIntegrazioneDitte.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneDitte_Click);
            this.rdmImpostazioniIntegrazioneUtenti.Name = "rdmImpostazioniIntegrazioneUtenti";
            this.rdmImpostazioniIntegrazioneUtenti.Text = "Utenti";
            this.rdmImpostazioniIntegrazioneUtenti.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneUtenti_Click);
            this.radMenuSeparatorItem4.Name = "radMenuSeparatorItem4";
            this.rdmImpostazioniIntegrazioneTabBaseTabGest.Name = "rdmImpostazioniIntegrazioneTabBaseTabGest";
            this.rdmImpostazioniIntegrazioneTabBaseTabGest.Text = "Tabelle base / tabelle gestionale";
            this.rdmImpostazioniIntegrazioneTabBaseTabGest.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneTabBaseTabGest_Click);
            this.rdmImpostazioniIntegrazioneTabBaseOggetti.Name = "rdmImpostazioniIntegrazioneTabBaseOggetti";
            this.rdmImpostazioniIntegrazioneTabBaseOggetti.Text = "Tabelle base / oggetti";
            this.rdmImpostazioniIntegrazioneTabBaseOggetti.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneTabBaseOggetti_Click);
            this.rdmImpostazioniIntegrazioneOggettiCateg.Name = "rdmImpostazioniIntegrazioneOggettiCateg";
            this.rdmImpostazioniIntegrazioneOggettiCateg.Text = "Oggetti / categorie";
            this.rdmImpostazioniIntegrazioneOggettiCateg.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneOggettiCateg_Click);
            this.rdmImpostazioniIntegrazioneNomeFascicoli.Name = "rdmImpostazioniIntegrazioneNomeFascicoli";
            this.rdmImpostazioniIntegrazioneNomeFascicoli.Text = "Nome fascicoli";
            this.rdmImpostazioniIntegrazioneNomeFascicoli.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneNomeFascicoli_Click);
            this.radMenuSeparatorItem5.Name = "radMenuSeparatorItem5";
            this.rdmImpostazioniIntegrazioneDatabase.Name = "rdmImpostazioniIntegrazioneDatabase";
            this.rdmImpostazioniIntegrazioneDatabase.Text = "Database";
            this.rdmImpostazioniIntegrazioneDatabase.Click += new System.EventHandler(this.rdmImpostazioniIntegrazioneDatabase_Click);
            this.rdmImpostazioniIntegrazione.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniIntegrazioneDitte,
            this.rdmImpostazioniIntegrazioneUtenti,
            this.radMenuSeparatorItem4,
            this.rdmImpostazioniIntegrazioneTabBaseTabGest,
            this.rdmImpostazioniIntegrazioneTabBaseOggetti,
            this.rdmImpostazioniIntegrazioneOggettiCateg,
            this.rdmImpostazioniIntegrazioneNomeFascicoli,
            this.radMenuSeparatorItem5,
            this.rdmImpostazioniIntegrazioneDatabase});
            this.rdmImpostazioniIntegrazione.Name = "rdmImpostazioniIntegrazione";
            this.rdmImpostazioniIntegrazione.Text = "Integrazione";
            this.rdmImpostazioniLinkDiffSchedulazione.Name = "rdmImpostazioniLinkDiffSchedulazione";
            this.rdmImpostazioniLinkDiffSchedulazione.Text = "Schedulazione";
            this.rdmImpostazioniLinkDiffSchedulazione.Click += new System.EventHandler(this.rdmImpostazioniLinkDiffSchedulazione_Click);
            this.radMenuSeparatorItem15.Name = "radMenuSeparatorItem15";
            this.rdmImpostazioniLinkDiffOggettiCat.Name = "rdmImpostazioniLinkDiffOggettiCat";
            this.rdmImpostazioniLinkDiffOggettiCat.Text = "Oggetti / categorie";
            this.rdmImpostazioniLinkDiffOggettiCat.Click += new System.EventHandler(this.rdmImpostazioniLinkDiffOggettiCat_Click);
            this.rdmImpostazioniLinkDiff.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniLinkDiffSchedulazione,
            this.radMenuSeparatorItem15,
            this.rdmImpostazioniLinkDiffOggettiCat});
            this.rdmImpostazioniLinkDiff.Name = "rdmImpostazioniLinkDiff";
            this.rdmImpostazioniLinkDiff.Text = "Link differito";
            this.radMenuSeparatorItem23.Name = "radMenuSeparatorItem23";
            this.rdmImpostazioniWorkflowModelli.Name = "rdmImpostazioniWorkflowModelli";
            this.rdmImpostazioniWorkflowModelli.Text = "Modelli";
            this.rdmImpostazioniWorkflowModelli.Click += new System.EventHandler(this.rdmImpostazioniWorkflowModelli_Click);
            this.rdmImpostazioniWorkflowTask.Name = "rdmImpostazioniWorkflowTask";
            this.rdmImpostazioniWorkflowTask.Text = "Task";
            this.rdmImpostazioniWorkflowTask.Click += new System.EventHandler(this.rdmImpostazioniWorkflowTask_Click);
            this.rdmImpostazioniWorkflowModelliEmail.Name = "rdmImpostazioniWorkflowModelliEmail";
            this.rdmImpostazioniWorkflowModelliEmail.Text = "Modelli email";
            this.rdmImpostazioniWorkflowModelliEmail.Click += new System.EventHandler(this.rdmImpostazioniWorkflowModelliEmail_Click);
            this.rdmImpostazioniWorkflow.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniWorkflowModelli,
            this.rdmImpostazioniWorkflowTask,
            this.rdmImpostazioniWorkflowModelliEmail});
            this.rdmImpostazioniWorkflow.Name = "rdmImpostazioniWorkflow";
            this.rdmImpostazioniWorkflow.Text = "Workflow";
            this.rdmRootImpostazioni.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmImpostazioniAnagrafica,
            rdmImpostazioniModuli,
            this.radMenuSeparatorItem1,
            this.rdmImpostazioniCategorie,
            this.rdmImpostazioniMetadati,
            this.rdmImpostazioniTabelleBaseStruttura,
            this.radMenuSeparatorItem19,
            this.rdmImpostazioniParametri,
            this.rdmImpostazioniGdpr,
            this.rdmImpostazioniProtocollo,
            this.radMenuSeparatorItem21,
            this.rdmImpostazioniArchivSost,
            this.rdmImpostazioniZalveNix,
            this.rdmImpostazioniFatturazioneElettronica,
            this.radMenuSeparatorItem22,
            this.rdmImpostazioniIntegrazione,
            this.rdmImpostazioniLinkDiff,
            this.radMenuSeparatorItem23,
            this.rdmImpostazioniWorkflow});
            this.rdmRootImpostazioni.Name = "rdmRootImpostazioni";
            this.rdmRootImpostazioni.Text = "Impostazioni";
            this.rdmAiutoHelpOnline.Name = "rdmAiutoHelpOnline";
            this.rdmAiutoHelpOnline.Text = "Guida in linea";
            this.rdmAiutoHelpOnline.Click += new System.EventHandler(this.rdmAiutoHelpOnline_Click);
            this.radMenuSeparatorItem6.Name = "radMenuSeparatorItem6";
            this.rdmAiutoNoteVersione.Name = "rdmAiutoNoteVersione";
            this.rdmAiutoNoteVersione.Text = "Note di versione";
            this.rdmAiutoNoteVersione.Click += new System.EventHandler(this.rdmAiutoNoteVersione_Click);
            this.radMenuSeparatorItem24.Name = "radMenuSeparatorItem24";
            this.rdmAiutoInformazioni.Name = "rdmAiutoInformazioni";
            this.rdmAiutoInformazioni.Text = "Informazioni";
            this.rdmAiutoInformazioni.Click += new System.EventHandler(this.rdmAiutoInformazioni_Click);
            this.rdmRootAiuto.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmAiutoHelpOnline,
            this.radMenuSeparatorItem6,
            this.rdmAiutoNoteVersione,
            this.radMenuSeparatorItem24,
            this.rdmAiutoInformazioni});
            this.rdmRootAiuto.Name = "rdmRootAiuto";
            this.rdmRootAiuto.Text = "Aiuto";
            this.rdmProfiloCambioDitta.Name = "rdmProfiloCambioDitta";
            this.rdmProfiloCambioDitta.Text = "Cambio ditta";
            this.rdmProfiloCambioDitta.Click += new System.EventHandler(this.rdmProfiloCambioDitta_Click);
            this.radMenuSeparatorItem25.Name = "radMenuSeparatorItem25";
            this.rdmProfiloCambioPassword.Name = "rdmProfiloCambioPassword";
            this.rdmProfiloCambioPassword.Text = "Cambio password";
            this.rdmProfiloCambioPassword.Click += new System.EventHandler(this.rdmProfiloCambioPassword_Click);
            this.radMenuSeparatorItem28.Name = "radMenuSeparatorItem28";
            this.rdmProfiloTemi.Name = "rdmProfiloTemi";
            this.rdmProfiloTemi.Text = "Temi";
            this.rdmRootProfilo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmProfiloCambioDitta,
            this.radMenuSeparatorItem25,
            this.rdmProfiloCambioPassword,
            this.radMenuSeparatorItem28,
            this.rdmProfiloTemi});
            this.rdmRootProfilo.Name = "rdmRootProfilo";
            this.rdmRootProfilo.Text = "Profilo";
            // 
            // radMenuItem1, radMenuItem2: declared for the menu but placed in none of its entries
            // 
            this.radMenuItem1.Name = "radMenuItem1";
            this.radMenuItem2.Name = "radMenuItem2";
            // 
            // radMenuMDI
            // 
            this.radMenuMDI.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rdmRootHome,
            this.rdmRootDocumenti,
            this.rdmRootStrumenti,
            this.rdmRootImpostazioni,
            this.rdmRootAiuto,
            this.rdmRootProfilo});
            this.radMenuMDI.Dock = System.Windows.Forms.DockStyle.Top;
            this.radMenuMDI.Name = "radMenuMDI";
            // 
            // radMenuFormChild: UC_MenuItem puts its search and account items here
            // 
            this.radMenuFormChild.Dock = System.Windows.Forms.DockStyle.Top;
            this.radMenuFormChild.Name = "radMenuFormChild";
            // 
            // timerDocumentiInVisione
            // 
            this.timerDocumentiInVisione.Tick += new System.EventHandler(this.timerDocumentiInVisione_Tick);
            // 
            // radStatusBarMDI
            // 
            this.radStatusBarMDI.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.lblDocumentiVisualizzare,
            this.lblNumDocVisualizzare});
            this.radStatusBarMDI.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.radStatusBarMDI.Name = "radStatusBarMDI";
            this.lblDocumentiVisualizzare.Name = "lblDocumentiVisualizzare";
            this.lblDocumentiVisualizzare.Text = "Documenti da visualizzare:";
            this.lblNumDocVisualizzare.Name = "lblNumDocVisualizzare";
            this.lblNumDocVisualizzare.Click += new System.EventHandler(this.lblNumDocVisualizzare_Click);
            // 
            // btnIconViewMenu, btnDetailsViewMenu, btnListViewMenu, lblOrdinaMenu, cmbOrdinamentoListView
            // 
            this.btnIconViewMenu.Name = "btnIconViewMenu";
            this.btnIconViewMenu.Click += new System.EventHandler(this.btnIconView_Click);
            this.btnDetailsViewMenu.Name = "btnDetailsViewMenu";
            this.btnDetailsViewMenu.Click += new System.EventHandler(this.btnDetailsView_Click);
            this.btnListViewMenu.Name = "btnListViewMenu";
            this.btnListViewMenu.Click += new System.EventHandler(this.btnListView_Click);
            this.commandBarSeparator1.Name = "commandBarSeparator1";
            this.lblOrdinaMenu.Name = "lblOrdinaMenu";
            this.lblOrdinaMenu.Text = "Ordina per";
            this.cmbOrdinamentoListView.Name = "cmbOrdinamentoListView";
            this.cmbOrdinamentoListView.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOrdinamentoListView_SelectedIndexChanged);
            // 
            // menuListView
            // 
            this.menuLisViewStrip.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnIconViewMenu,
            this.btnDetailsViewMenu,
            this.btnListViewMenu,
            this.commandBarSeparator1,
            this.lblOrdinaMenu,
            this.cmbOrdinamentoListView});
            this.menuLisViewStrip.Name = "menuLisViewStrip";
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.menuLisViewStrip});
            this.menuListView.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1});
            this.menuListView.Dock = System.Windows.Forms.DockStyle.Top;
            this.menuListView.Name = "menuListView";
            // 
            // lvDocumentiRecenti
            // 
            this.lvDocumentiRecenti.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvDocumentiRecenti.Name = "lvDocumentiRecenti";
            this.lvDocumentiRecenti.VisualItemFormatting += new System.EventHandler<Telerik.WinControls.UI.ListViewVisualItemEventArgs>(this.lvDocumentiRecenti_VisualItemFormatting);
            this.lvDocumentiRecenti.VisualItemCreating += new System.EventHandler<Telerik.WinControls.UI.ListViewVisualItemCreatingEventArgs>(this.lvDocumentiRecenti_VisualItemCreating);
            this.lvDocumentiRecenti.CellFormatting += new System.EventHandler<Telerik.WinControls.UI.ListViewCellFormattingEventArgs>(this.lvDocumentiRecenti_CellFormatting);
            this.lvDocumentiRecenti.ViewTypeChanged += new System.EventHandler(this.radLvDocumentiRecenti_ViewTypeChanged);
            this.lvDocumentiRecenti.DoubleClick += new System.EventHandler(this.lvDocumentiRecenti_DoubleClick);
            this.lvDocumentiRecenti.ItemDataBound += new Telerik.WinControls.UI.ListViewItemEventHandler(this.lvDocumentiRecenti_ItemDataBound);
            this.lvDocumentiRecenti.BindingCompleted += new System.EventHandler(this.radLvDocumentiRecenti_BindingCompleted);
            // 
            // rdpviewGrid: the recent-documents page
            // 
            this.rdpviewDocumentiRecenti.Controls.Add(this.lvDocumentiRecenti);
            this.rdpviewDocumentiRecenti.Controls.Add(this.menuListView);
            this.rdpviewDocumentiRecenti.Name = "rdpviewDocumentiRecenti";
            this.rdpviewDocumentiRecenti.Text = "Documenti recenti";
            this.rdpviewGrid.Pages.Add(this.rdpviewDocumentiRecenti);
            this.rdpviewGrid.Name = "rdpviewGrid";
            this.radPageViewDesktop.Name = "radPageViewDesktop";
            // 
            // btnPersonalizzaAccRapido
            // 
            this.btnPersonalizzaAccRapido.Name = "btnPersonalizzaAccRapido";
            this.btnPersonalizzaAccRapido.Text = "Personalizza";
            this.btnPersonalizzaAccRapido.Click += new System.EventHandler(this.btnPersonalizzaAccRapido_Click);
            // 
            // radTile
            // 
            this.tileGroupElement1.Name = "tileGroupElement1";
            this.tileGroupElement1.Text = "Accesso rapido";
            this.radTile.Groups.AddRange(new Telerik.WinControls.RadItem[] {
            this.tileGroupElement1});
            this.radTile.Name = "radTile";
            // 
            // radLayoutControlDesk: title and separator on top, the button, the tiles and the recent-documents
            // list one under the other between the side bars
            // 
            this.layoutControlTitolo.Name = "layoutControlTitolo";
            this.layoutControlTitolo.Bounds = new System.Drawing.Rectangle(10, 0, 980, 30);
            this.layoutControlSeparator.Name = "layoutControlSeparator";
            this.layoutControlSeparator.Bounds = new System.Drawing.Rectangle(10, 30, 980, 6);
            this.layoutControlLeftBar.Name = "layoutControlLeftBar";
            this.layoutControlLeftBar.Bounds = new System.Drawing.Rectangle(0, 0, 10, 700);
            this.layoutControlRightBar.Name = "layoutControlRightBar";
            this.layoutControlRightBar.Bounds = new System.Drawing.Rectangle(990, 0, 10, 700);
            this.layoutControlBottomBar.Name = "layoutControlBottomBar";
            this.layoutControlBottomBar.Bounds = new System.Drawing.Rectangle(10, 690, 980, 10);
            this.layoutControlItem6.AssociatedControl = this.btnPersonalizzaAccRapido;
            this.layoutControlItem6.Name = "layoutControlItem6";
            this.layoutControlItem6.Bounds = new System.Drawing.Rectangle(10, 40, 200, 30);
            this.layoutControlPanorama.AssociatedControl = this.radTile;
            this.layoutControlPanorama.Name = "layoutControlPanorama";
            this.layoutControlPanorama.Bounds = new System.Drawing.Rectangle(10, 74, 980, 250);
            this.layoutControlPanelView.AssociatedControl = this.rdpviewGrid;
            this.layoutControlPanelView.Name = "layoutControlPanelView";
            this.layoutControlPanelView.Bounds = new System.Drawing.Rectangle(10, 328, 980, 362);
            this.layoutControlItem1.AssociatedControl = this.radPageViewDesktop;
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.radLayoutControlDesk.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.layoutControlTitolo,
            this.layoutControlSeparator,
            this.layoutControlLeftBar,
            this.layoutControlRightBar,
            this.layoutControlBottomBar,
            this.layoutControlItem6,
            this.layoutControlPanorama,
            this.layoutControlPanelView,
            this.layoutControlItem1});
            this.radLayoutControlDesk.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radLayoutControlDesk.Name = "radLayoutControlDesk";
            // 
            // radDockMDI: the desktop page in the document strip; the MDI children become its documents
            // 
            this.frmDesktop.Controls.Add(this.radLayoutControlDesk);
            this.frmDesktop.Name = "frmDesktop";
            this.frmDesktop.Text = "Desktop";
            this.frmDesktop.DocumentButtons = Telerik.WinControls.UI.Docking.DocumentStripButtons.None;
            this.documentTabStripMDI.Controls.Add(this.frmDesktop);
            this.documentTabStripMDI.Name = "documentTabStripMDI";
            this.documentContainerMDI.SplitPanels.Add(this.documentTabStripMDI);
            this.documentContainerMDI.Name = "documentContainerMDI";
            this.radDockMDI.MainDocumentContainer = this.documentContainerMDI;
            this.radDockMDI.SplitPanels.Add(this.documentContainerMDI);
            this.radDockMDI.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radDockMDI.Name = "radDockMDI";
            // 
            // frmMDI
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1024, 740);
            this.IsMdiContainer = true;
            this.Controls.Add(this.radDockMDI);
            this.Controls.Add(this.radStatusBarMDI);
            this.Controls.Add(this.radMenuFormChild);
            this.Controls.Add(this.radMenuMDI);
            // The dock covers the MDI client area, so the children show as its documents.
            this.radDockMDI.BringToFront();
            this.radDockMDI.AutoDetectMdiChildren = true;
            this.MainMenuStrip = this.radMenuMDI;
            this.Name = "frmMDI";
            this.Text = "Business File";
            this.Load += new System.EventHandler(this.frmMDI_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
