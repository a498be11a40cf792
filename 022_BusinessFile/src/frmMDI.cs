/*
 * Main multiple-document window of the program. It connects to the database, runs the login,
 * builds the main menu from the user's module licences and role, and hosts every other screen
 * either as a docked child or as a modal dialog. Startup runs through the constructor and then
 * frmMDI_Load, which calls InitLogin, InitRadMenuItem and InitializeDesignComponent in that order.
 * The menu is built by collapsing the whole tree with MDI_MenuItemReset and then turning single
 * items back on with MDI_MenuItemActivate, which also reveals their parents. The desktop page has
 * a tile panel whose tiles forward clicks to menu items through reflection and whose order is
 * saved on close, plus a recent-documents list whose sort combo is kept in step with the list's
 * sort descriptors by two guard flags. Most menu handlers go through OpenMdiChildren or
 * OpenMdiShowDialog, and both re-run InitRadMenuItem and InitializeDesignComponent before the
 * screen appears, so menu, texts and tiles are rebuilt each time.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie;
using RegistrazioneBF;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.UI.Docking;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace BusinessFile
{
    public partial class frmMDI : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        /// <summary>
        /// Gestisce la Ui degli elementi di menu.
        /// </summary>
        private TelerikWinFormGriglie.UC_MenuAccountView UC_MenuItem = new UC_MenuAccountView();
        /// <summary>
        /// Gestisce il ping per verificare la l'attività dell'utente nel programma.
        /// </summary>
        private System.Windows.Forms.Timer timerSessionePing = new Timer();

        /// <summary>
        /// When true, OnClosing skips the exit question and closes at once. frmMDI_Load raises it
        /// around the login dialog and before closing after a refused login. InitRadMenuItem raises
        /// it when the licence checks fail or no base licence is granted, so those closes happen
        /// without asking the user anything.
        /// </summary>
        bool isForzaUscitaMdi;
        /// <summary>
        /// Chooses whether thumbnails are shown. lvDocumentiRecenti_ItemDataBound builds item
        /// images only while it is true, and radLvDocumentiRecenti_BindingCompleted uses it as the
        /// visibility of the Anteprima column. The icon and details buttons set it to true and the
        /// plain list button sets it to false, each before re-binding the list.
        /// </summary>
        bool isListThumbnailPreview = true;
        /// <summary>
        /// Guard for SortDescriptors_CollectionChanged. cmbOrdinamentoListView_SelectedIndexChanged
        /// lowers it while it rewrites the sort descriptors, so the change it makes does not bounce
        /// back into the combo and move the selection again.
        /// </summary>
        bool bSortEvent = true;
        /// <summary>
        /// Guard for cmbOrdinamentoListView_SelectedIndexChanged. It is false while code sets the
        /// combo selection or clears its items, so those programmatic changes do not re-sort the
        /// list; SortDescriptors_CollectionChanged and radLvDocumentiRecenti_BindingCompleted lower
        /// it and raise it again around their changes.
        /// </summary>
        bool bSortOrdinamento = true;

        #region Controlli

        /// <summary>
        /// Designer container; Dispose disposes it, and with it the components it holds, when the
        /// form is disposed explicitly.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Refreshes the pending-documents counter through timerDocumentiInVisione_Tick. It is
        /// started only in frmMDI_Load, and only when the refresh parameter holds a positive whole
        /// number of minutes; otherwise it never runs.
        /// </summary>
        private System.Windows.Forms.Timer timerDocumentiInVisione;
        private RadMenuItem rdmRootDocumenti;
        private RadMenuItem rdmRootStrumenti;
        private RadMenuItem rdmRootImpostazioni;
        private RadMenuItem rdmRootAiuto;
        private RadMenuItem rdmRootProfilo;
        private RadStatusStrip radStatusBarMDI;
        private RadLabelElement lblDocumentiVisualizzare;
        private RadLabelElement lblNumDocVisualizzare;
        private RadMenuItem rdmRootHome;
        private RadMenuItem rdmHomeChiudi;
        private RadMenuItem rdmImpostazioniTabelleBaseStruttura;
        private RadMenuItem rdmStrumentiTabelleBase;
        private RadMenuItem rdmStrumentiTabelleBaseAlimenta;
        private RadMenuItem rdmStrumentiTabelleBaseImportExcel;
        private RadMenuItem rdmImpostazioniCategorie;
        private RadMenuItem rdmImpostazioniCategorieStruttura;
        private RadMenuItem rdmImpostazioniCategorieNotifiche;
        private RadMenuItem rdmImpostazioniCategorieMappatura;
        private RadMenuItem rdmImpostazioniMetadati;
        private RadMenuItem rdmImpostazioniAnagrafica;
        private RadMenuItem rdmImpostazioniAnagraficaDitte;
        private RadMenuItem rdmImpostazioniAnagraficaUtenti;
        private RadMenuItem rdmImpostazioniAnagraficaGruppi;
        private RadMenuItem rdmImpostazioniParametri;
        private RadMenuItem rdmImpostazioniParametriGenerali;
        private RadMenuItem rdmImpostazioniParametriScanner;
        private RadMenuItem rdmImpostazioniParametriBarcode;
        private RadMenuItem rdmImpostazioniParametriConnessioneDb;
        private RadMenuItem rdmImpostazioniParametriFormatoFogli;
        private RadMenuItem rdmImpostazioniParametriPersonalizzati;
        private RadMenuSeparatorItem radMenuSeparatorItem1;
        private RadMenuSeparatorItem radMenuSeparatorItem7;
        private RadMenuSeparatorItem radMenuSeparatorItem8;
        private RadMenuItem rdmImpostazioniParametriOutlook;
        private RadMenuItem rdmImpostazioniParametriEmailPec;
        private RadMenuItem rdmImpostazioniGdpr;
        private RadMenuItem radMenuItem2;
        private RadMenuItem radMenuItem1;
        private RadMenuItem rdmImpostazioniArchivSost;
        private RadMenuItem rdmImpostazioniArchivSostParametri;
        private RadMenuItem rdmImpostazioniArchivSostMarcTemp;
        private RadMenuSeparatorItem radMenuSeparatorItem2;
        private RadMenuItem rdmImpostazioniArchivSostTipoDoc;
        private RadMenuItem rdmImpostazioniArchivSostClassiRagg;
        private RadMenuItem rdmImpostazioniZalveNix;
        private RadMenuItem rdmImpostazioniArchivSostDelegati;
        private RadMenuItem rdmStrumentiArchivSost;
        private RadMenuItem rdmStrumentiArchiviSostLotti;
        private RadMenuItem rdmStrumentiArchiviSostPdD;
        private RadMenuItem rdmImpostazioniArchivSostVisibVerificatore;
        private RadMenuItem rdmImpostazioniArchivSostCatTipoDoc;
        private RadMenuSeparatorItem radMenuSeparatorItem3;
        private RadMenuItem rdmImpostazioniIntegrazione;
        private RadMenuSeparatorItem radMenuSeparatorItem5;
        private RadMenuItem rdmStrumentiFatturaElettronica;
        private RadMenuItem rdmImpostazioniIntegrazioneDitte;
        private RadMenuItem rdmImpostazioniIntegrazioneUtenti;
        private RadMenuItem rdmImpostazioniIntegrazioneTabBaseTabGest;
        private RadMenuItem rdmImpostazioniIntegrazioneTabBaseOggetti;
        private RadMenuItem rdmImpostazioniIntegrazioneOggettiCateg;
        private RadMenuItem rdmImpostazioniIntegrazioneNomeFascicoli;
        private RadMenuSeparatorItem radMenuSeparatorItem4;
        private RadMenuItem rdmImpostazioniIntegrazioneDatabase;
        private RadMenuItem rdmStrumentiFatturazioneElettronicaSyncPec;
        private RadMenuItem rdmStrumentiFatturazioneElettronicaConsole;
        private RadMenuItem rdmImpostazioniFatturazioneElettronica;
        private RadMenuItem rdmImpostazioniFatturaElettronicaMappTipiDoc;
        private RadMenuItem rdmImpostazioniFatturaElettronicaSoggEmittente;
        private RadMenuSeparatorItem radMenuSeparatorItem10;
        private RadMenuItem rdmStrumentiWorkflow;
        private RadMenuItem rdmAiutoInformazioni;
        private RadMenuItem rdmProfiloCambioDitta;
        private RadMenuItem rdmProfiloCambioPassword;
        private RadMenuItem rdmDocumentiIndicizzazione;
        private RadMenuSeparatorItem radMenuSeparatorItem11;
        private RadMenuItem rdmDocumentiRicerca;
        private RadMenuSeparatorItem radMenuSeparatorItem12;
        private RadMenuItem rdmDocumentiFascicoli;
        private RadMenuSeparatorItem radMenuSeparatorItem14;
        private RadMenuSeparatorItem radMenuSeparatorItem17;
        private RadMenuSeparatorItem radMenuSeparatorItem13;
        private RadMenuSeparatorItem radMenuSeparatorItem19;
        private RadMenuSeparatorItem radMenuSeparatorItem21;
        private RadMenuSeparatorItem radMenuSeparatorItem22;
        private RadMenuItem rdmStrumentiGdprLog;
        private RadMenuSeparatorItem radMenuSeparatorItem23;
        private RadMenuSeparatorItem radMenuSeparatorItem24;
        private RadMenuSeparatorItem radMenuSeparatorItem25;
        /// <summary>
        /// Declared with a derived menu item type, so the exact-type checks in MDI_MenuItemReset
        /// leave its visibility as it is, while MDI_MenuItemActivate shows it in the usual way.
        /// </summary>
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem rdmAiutoHelpOnline;
        private RadMenuSeparatorItem radMenuSeparatorItem6;
        private RadMenuItem rdmImpostazioniWorkflow;
        private RadMenuItem rdmImpostazioniWorkflowModelli;
        private RadMenuItem rdmImpostazioniWorkflowTask;
        private RadMenuItem rdmImpostazioniWorkflowModelliEmail;
        private RadMenuSeparatorItem radMenuSeparatorItem27;
        private RadMenuItem rdmHomeDesktop;
        private DocumentContainer documentContainerMDI;
        private DocumentTabStrip documentTabStripMDI;
        /// <summary>
        /// Desktop document page. Several checks treat a dock that holds only a window named
        /// frmDesktop as having no open screens, and OnClosing closes every other window before it
        /// and disposes it after the others have closed.
        /// </summary>
        private DocumentWindow frmDesktop;
        /// <summary>
        /// Dock manager for the child screens. Its DocumentManager.DocumentArray is scanned to find
        /// screens already open and to check that only the desktop page is open before a theme or
        /// company change.
        /// </summary>
        private RadDock radDockMDI;
        private RadPageView radPageViewDesktop;
        private LayoutControlItem layoutControlItem1;
        private RadLayoutControl radLayoutControlDesk;
        private LayoutControlLabelItem layoutControlTitolo;
        private LayoutControlLabelItem layoutControlSeparator;
        private RadPageView rdpviewGrid;
        private RadPageViewPage rdpviewDocumentiRecenti;
        private LayoutControlItem layoutControlPanelView;
        private Lanveren.BusinessObject.Utilities.VELTADEX_RadPanorama radTile;
        private LayoutControlItem layoutControlPanorama;
        private TileGroupElement tileGroupElement1;
        private RadButton btnPersonalizzaAccRapido;
        private LayoutControlItem layoutControlItem6;
        private LayoutControlLabelItem layoutControlLeftBar;
        private LayoutControlLabelItem layoutControlRightBar;
        private LayoutControlLabelItem layoutControlBottomBar;
        private RadMenuSeparatorItem radMenuSeparatorItem28;
        private RadMenuItem rdmProfiloTemi;
        /// <summary>
        /// Menu that UC_MenuItem fills and drives as its ParentRadMenu; InitUtenteVerificatoreUI
        /// hides two of its items by their names.
        /// </summary>
        private RadMenu radMenuFormChild;
        private RadMenuItem rdmImpostazioniProtocollo;
        private RadMenuSeparatorItem radMenuSeparatorItem30;
        private RadMenuItem rdmImpostazioniParametriMessaggiLingua;
        /// <summary>
        /// Recent-documents list on the desktop page, bound in BindingDocumentiRecenti and shown in
        /// icon, details or plain list view.
        /// </summary>
        private RadListView lvDocumentiRecenti;
        private RadCommandBar menuListView;
        private CommandBarRowElement commandBarRowElement1;
        private CommandBarStripElement menuLisViewStrip;
        private CommandBarButton btnListViewMenu;
        private CommandBarButton btnIconViewMenu;
        private CommandBarButton btnDetailsViewMenu;
        private CommandBarSeparator commandBarSeparator1;
        private CommandBarLabel lblOrdinaMenu;
        /// <summary>
        /// Sort-by combo. Its first item is a blank default entry and the others are the visible
        /// columns, and its SelectedValue is used as the property name to sort the list on.
        /// </summary>
        private CommandBarDropDownList cmbOrdinamentoListView;
        /// <summary>
        /// Main menu. GetVisibilita, MDI_MenuItemReset and InitRadPanoramaOverMenuItem start from
        /// its Items when they are called with a null root.
        /// </summary>
        private RadMenu radMenuMDI;
        private RadMenuSeparatorItem radMenuSeparatorItem31;
        private RadMenuItem rdmStrumentiLinkDiff;
        private RadMenuItem rdmStrumentiLinkDiffElaborazione;
        private RadMenuItem rdmStrumentiLinkDiffVisualizzaLog;
        private RadMenuItem rdmImpostazioniLinkDiff;
        private RadMenuItem rdmImpostazioniLinkDiffSchedulazione;
        private RadMenuItem rdmImpostazioniLinkDiffOggettiCat;
        private RadMenuSeparatorItem radMenuSeparatorItem9;
        private RadMenuSeparatorItem radMenuSeparatorItem15;
        private RadMenuItem rdmAiutoNoteVersione;
        private RadMenuItem rdmImpostazioniArchivSostMagicNumber;

        #endregion Controlli

        /// <summary>
        /// Inizializza oggetti dell'utente richiamante.
        /// </summary>
        public frmMDI()
        {
            // The static switch is turned off before InitializeComponent so that every control
            // created by the designer code is built with it already off.
            RadControl.EnableDpiScaling = false;
            this.InitializeComponent();
            // First pass over icons and localized texts. Its status-bar counter and tile panel are
            // filled only when ClsFramework.IsAuthenticated returns true, and frmMDI_Load calls
            // this method again after the login so they are filled then.
            InitializeDesignComponent();
            // Start in the state where a close asks for confirmation.
            this.isForzaUscitaMdi = false;
            // Publishes this form as the framework's shared sender, so code that reads
            // ClsFramework.senderFramework reaches this window.
            ClsFramework.senderFramework = this;

            #region Splash Screen
            // The constructor blocks the calling thread for two seconds before closing the splash
            // dialog, so the splash stays up at least that long after the form's own setup has
            // run.
            System.Threading.Thread.Sleep(2000);
            frmSplashScreen.CloseDialog();
            #endregion Splash Screen

            // The search command of the user control opens a new document search screen through
            // OpenMdiChildren, the same path as the Documents search menu item, so it gets the
            // same menu rebuild and the same check for an already open screen.
            this.UC_MenuItem.OnRadMenuCercaAccountView += 
                (o, e) =>
                {
                    TelerikWinFormGriglie.frm_RicercaDocumenti form = new frm_RicercaDocumenti();
                    this.OpenMdiChildren(form);
                };

            ((RadPanoramaElement)this.radTile.PanoramaElement).DragDropService = new CustomTileDragDropService((RadPanoramaElement)this.radTile.PanoramaElement);

            // The ping timer starts with the default Windows Forms interval of 100 ms;
            // timerSessionePing_Tick then sets 20000 ms, so the first ping comes almost at once
            // and the later ones every 20 seconds.
            this.timerSessionePing.Tick += timerSessionePing_Tick;
            this.timerSessionePing.Start();
        }

        /// <summary>
        /// Inizializza componeneti visuali
        /// </summary>
        private void InitializeDesignComponent()
        {
            // Called from the constructor, from frmMDI_Load, after a theme or company change,
            // after the quick-access editor and before each child screen opens, so every step here
            // must tolerate running again: texts and icons are simply reassigned and
            // InitRadPanorama clears its tile group before filling it.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                #region Iconset menu
                rdmRootHome.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_home");
                #endregion Iconset menu

                // UC_MenuItem is pointed at radMenuFormChild before InitParentRadMenu, so the
                // control builds its items into that menu and not into another.
                this.UC_MenuItem.ParentRadMenu = this.radMenuFormChild;
                this.UC_MenuItem.InitParentRadMenu();
                // The pending-documents counter and the tiles both read data for the signed-in
                // user and company, so they are filled only once a user is authenticated.
                if (ClsFramework.IsAuthenticated())
                {
                    this.SetStatusBarDocumentiVisione();
                    this.InitRadPanorama();
                }

                #region IconSet
                //Menu
                this.btnPersonalizzaAccRapido.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_personalizza");
                // The three view buttons of the recent list get their icons from the resource
                // names below; the active one is marked later by its border, not by its icon.
                this.btnIconViewMenu.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_griglia");
                this.btnDetailsViewMenu.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_lista");
                this.btnListViewMenu.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_strumenti");
                this.rdmAiutoHelpOnline.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_guida");
                #endregion IconSet

                #region Tootltip
                // Tooltips and labels come from GetMsg by fixed message keys, replacing whatever
                // text the designer code set.
                this.btnIconViewMenu.ToolTipText = this.GetMsg("67831BAE-B16C-4E9D-A924-B4F0B7509324");
                this.btnDetailsViewMenu.ToolTipText = this.GetMsg("76582D2C-0830-4D40-89F0-091EF53133E4");
                this.btnListViewMenu.ToolTipText = this.GetMsg("693769D2-D080-4EA0-951F-1DDD9C73299F");
                #endregion Tootltip

                #region Label
                this.lblOrdinaMenu.Text = this.GetMsg("7DB4D587-9BA3-4B39-AF84-33B7B0DC38E6");
                #endregion

                // Visible texts of buttons, pages and menu items. The tooltip block further down
                // reuses the key of each menu item's text, so a menu item's tooltip repeats its
                // label.
                this.btnPersonalizzaAccRapido.Text = this.GetMsg("5E2BB4BF-BFD7-4832-81F4-8FE72567664C");
                this.frmDesktop.Text = this.GetMsg("AC584604-895B-4AB2-ACB9-AA8E39549898");
                this.layoutControlItem6.Text = this.GetMsg("4FA73349-5482-465A-8A54-9E4A714A3B39");
                this.layoutControlTitolo.Text = this.GetMsg("CC66CBB0-01BD-43A3-BE85-FCB3028234A7");
                this.lblDocumentiVisualizzare.Text = this.GetMsg("5810721B-E9F9-40D4-BE9F-9EA093BAB714");
                this.rdmAiutoHelpOnline.Text = this.GetMsg("FF338475-5C7B-4860-A071-2B6D8FC100ED");
                this.rdmAiutoInformazioni.Text = this.GetMsg("FEBFB48B-2D81-4A19-97F3-8DBE97F3368B");
                this.rdmAiutoNoteVersione.Text = this.GetMsg("A6EA1032-15B2-4EBD-AEA1-28B0154B50D6");
                this.rdmDocumentiFascicoli.Text = this.GetMsg("79AA3258-95F4-477C-B10B-D44731F2A5BA");
                this.rdmDocumentiIndicizzazione.Text = this.GetMsg("2B501A1B-745D-43DB-BDEE-358607B84CEF");
                this.rdmDocumentiRicerca.Text = this.GetMsg("8DAC7555-0FBA-4565-A689-18563488640C");
                this.rdmHomeChiudi.Text = this.GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805");
                this.rdmHomeDesktop.Text = this.GetMsg("F86E7E2B-2709-4FC3-AF26-4914E3E61309");
                this.rdmImpostazioniAnagrafica.Text = this.GetMsg("69BC7097-3163-4092-B6EB-B7981723C4BC");
                this.rdmImpostazioniAnagraficaDitte.Text = this.GetMsg("58E7915C-F3BB-4118-82C9-E979A4BF6DA6");
                this.rdmImpostazioniAnagraficaGruppi.Text = this.GetMsg("E2373F63-A7E9-4C03-BEF3-C3631F89D962");
                this.rdmImpostazioniAnagraficaUtenti.Text = this.GetMsg("C3453CEB-7921-4A00-8003-B67F8C60433F");
                this.rdmImpostazioniArchivSost.Text = this.GetMsg("7139D8A8-991C-4BFB-95A9-3DEDADC65191");
                this.rdmImpostazioniArchivSostCatTipoDoc.Text = this.GetMsg("3B2F7ADA-D743-41DF-85A9-98C13FA6CC41");
                this.rdmImpostazioniArchivSostClassiRagg.Text = this.GetMsg("20AB936E-294D-40D2-8F65-D80A1DD76CE7");
                this.rdmImpostazioniArchivSostMagicNumber.Text = this.GetMsg("9B35A287-9F37-4831-9156-AD641B8732C4");
                this.rdmImpostazioniArchivSostMarcTemp.Text = this.GetMsg("3FE6B84D-2DAA-4892-8162-2DD74E32471B");
                this.rdmImpostazioniArchivSostParametri.Text = this.GetMsg("0F485EA4-7A61-4B37-A6E3-CC36ED480D3A");
                this.rdmImpostazioniArchivSostTipoDoc.Text = this.GetMsg("08C6AEF8-8FFB-4D0D-9A3A-B5EF169CAC5A");
                this.rdmImpostazioniArchivSostVisibVerificatore.Text = this.GetMsg("D1B3808E-D87F-4B91-98B2-9EC8B98A51CA");
                this.rdmImpostazioniCategorie.Text = this.GetMsg("78BCF647-A3F7-4A70-A0A8-379388EC4819");
                this.rdmImpostazioniCategorieMappatura.Text = this.GetMsg("21DCE93A-368A-45B2-946F-ABB26171F829");
                this.rdmImpostazioniCategorieNotifiche.Text = this.GetMsg("79573AA6-3C98-4718-B0E9-704DF5D79927");
                this.rdmImpostazioniCategorieStruttura.Text = this.GetMsg("E2D6A097-FD25-4912-A023-5F72CACE2D14");
                this.rdmImpostazioniFatturaElettronicaMappTipiDoc.Text = this.GetMsg("3A5885AE-AF5E-42B8-8489-82FC176C0EFC");
                this.rdmImpostazioniFatturaElettronicaSoggEmittente.Text = this.GetMsg("D16E3CEE-9894-4E02-9555-47F99871FDDB");
                this.rdmImpostazioniFatturazioneElettronica.Text = this.GetMsg("E2322B2D-14A7-4EAA-896E-FE65C71598EC");
                this.rdmImpostazioniGdpr.Text = this.GetMsg("4733A394-D4DF-4CD1-85B6-CABC5AA91B99");
                this.rdmImpostazioniZalveNix.Text = this.GetMsg("577B0EBB-9DC5-4CC0-819C-02D2CE158734");
                this.rdmImpostazioniIntegrazione.Text = this.GetMsg("EEDA52DE-BAA9-4DA4-A11E-083CEFBB66A8");
                this.rdmImpostazioniIntegrazioneDatabase.Text = this.GetMsg("620ED372-6FCB-43F0-B3FE-C8D52936595E");
                this.rdmImpostazioniIntegrazioneDitte.Text = this.GetMsg("E1BEAF95-A9FA-44DF-B272-376902D13C48");
                this.rdmImpostazioniIntegrazioneNomeFascicoli.Text = this.GetMsg("BF4CEDEC-2799-4067-99BF-D973A4F5EC47");
                this.rdmImpostazioniIntegrazioneOggettiCateg.Text = this.GetMsg("8F991E54-31BC-4DAA-814E-1E48F18BF965");
                this.rdmImpostazioniIntegrazioneTabBaseOggetti.Text = this.GetMsg("78489E4D-920F-4F13-8AD0-B6900571F1D0");
                this.rdmImpostazioniIntegrazioneTabBaseTabGest.Text = this.GetMsg("6DF45EA8-2511-4D10-BC04-8A9E2DD0648C");
                this.rdmImpostazioniIntegrazioneUtenti.Text = this.GetMsg("D119C731-EBF7-453E-98BA-F4E9339A09E1");
                this.rdmImpostazioniLinkDiff.Text = this.GetMsg("630569FD-DB4A-4870-BED7-560CE0FBF8A0");
                this.rdmImpostazioniLinkDiffSchedulazione.Text = this.GetMsg("633AD48F-5F82-4CC7-BF7F-50F57E137F50");
                this.rdmImpostazioniLinkDiffOggettiCat.Text = this.GetMsg("2DADCAF4-21B5-43D1-9630-745B5059E72F");
                this.rdmImpostazioniMetadati.Text = this.GetMsg("69D01AC8-DBCB-48E9-B14A-16B8D8176BE3");
                this.rdmImpostazioniParametri.Text = this.GetMsg("42AA7990-DDDE-4D76-B18F-2126E6DDF9B5");
                this.rdmImpostazioniParametriBarcode.Text = this.GetMsg("19BD2356-9D0B-4D06-93AB-E6301B6AEEF9");
                this.rdmImpostazioniParametriConnessioneDb.Text = this.GetMsg("7FD43FE1-3649-459A-8D50-CDA278E7B0D3");
                this.rdmImpostazioniParametriEmailPec.Text = this.GetMsg("9C8F69AB-80B1-434E-B76C-D545BE4B62BD");
                this.rdmImpostazioniParametriFormatoFogli.Text = this.GetMsg("933E1750-030F-4D98-B807-B8940754F826");
                this.rdmImpostazioniParametriGenerali.Text = this.GetMsg("08648257-9F11-418B-9FAE-D211864C03EC");
                this.rdmImpostazioniParametriOutlook.Text = this.GetMsg("69533E01-BBEC-4CE8-8F64-2A771AFDF87C");
                this.rdmImpostazioniParametriPersonalizzati.Text = this.GetMsg("24512122-6C06-4AB2-B40A-F7049D48A5DF");
                this.rdmImpostazioniParametriScanner.Text = this.GetMsg("7F29D0F4-D8B0-47B1-A8E7-EDBF3FAAF418");
                this.rdmImpostazioniProtocollo.Text = this.GetMsg("2306AC43-BDCA-4627-8EA6-C057C9E752F1");
                this.rdmImpostazioniTabelleBaseStruttura.Text = this.GetMsg("4CEC2AE0-D500-410B-84DB-597F4278B6E6");
                this.rdmImpostazioniWorkflow.Text = this.GetMsg("8DE2DCC1-299F-4029-9BD7-FB3455C72777");
                this.rdmImpostazioniWorkflowModelli.Text = this.GetMsg("41CDE476-96D1-4CFF-B15A-410EB1BEED2B");
                this.rdmImpostazioniWorkflowModelliEmail.Text = this.GetMsg("D72BD959-BA31-4902-BA3F-CC609B1D9216");
                this.rdmImpostazioniWorkflowTask.Text = this.GetMsg("10A2980F-FB94-4A8E-9957-591677354F44");
                this.rdmImpostazioniParametriMessaggiLingua.Text = this.GetMsg("CE27105C-390F-43C1-92C6-6891D293377E");
                this.rdmProfiloCambioDitta.Text = this.GetMsg("EE316EF1-6A52-4B14-AE96-0783291B1D61");
                this.rdmProfiloCambioPassword.Text = this.GetMsg("295705B9-3AC2-415A-A139-3A405AE70054");
                this.rdmProfiloTemi.Text = this.GetMsg("999062E5-9B7C-4A38-8AED-BF539E97DD7F");
                this.rdmRootAiuto.Text = this.GetMsg("AE4A9A7C-F80A-4C39-8522-B717A75714F2");
                this.rdmRootDocumenti.Text = this.GetMsg("B395F271-4215-40E3-8CC4-834683B3AA2F");
                this.rdmRootHome.Text = this.GetMsg("8E0D8419-9137-4E34-A6D3-22A1059340FC");
                this.rdmRootImpostazioni.Text = this.GetMsg("A8E1660B-2438-49CF-9253-A4E0B48E031B");
                this.rdmRootProfilo.Text = this.GetMsg("BB0E6442-BA0F-4049-87EF-915270F98C49");
                this.rdmRootStrumenti.Text = this.GetMsg("E6945E28-70D7-426B-8765-39CADB5752D8");
                this.rdmStrumentiArchiviSostLotti.Text = this.GetMsg("09EC9D8E-5B77-4E5E-914A-4638EF00F688");
                this.rdmStrumentiArchiviSostPdD.Text = this.GetMsg("6D7AB4CE-CD9E-4848-8FCE-0A744BB5CD92");
                this.rdmStrumentiArchivSost.Text = this.GetMsg("79DDD51A-8DE7-46C2-9BC6-D55EE4B7081E");
                this.rdmStrumentiFatturaElettronica.Text = this.GetMsg("5114BDCA-D91A-4747-BC45-32CF6F92F7BF");
                this.rdmStrumentiFatturazioneElettronicaConsole.Text = this.GetMsg("7DA0D368-ED13-44A0-ACCE-593902B736AA");
                this.rdmStrumentiFatturazioneElettronicaSyncPec.Text = this.GetMsg("E2655C9F-2882-4772-BAE9-AF4C90136AD8");
                this.rdmStrumentiLinkDiff.Text = this.GetMsg("19A5EC42-FCD9-4643-856B-B276142AB500");
                this.rdmStrumentiLinkDiffElaborazione.Text = this.GetMsg("55754BF8-BA7D-4F12-85D4-88E026EC0E58");
                this.rdmStrumentiLinkDiffVisualizzaLog.Text = this.GetMsg("340F738A-1B77-45BF-9EBE-37265B752F58");
                this.rdmStrumentiGdprLog.Text = this.GetMsg("E649DC79-5A50-461A-BDC5-3693A530BBA4");
                this.rdmStrumentiTabelleBase.Text = this.GetMsg("DF54638A-19AA-4287-AB16-15A69E26EFA5");
                this.rdmStrumentiTabelleBaseAlimenta.Text = this.GetMsg("142E5BCA-341B-4837-AEED-E7D70B075BFC");
                this.rdmStrumentiTabelleBaseImportExcel.Text = this.GetMsg("5E20CA43-D3FC-433D-A8E7-78611F932C97");
                this.rdmStrumentiWorkflow.Text = this.GetMsg("3205E3C2-3FD7-4287-92B2-E2B5148EDFD2");
                this.rdpviewDocumentiRecenti.Text = this.GetMsg("117208C0-E136-4BCC-B21A-E9950AE8EF4A");
                this.tileGroupElement1.Text = this.GetMsg("9008A7FA-68F8-4F0A-B798-6C3447F3F5D2");
                // Tooltips, read from the same keys as the texts above.
                this.btnPersonalizzaAccRapido.ButtonElement.ToolTipText = this.GetMsg("5E2BB4BF-BFD7-4832-81F4-8FE72567664C");
                this.rdmAiutoHelpOnline.ToolTipText = this.GetMsg("FF338475-5C7B-4860-A071-2B6D8FC100ED");
                this.rdmAiutoInformazioni.ToolTipText = this.GetMsg("FEBFB48B-2D81-4A19-97F3-8DBE97F3368B");
                this.rdmAiutoNoteVersione.ToolTipText = this.GetMsg("A6EA1032-15B2-4EBD-AEA1-28B0154B50D6");
                this.rdmDocumentiFascicoli.ToolTipText = this.GetMsg("79AA3258-95F4-477C-B10B-D44731F2A5BA");
                this.rdmDocumentiIndicizzazione.ToolTipText = this.GetMsg("2B501A1B-745D-43DB-BDEE-358607B84CEF");
                this.rdmDocumentiRicerca.ToolTipText = this.GetMsg("8DAC7555-0FBA-4565-A689-18563488640C");
                this.rdmHomeChiudi.ToolTipText = this.GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805");
                this.rdmHomeDesktop.ToolTipText = this.GetMsg("F86E7E2B-2709-4FC3-AF26-4914E3E61309");
                this.rdmImpostazioniAnagrafica.ToolTipText = this.GetMsg("69BC7097-3163-4092-B6EB-B7981723C4BC");
                this.rdmImpostazioniAnagraficaDitte.ToolTipText = this.GetMsg("58E7915C-F3BB-4118-82C9-E979A4BF6DA6");
                this.rdmImpostazioniAnagraficaGruppi.ToolTipText = this.GetMsg("E2373F63-A7E9-4C03-BEF3-C3631F89D962");
                this.rdmImpostazioniAnagraficaUtenti.ToolTipText = this.GetMsg("C3453CEB-7921-4A00-8003-B67F8C60433F");
                this.rdmImpostazioniArchivSost.ToolTipText = this.GetMsg("7139D8A8-991C-4BFB-95A9-3DEDADC65191");
                this.rdmImpostazioniArchivSostCatTipoDoc.ToolTipText = this.GetMsg("3B2F7ADA-D743-41DF-85A9-98C13FA6CC41");
                this.rdmImpostazioniArchivSostClassiRagg.ToolTipText = this.GetMsg("20AB936E-294D-40D2-8F65-D80A1DD76CE7");
                this.rdmImpostazioniArchivSostMagicNumber.ToolTipText = this.GetMsg("9B35A287-9F37-4831-9156-AD641B8732C4");
                this.rdmImpostazioniArchivSostMarcTemp.ToolTipText = this.GetMsg("3FE6B84D-2DAA-4892-8162-2DD74E32471B");
                this.rdmImpostazioniArchivSostParametri.ToolTipText = this.GetMsg("0F485EA4-7A61-4B37-A6E3-CC36ED480D3A");
                this.rdmImpostazioniArchivSostTipoDoc.ToolTipText = this.GetMsg("08C6AEF8-8FFB-4D0D-9A3A-B5EF169CAC5A");
                this.rdmImpostazioniArchivSostVisibVerificatore.ToolTipText = this.GetMsg("D1B3808E-D87F-4B91-98B2-9EC8B98A51CA");
                this.rdmImpostazioniCategorie.ToolTipText = this.GetMsg("78BCF647-A3F7-4A70-A0A8-379388EC4819");
                this.rdmImpostazioniCategorieMappatura.ToolTipText = this.GetMsg("21DCE93A-368A-45B2-946F-ABB26171F829");
                this.rdmImpostazioniCategorieNotifiche.ToolTipText = this.GetMsg("79573AA6-3C98-4718-B0E9-704DF5D79927");
                this.rdmImpostazioniCategorieStruttura.ToolTipText = this.GetMsg("E2D6A097-FD25-4912-A023-5F72CACE2D14");
                this.rdmImpostazioniFatturaElettronicaMappTipiDoc.ToolTipText = this.GetMsg("3A5885AE-AF5E-42B8-8489-82FC176C0EFC");
                this.rdmImpostazioniFatturaElettronicaSoggEmittente.ToolTipText = this.GetMsg("D16E3CEE-9894-4E02-9555-47F99871FDDB");
                this.rdmImpostazioniFatturazioneElettronica.ToolTipText = this.GetMsg("E2322B2D-14A7-4EAA-896E-FE65C71598EC");
                this.rdmImpostazioniGdpr.ToolTipText = this.GetMsg("4733A394-D4DF-4CD1-85B6-CABC5AA91B99");
                this.rdmImpostazioniZalveNix.ToolTipText = this.GetMsg("577B0EBB-9DC5-4CC0-819C-02D2CE158734");
                this.rdmImpostazioniIntegrazione.ToolTipText = this.GetMsg("EEDA52DE-BAA9-4DA4-A11E-083CEFBB66A8");
                this.rdmImpostazioniIntegrazioneDatabase.ToolTipText = this.GetMsg("620ED372-6FCB-43F0-B3FE-C8D52936595E");
                this.rdmImpostazioniIntegrazioneDitte.ToolTipText = this.GetMsg("E1BEAF95-A9FA-44DF-B272-376902D13C48");
                this.rdmImpostazioniIntegrazioneNomeFascicoli.ToolTipText = this.GetMsg("BF4CEDEC-2799-4067-99BF-D973A4F5EC47");
                this.rdmImpostazioniIntegrazioneOggettiCateg.ToolTipText = this.GetMsg("8F991E54-31BC-4DAA-814E-1E48F18BF965");
                this.rdmImpostazioniIntegrazioneTabBaseOggetti.ToolTipText = this.GetMsg("78489E4D-920F-4F13-8AD0-B6900571F1D0");
                this.rdmImpostazioniIntegrazioneTabBaseTabGest.ToolTipText = this.GetMsg("6DF45EA8-2511-4D10-BC04-8A9E2DD0648C");
                this.rdmImpostazioniIntegrazioneUtenti.ToolTipText = this.GetMsg("D119C731-EBF7-453E-98BA-F4E9339A09E1");
                this.rdmImpostazioniMetadati.ToolTipText = this.GetMsg("69D01AC8-DBCB-48E9-B14A-16B8D8176BE3");
                this.rdmImpostazioniParametri.ToolTipText = this.GetMsg("42AA7990-DDDE-4D76-B18F-2126E6DDF9B5");
                this.rdmImpostazioniParametriBarcode.ToolTipText = this.GetMsg("19BD2356-9D0B-4D06-93AB-E6301B6AEEF9");
                this.rdmImpostazioniParametriConnessioneDb.ToolTipText = this.GetMsg("7FD43FE1-3649-459A-8D50-CDA278E7B0D3");
                this.rdmImpostazioniParametriEmailPec.ToolTipText = this.GetMsg("9C8F69AB-80B1-434E-B76C-D545BE4B62BD");
                this.rdmImpostazioniParametriFormatoFogli.ToolTipText = this.GetMsg("933E1750-030F-4D98-B807-B8940754F826");
                this.rdmImpostazioniParametriGenerali.ToolTipText = this.GetMsg("08648257-9F11-418B-9FAE-D211864C03EC");
                this.rdmImpostazioniParametriOutlook.ToolTipText = this.GetMsg("69533E01-BBEC-4CE8-8F64-2A771AFDF87C");
                this.rdmImpostazioniParametriPersonalizzati.ToolTipText = this.GetMsg("24512122-6C06-4AB2-B40A-F7049D48A5DF");
                this.rdmImpostazioniParametriScanner.ToolTipText = this.GetMsg("7F29D0F4-D8B0-47B1-A8E7-EDBF3FAAF418");
                this.rdmImpostazioniProtocollo.ToolTipText = this.GetMsg("2306AC43-BDCA-4627-8EA6-C057C9E752F1");
                this.rdmImpostazioniTabelleBaseStruttura.ToolTipText = this.GetMsg("4CEC2AE0-D500-410B-84DB-597F4278B6E6");
                this.rdmImpostazioniWorkflow.ToolTipText = this.GetMsg("8DE2DCC1-299F-4029-9BD7-FB3455C72777");
                this.rdmImpostazioniWorkflowModelli.ToolTipText = this.GetMsg("41CDE476-96D1-4CFF-B15A-410EB1BEED2B");
                this.rdmImpostazioniWorkflowModelliEmail.ToolTipText = this.GetMsg("D72BD959-BA31-4902-BA3F-CC609B1D9216");
                this.rdmImpostazioniWorkflowTask.ToolTipText = this.GetMsg("10A2980F-FB94-4A8E-9957-591677354F44");
                this.rdmImpostazioniParametriMessaggiLingua.ToolTipText = this.GetMsg("CE27105C-390F-43C1-92C6-6891D293377E");
                this.rdmProfiloCambioDitta.ToolTipText = this.GetMsg("EE316EF1-6A52-4B14-AE96-0783291B1D61");
                this.rdmProfiloCambioPassword.ToolTipText = this.GetMsg("295705B9-3AC2-415A-A139-3A405AE70054");
                this.rdmProfiloTemi.ToolTipText = this.GetMsg("999062E5-9B7C-4A38-8AED-BF539E97DD7F");
                this.rdmRootAiuto.ToolTipText = this.GetMsg("AE4A9A7C-F80A-4C39-8522-B717A75714F2");
                this.rdmRootDocumenti.ToolTipText = this.GetMsg("B395F271-4215-40E3-8CC4-834683B3AA2F");
                this.rdmRootHome.ToolTipText = this.GetMsg("8E0D8419-9137-4E34-A6D3-22A1059340FC");
                this.rdmRootImpostazioni.ToolTipText = this.GetMsg("A8E1660B-2438-49CF-9253-A4E0B48E031B");
                this.rdmRootProfilo.ToolTipText = this.GetMsg("BB0E6442-BA0F-4049-87EF-915270F98C49");
                this.rdmRootStrumenti.ToolTipText = this.GetMsg("E6945E28-70D7-426B-8765-39CADB5752D8");
                this.rdmStrumentiArchiviSostLotti.ToolTipText = this.GetMsg("09EC9D8E-5B77-4E5E-914A-4638EF00F688");
                this.rdmStrumentiArchiviSostPdD.ToolTipText = this.GetMsg("6D7AB4CE-CD9E-4848-8FCE-0A744BB5CD92");
                this.rdmStrumentiArchivSost.ToolTipText = this.GetMsg("79DDD51A-8DE7-46C2-9BC6-D55EE4B7081E");
                this.rdmStrumentiFatturaElettronica.ToolTipText = this.GetMsg("5114BDCA-D91A-4747-BC45-32CF6F92F7BF");
                this.rdmStrumentiFatturazioneElettronicaConsole.ToolTipText = this.GetMsg("7DA0D368-ED13-44A0-ACCE-593902B736AA");
                this.rdmStrumentiFatturazioneElettronicaSyncPec.ToolTipText = this.GetMsg("E2655C9F-2882-4772-BAE9-AF4C90136AD8");
                this.rdmStrumentiGdprLog.ToolTipText = this.GetMsg("E649DC79-5A50-461A-BDC5-3693A530BBA4");
                this.rdmStrumentiTabelleBase.ToolTipText = this.GetMsg("DF54638A-19AA-4287-AB16-15A69E26EFA5");
                this.rdmStrumentiTabelleBaseAlimenta.ToolTipText = this.GetMsg("142E5BCA-341B-4837-AEED-E7D70B075BFC");
                this.rdmStrumentiTabelleBaseImportExcel.ToolTipText = this.GetMsg("5E20CA43-D3FC-433D-A8E7-78611F932C97");
                this.rdmStrumentiWorkflow.ToolTipText = this.GetMsg("3205E3C2-3FD7-4287-92B2-E2B5148EDFD2");
                this.rdmStrumentiLinkDiff.ToolTipText = this.GetMsg("19A5EC42-FCD9-4643-856B-B276142AB500");
                this.rdmStrumentiLinkDiffElaborazione.ToolTipText = this.GetMsg("55754BF8-BA7D-4F12-85D4-88E026EC0E58");
                this.rdmStrumentiLinkDiffVisualizzaLog.ToolTipText = this.GetMsg("340F738A-1B77-45BF-9EBE-37265B752F58");
                this.rdpviewDocumentiRecenti.ToolTipText = this.GetMsg("117208C0-E136-4BCC-B21A-E9950AE8EF4A");
                this.tileGroupElement1.ToolTipText = this.GetMsg("9008A7FA-68F8-4F0A-B798-6C3447F3F5D2");


                //Scorciatoie
                this.rdmDocumentiIndicizzazione.Shortcuts.Add(new RadShortcut(System.Windows.Forms.Keys.Control, Keys.I));
                this.rdmDocumentiRicerca.Shortcuts.Add(new RadShortcut(System.Windows.Forms.Keys.Control, Keys.R));
                this.rdmDocumentiFascicoli.Shortcuts.Add(new RadShortcut(System.Windows.Forms.Keys.Control, Keys.F));


                //lvDocumentiRecenti
                this.lvDocumentiRecenti.AllowEdit = false;
                // The recent list is view-only: no editing, removal, drag and drop, multiple
                // selection or checkboxes. A document is opened only by double click, in
                // lvDocumentiRecenti_DoubleClick.
                this.lvDocumentiRecenti.AllowRemove = false;
                this.lvDocumentiRecenti.AllowDrop = false;
                this.lvDocumentiRecenti.MultiSelect = false;
                this.lvDocumentiRecenti.ShowCheckBoxes = false;

                // Each docked screen tab gets its own close button.
                this.documentTabStripMDI.ShowItemCloseButton = true;
            }
            catch (Exception exc)
            {
                // A failure is logged under this method's name and any texts not yet reached keep
                // their previous values; the cursor is still reset in finally.
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Funzione ricorsiva wrapper della versione ricorsiva con firma differente per stabilite se è visibile l'elemento
        /// </summary>
        /// <param name="radMenuItemRoot">Elemento padre</param>
        /// <param name="NomeCtlMenu">Nome del settino controllo da cercare</param>
        /// <param name="Visibile">Parametro di output, se visibile o meno</param>
        private void GetVisibilita(RadMenuItem radMenuItemRoot, string NomeCtlMenu, ref bool Visibile)
        {
            // Walks the menu tree depth first from the given root, or from radMenuMDI when the
            // root is null, and sets Visibile to true only when an item named NomeCtlMenu is found
            // visible along a path of visible items. The flag is only ever set, never cleared, so
            // the caller must start it at false, as InitRadPanorama does.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                RadItemOwnerCollection rdmItemCtl = new RadItemOwnerCollection();
                if (radMenuItemRoot != null)
                {
                    rdmItemCtl = radMenuItemRoot.Items;
                }
                else
                {
                    rdmItemCtl = this.radMenuMDI.Items;
                }

                foreach (RadItem item in rdmItemCtl)
                {
                    // The match is on the exact runtime type. Items that are not exactly
                    // RadMenuItem are neither matched nor searched, such as rdmAiutoHelpOnline,
                    // declared as VELTADEX_RadMenuItem. Separators are skipped the same way.
                    if (item.GetType() == typeof(RadMenuItem))
                    {
                        // A name match ends the scan of this level whether the item is visible or
                        // not; a hidden match leaves Visibile as it was, so the answer stays
                        // false.
                        if (item.Name == NomeCtlMenu)
                        {
                            if (item.Visibility == ElementVisibility.Visible)
                            {
                                Visibile = true;
                                break;
                            }
                            else
                            {
                                break;
                            }
                        }
                        else
                        {
                            // Only visible branches are searched, so an item under a collapsed
                            // parent counts as not visible even if its own Visibility is Visible.
                            // For example, a tile pointing at an item below a collapsed root menu
                            // is reported as not visible and left off the panel.
                            if (item.Visibility == ElementVisibility.Visible)
                            {
                                this.GetVisibilita(item as RadMenuItem, NomeCtlMenu, ref Visibile);
                            }
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "GetVisibilita");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Inizializza RadPanorama
        /// </summary>
        private void InitRadPanorama()
        {
            // Loads the quick-access functions of the current user. For each one it builds a tile
            // with text, image and id, wires the tile's Click to the menu item named by
            // FunzioneAccessoRapido, and keeps the tile only when the item named by NomeMenu is
            // visible in the menu built for this user, so the tiles follow the menu's licence and
            // role rules.
            Cls_FW_FunzioniAccessoRapido_Collection collFWFunzAccRapido = Cls_FW_FunzioniAccessoRapido.GetFunzioniAcccessoRapidoByUtente();

            Lanveren.BusinessObject.Utilities.VELTADEX_RadTileElement tileElement = null;
            RadItemOwnerCollection rdmItems = new RadItemOwnerCollection();
            RadItemCollection itemsColl = new RadItemCollection();
            rdmItems = this.radMenuMDI.Items;
            // Cleared first so that the repeated calls from InitializeDesignComponent rebuild the
            // group instead of adding more tiles to it.
            this.tileGroupElement1.Items.Clear();

            foreach (Cls_FW_FunzioniAccessoRapido item in collFWFunzAccRapido)
            {
                Lanveren.BusinessObject.Utilities.VELTADEX_RadTileElement radTileItem = new Lanveren.BusinessObject.Utilities.VELTADEX_RadTileElement();
                radTileItem.Text = item.DescrizioneFunzAccRap;
                radTileItem.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceTileImage(item.NomeRisorsaImg);
                // XXX: Memorzzo la PK nel tag, per salvare, fare update, basta che salvo la struct (ID_FunzioneAccessoRapido-ID_Utente) con tutti i tile aggiornati
                radTileItem.Tag = item.ID_FunzioneAccessoRapido;
                // SaveRadPanorama later reads the Tag set above back with int.TryParse to find the
                // stored row of each tile.
                tileElement = radTileItem;

                // Each root menu item is searched in turn; once the named item is found and wired,
                // the search of that branch stops, but the loop still goes on through the
                // remaining root items.
                foreach (RadItem rdmItem in rdmItems)
                {
                    this.InitRadPanoramaOverMenuItem(rdmItem as RadMenuItem, item, tileElement);
                }

                // Visibility is checked against the item named by NomeMenu, a different property
                // from the one used for wiring above. A tile whose item is hidden, or sits under a
                // hidden parent, is left out of the panel.
                bool visibile = false;
                this.GetVisibilita(null, item.NomeMenu, ref visibile);
                if (visibile)
                {
                    itemsColl.Add(tileElement);
                }
            }

            // AddRange runs only when there is something to add; with no visible functions the
            // group stays empty after the Clear above.
            if (itemsColl.Count > 0)
            {
                this.tileGroupElement1.Items.AddRange(itemsColl);
            }
        }
        /// <summary>
        /// Inizializza RadPanorama sugli elementi della menu
        /// </summary>
        /// <param name="radMenuItemRoot">Elemento padre</param>
        /// <param name="item">Elemento Collection con il tile</param>
        /// <param name="radTileElement">Elemento del tile che si voglioni inizializzare sugli elementi</param>
        private void InitRadPanoramaOverMenuItem(RadMenuItem radMenuItemRoot, Cls_FW_FunzioniAccessoRapido item, Lanveren.BusinessObject.Utilities.VELTADEX_RadTileElement radTileElement)
        {
            // Recursive search for the menu item whose Name equals item.FunzioneAccessoRapido,
            // starting at the given root or at radMenuMDI when it is null. Unlike GetVisibilita it
            // also descends into collapsed items, so a tile is wired even when its target is
            // hidden; InitRadPanorama then drops such tiles by visibility.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                RadItemOwnerCollection rdmItemsPage = new RadItemOwnerCollection();
                if (radMenuItemRoot != null)
                {
                    rdmItemsPage = radMenuItemRoot.Items;
                }
                else
                {
                    rdmItemsPage = this.radMenuMDI.Items;
                }

                foreach (RadItem rdmItemList in rdmItemsPage)
                {
                    // The exact-type check skips separators and items of derived menu types,
                    // neither matching nor descending into them.
                    if (rdmItemList.GetType() == typeof(RadMenuItem))
                    {
                        if (rdmItemList.Name == item.FunzioneAccessoRapido)
                        {
                            //Metodo che attacca l'evento Click dell'elemento a quello del RadTile
                            AttachedMenuEventToRadPanorama(rdmItemList, radTileElement, "Click");

                            // Only the first item with the wanted name at this level is wired; its
                            // siblings and its own children are not searched further.
                            break;
                        }
                        else
                        {
                            this.InitRadPanoramaOverMenuItem(rdmItemList as RadMenuItem, item, radTileElement);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "InitRadPanoramaOverMenuItem");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Attach Events with Reflection
        /// </summary>
        /// <param name="source">Elemento source con cui agganciare l'evento</param>
        /// <param name="target">Elemento target da agganciare l'evento</param>
        /// <param name="events">Gli eventi su cui attacare l'evento</param>
        /// <returns>Booleano che ritorna se è riuscito o meno ad effettuare l'operazione</returns>
        private bool AttachedMenuEventToRadPanorama(object source, object target, params string[] events)
        {
            // For each event name, looks up the event on the source, the source's On plus event
            // name method (instance, public or not), and the event with the same name on the
            // target. It then subscribes on the target a delegate of the source event's handler
            // type, bound to the Invoke method of a MethodAndSource built from that method and the
            // source. InitRadPanoramaOverMenuItem calls it with a menu item as source, a tile as
            // target and the name Click.
            Type sourceType = source.GetType();
            Type targetType = target.GetType();
            // The same Invoke method is used as the delegate body for every event name in the
            // list.
            var method = typeof(MethodAndSource).GetMethod("Invoke");

            foreach (var eventName in events)
            {
                var sourceEvent = sourceType.GetEvent(eventName);
                // Returns false at the first missing event or method; handlers already added for
                // earlier names in the list stay attached to the target.
                if (sourceEvent == null)
                {
                    return false;
                }

                var sourceMethod = sourceType.GetMethod("On" + sourceEvent.Name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                if (sourceMethod == null)
                {
                    return false;
                }

                var targetEvent = targetType.GetEvent(sourceEvent.Name);
                if (targetEvent == null)
                {
                    return false;
                }

                var methodAndSource = new MethodAndSource(sourceMethod, source);

                // Delegate.CreateDelegate binds Invoke to the methodAndSource instance and gives
                // the delegate the source event's handler type. AddEventHandler then needs that
                // type to fit the target's event, which holds when both events use the same
                // handler type, as with EventHandler.
                var evDelegate = Delegate.CreateDelegate(sourceEvent.EventHandlerType, methodAndSource, method);

                targetEvent.AddEventHandler(target, evDelegate);
            }

            return true;
        }
        /// <summary>
        /// Salva RadPanorama
        /// </summary>
        private void SaveRadPanorama()
        {
            // Instance wrapper that saves the desktop tile group through the static overload.
            SaveRadPanorama(this.tileGroupElement1);
        }

        /// <summary>
        /// Salva pannellno
        /// </summary>
        /// <param name="tileGroupElement">TilePanel</param>
        public static void SaveRadPanorama(TileGroupElement tileGroupElement)
        {
            
            // For each tile whose Tag parses as an integer id, reads the user's quick-access row
            // for the current company and login, writes the tile's Column into Ordine and updates
            // the row. Tiles with no Tag or a non-numeric Tag, and ids with no stored row, are
            // skipped. Example: a tile with Tag 7 dragged to column 2 is saved with Ordine 2.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                string warning = "";
                // The foreach casts every item to VELTADEX_RadTileElement. An item of any other type
                // throws, and the catch below ends the save at that item.
                foreach (Lanveren.BusinessObject.Utilities.VELTADEX_RadTileElement radTileElement in tileGroupElement.Items)
                {
                    int idFunzAccRapido;

                    //XXX: Metto il controllo della presenza della PK nel campo tag dell'Item
                    if (!string.IsNullOrEmpty(radTileElement.Tag?.ToString()) && int.TryParse(radTileElement.Tag.ToString(), out idFunzAccRapido))
                    {
                        Cls_FW_UtenteFunzioneAccessoRapido tempCls_FW_UtenteFunzioneAccessoRapido = Cls_FW_UtenteFunzioneAccessoRapido.GetByPk(ClsFramework.CodiceDitta, ClsFramework.Login, idFunzAccRapido);
                        if (tempCls_FW_UtenteFunzioneAccessoRapido != null)
                        {
                            tempCls_FW_UtenteFunzioneAccessoRapido.Ordine = radTileElement.Column;
                            tempCls_FW_UtenteFunzioneAccessoRapido.Update(ref warning);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "SaveRadPanorama");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Chiude il programma
        /// </summary>
        /// <param name="e">Argomenti Evento</param>
        protected override void OnClosing(CancelEventArgs e)
        {
            // This asks for confirmation, saves the tile order and closes all docked windows. Only
            // when they all close does it dispose the desktop, the menu control and the ping
            // timer. All of this is
            // skipped while a process named AggiornaProgrammi is running. In that case the form
            // closes with no question and no save, and base.OnClosing is not called.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                bool isAggiornaProgrammiRunning = false;
                // XXX: Controllo se il processo AggiornaProgrammi è in esecuzione
                System.Diagnostics.Process[] processList = System.Diagnostics.Process.GetProcesses();
                // Every running process is scanned, and the name compare lowers both sides, so any
                // casing of AggiornaProgrammi matches; the loop does not stop at the first hit.
                foreach (System.Diagnostics.Process process in processList)
                {
                    if (process.ProcessName.ToLower() == "AggiornaProgrammi".ToLower())
                    {
                        isAggiornaProgrammiRunning = true;
                    }
                }

                //XXX: AggiornaProgrammi non è in esecuzione e posso chiudere
                if (!isAggiornaProgrammiRunning)
                {
                    // Se da frmLogin è stato chiuso su no e siamo usciti esco anche l'mdi senza fare altre domande
                    if (!this.isForzaUscitaMdi)
                    {
                        // Answering No cancels the close and returns before anything is saved,
                        // closed or disposed.
                        var res = ClsMessaggioCustom.show(enumErrore.MESSAGGI_431, MessageBoxButtonsBF.YesNo);
                        if (res == DialogResultBF.No)
                        {
                            e.Cancel = true;
                            return;
                        }
                    }

                    // Tile order is saved before the windows are closed, so it is written even if
                    // a screen then refuses to close and the whole close is cancelled.
                    this.SaveRadPanorama();
                    // The screens are closed before the desktop; CloseAllWindows returns false if
                    // any docked window stays open, and the close is then cancelled before
                    // anything is disposed.
                    bool isCloseAll = radDockMDI.DocumentManager.DocumentArray.Where(w => w != frmDesktop).All(w => radDockMDI.CloseWindow(w))
                        && radDockMDI.CloseAllWindows();
                    if (!isCloseAll)
                    {
                        e.Cancel = true;
                        return;
                    }
                    if (!frmDesktop.IsDisposed)
                    {
                        frmDesktop.Dispose();
                    }
                    if (!this.UC_MenuItem.IsDisposed)
                    {
                        this.UC_MenuItem.Dispose();
                    }
                    CC_Elimina = true;
                    // Disposing the ping timer stops the 20-second session ping for good.
                    timerSessionePing.Dispose();

                    e.Cancel = !isCloseAll;

                    // base.OnClosing raises the form's Closing event for any other subscribers.
                    base.OnClosing(e);
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "OnClosing");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Gestice il caricamento del Form
        /// - Se credenziali non ci sono visualizza il login form, se non faccio il login chiudo la pagina
        /// - Inizializza il login
        /// - Inizializza le voci del menu
        /// - Setta la footer ripulendola
        /// </summary>
        private void frmMDI_Load(object sender, EventArgs e)
        {
            // Signs the user in and builds the window for that user. The login, the menu build and
            // the theme must run before InitializeDesignComponent, whose authenticated branch
            // needs a signed-in user, and the recent list is bound before its sort handler and
            // first sort descriptor are set.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.radMenuMDI.Visible = true;
                // When InitLogin returns false, the whole setup below is skipped.
                if (InitLogin())
                {
                    Login.FrmLogin frmLogin = null;
                    // An empty login means no user is signed in yet, so the login dialog is shown;
                    // a login already present skips it.
                    if (ClsFramework.Login == string.Empty)
                    {
                        frmLogin = new Login.FrmLogin(false);
                        // Mono's Application.Exit (the login's refusals) raises this form's Closing too: no question before a sign-in.
                        this.isForzaUscitaMdi = true;
                        frmLogin.ShowDialog(this);
                        this.isForzaUscitaMdi = false;
                        // GetAttivaProgramma false means the program must not start: the form
                        // closes without the exit question and the process ends with exit code 0.
                        if (!frmLogin.GetAttivaProgramma())
                        {
                            this.isForzaUscitaMdi = true;
                            this.Close();
                            // Under Mono the login's Application.Exit disposed this window and ended only the dialog's loop.
                            Environment.Exit(0);
                            return;
                        }
                    }

                    if (ClsFramework.Login != string.Empty)
                    {
                        // Menu building is skipped entirely when started from the SDK; when
                        // started stand-alone from outside, every menu entry is collapsed instead
                        // of being built.
                        if (!ClsFramework.IsLanciatoDaSDK)
                        {
                            if (!ClsFramework.IsLanciatoStandaloneDaEsterno)
                            {
                                // When the menu build fails in the licence checks, InitRadMenuItem
                                // has already raised isForzaUscitaMdi, so this close asks no
                                // question in that case.
                                if (InitRadMenuItem())
                                {
                                    this.radMenuMDI.Visible = true;
                                }
                                else
                                {
                                    this.Close();
                                    return;
                                }
                            }
                            else
                            {
                                //XXX: Se il programma viene lanciato in standalone da esterno allora non deve avere nessuna pagina o comando
                                this.MDI_MenuItemReset();
                            }
                        }

                        // The login dialog is disposed only after the menu has been built; it is
                        // null when no dialog was shown.
                        if (frmLogin != null && !frmLogin.IsDisposed)
                        {
                            frmLogin.Dispose();
                        }
                    }
                    else
                    {
                        this.Close();
                        return;
                    }

                    // The application theme is set first; then texts, icons and tiles are
                    // refreshed now that the user is known, and the status bar and the
                    // pending-documents counter are filled.
                    ClsUtilityTelerik.InizializzaApplicationTheme(IsDesignMode, true);
                    InitializeDesignComponent();
                    SetStatusBar();
                    SetStatusBarDocumentiVisione();

                    string parValue = string.Empty;
                    // The refresh period is a per-company, per-login parameter in minutes.
                    // Example: a value of 5 gives 5 * 60 * 1000 = 300000 ms. An empty,
                    // non-numeric, zero or negative value, or a parameter that cannot be read,
                    // leaves the timer stopped.
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.TEMPO_REFRESH_RIQUADRO_DOCUMENTI, ClsFramework.CodiceDitta, ClsFramework.Login, out parValue))
                    {
                        if (!string.IsNullOrEmpty(parValue))
                        {
                            int intPar = 0;
                            if (int.TryParse(parValue, out intPar) && intPar > 0)
                            {
                                this.timerDocumentiInVisione.Interval = intPar * 60 * 1000;
                                this.timerDocumentiInVisione.Start();
                            }
                        }
                    }

                    // The list starts in icon view, and the icon button is drawn with a border to
                    // mark it as the active view.
                    this.lvDocumentiRecenti.ViewType = ListViewType.IconsView;
                    this.btnIconViewMenu.DrawBorder = true;
                    this.BindingDocumentiRecenti();
                    // The sort handler is attached before the first descriptor is added, so adding
                    // the Data descriptor below goes through SortDescriptors_CollectionChanged
                    // like any later change.
                    this.lvDocumentiRecenti.SortDescriptors.CollectionChanged += this.SortDescriptors_CollectionChanged;
                    this.lvDocumentiRecenti.EnableSorting = true;
                    this.lvDocumentiRecenti.EnableColumnSort = true;
                    // Initial sort is on Data, ascending.
                    SortDescriptor item = new SortDescriptor("Data", ListSortDirection.Ascending);
                    this.lvDocumentiRecenti.SortDescriptors.Add(item);

                    // Called directly so the icon view layout of SetupIconsView is applied to the
                    // list now.
                    this.radLvDocumentiRecenti_ViewTypeChanged(this, EventArgs.Empty);

                    // The main window is shown maximized once everything is set up.
                    this.WindowState = FormWindowState.Maximized;
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "frmMDI_Load");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Inizializza la finestra di login
        /// </summary>
        /// <returns>True se la connessione è andata a buon fine</returns>
        private bool InitLogin()
        {
            // Returns false only when, after the connection dialog, there is still no active
            // connection; every other path, including an exception, ends in true.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //XXX: Se la connessione fallisce, visualizzo la maschera di configurazione parametri di connessione
                bool isError = ClsFramework.CreaConnessioneAlDb(true);
                // CreaConnessioneAlDb may report an error while a connection is still active, so
                // the base form's IsConnessioneAttiva has the final word.
                if (isError)
                {
                    //XXX: Ora devo controllare se ha avuto errori, devo provare a vedere se è riuscito a connettersi
                    isError = !base.IsConnessioneAttiva;
                }

                //XXX: Quindi se non sono riuscito a connettermi, visulizzo il form
                if (isError)
                {
                    // The connection dialog is shown modally and disposed by the using block; the
                    // connection state is read again after it closes, and only that second reading
                    // decides.
                    using (Frm_ParametriConnessione fParCon = new Frm_ParametriConnessione())
                    {
                        fParCon.WindowState = FormWindowState.Normal;

                        fParCon.ShowDialog();
                    }

                    isError = !base.IsConnessioneAttiva;
                    if (isError)
                    {
                        return false;
                    }
                }
            }
            catch (Exception exc)
            {
                // An exception is logged and the method then goes on to return true.
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "InitLogin");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return true;
        }
        /// <summary>
        /// Inizializza le voci del menù
        /// </summary>
        /// <returns>True se l'inizializzazione delle voci del menù è andata a buon fine</returns>
        private bool InitRadMenuItem()
        {
            // Rebuilds the main menu from scratch: collapses everything, adds the theme entries,
            // asks ClsSecurity whether the user holds each module, then shows the items allowed by
            // those modules and by the user's role. Returns false with isForzaUscitaMdi raised
            // when any licence check fails or neither BASE nor ARCH_SUP is granted, false without
            // raising it after an exception, and true otherwise.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                bool baseLic = false;
                bool arcSup = false;
                bool arcSost = false;
                bool mailMan = false;
                bool dataSyn = false;
                bool workFlow = false;
                bool FexWeb = false;
                bool linkDiff = false;
                // Passed as the second argument to every module check and not changed in this
                // method.
                bool utenteAbilitato = true;
                bool errorLicence = false;

                // BeginInit here and EndInit in the finally block bracket the whole rebuild, early
                // returns included.
                this.radMenuMDI.BeginInit();

                // The reset comes first so that only items activated below end up visible,
                // whatever the menu showed before this call.
                this.MDI_MenuItemReset();
                this.MDI_MenuAddItemTema();

                using (ClsSecurity securityGest = new ClsSecurity(this))
                {
                    securityGest.senderPerGestore = this;
                    baseLic = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.BASE, utenteAbilitato);
                    // ClsSecurity.CC_Failed is read after each module check; any failure marks a
                    // licence error, which is handled once all the checks have run.
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    arcSup = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ARCH_SUP, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    arcSost = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ARCH_SOST, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    // Mail and PEC both grant the same flag; with the || operator the PEC check
                    // runs only when the mail check returned false.
                    mailMan = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.MAIL_MAN, utenteAbilitato) ||
                                securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.PEC_MAN, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    dataSyn = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.DATASYNCH, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    workFlow = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.WORKFLOW, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    FexWeb = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FEXWEB, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    linkDiff = securityGest.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.LINKDIFF, utenteAbilitato);
                    if (ClsSecurity.CC_Failed)
                    {
                        errorLicence = true;
                    }
                    if (errorLicence)
                    {
                        List<ClsErrore> lstErr = ClsException.GetListaMessaggiErrore();
                        if (lstErr.Count > 0)
                        {
                            string messaggi = null;
                            // Each message description is followed by a newline. messaggi starts
                            // as null, and string concatenation treats null as empty, so the
                            // result begins directly with the first description.
                            lstErr.ForEach(x => messaggi += x.Descrizione + Environment.NewLine);
                            // The message type is switched to enumMessaggeType.MessageBox before
                            // the joined messages are reported.
                            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                            ClsException.GestException(messaggi, enumErrorType.SISTEMA, "InitRadMenuItem");
                        }

                        this.isForzaUscitaMdi = true;
                        return false;
                    }
                    //XXX: Mi faccio dire se l'utente ha abilitazione alla licenza
                    else if (!(arcSup || baseLic))
                    {
                        //XXX: l'utente non ha abilitazione nè alla licenza, chiudo
                        ClsException.GestException(enumErrore.LICENZA_PROGRAMMA_NON_INSTALLATA, enumErrorType.SISTEMA);
                        this.isForzaUscitaMdi = true;
                        return false;
                    }
                    else
                    {
                        // These items are shown to every user who passed the licence checks:
                        // close, the help entries, themes, desktop, search, dossiers, company and
                        // password change, and base table feeding.
                        this.MDI_MenuItemActivate(this.rdmHomeChiudi);

                        #region Menù Guida
                        this.MDI_MenuItemActivate(this.rdmAiutoInformazioni);
                        this.MDI_MenuItemActivate(this.rdmAiutoHelpOnline);
                        this.MDI_MenuItemActivate(this.rdmAiutoNoteVersione);
                        #endregion Menù Guida

                        #region Menù Profilo
                        this.MDI_MenuItemActivate(this.rdmProfiloTemi);
                        #endregion Menù Profilo

                        #region Menù Archivio
                        this.MDI_MenuItemActivate(this.rdmHomeDesktop);
                        #endregion Menù Archivio

                        #region Menù Documenti
                        this.MDI_MenuItemActivate(this.rdmDocumentiRicerca);
                        this.MDI_MenuItemActivate(this.rdmDocumentiFascicoli);
                        #endregion Menù Documenti

                        #region Menù Impostazioni
                        this.MDI_MenuItemActivate(this.rdmProfiloCambioDitta);
                        this.MDI_MenuItemActivate(this.rdmProfiloCambioPassword);
                        this.MDI_MenuItemActivate(this.rdmStrumentiTabelleBaseAlimenta);
                        // The protocol settings need the protocol enablement of the user, whatever
                        // the licences.
                        if (ClsUtenti.IsUtenteAbilitatoProtocollo())
                        {
                            this.MDI_MenuItemActivate(this.rdmImpostazioniProtocollo);
                        }
                        #endregion Menù Impostazioni

                        #region Menù Strumenti
                        // With the BASE licence the four add-on flags are cleared, so a BASE user
                        // never gets the data-sync, mail, FexWeb or link items even when those
                        // modules are granted. Example: baseLic true and dataSyn true leaves the
                        // SyncPec tool hidden. arcSost and workFlow are not cleared.
                        if (baseLic)
                        {
                            dataSyn = false;
                            mailMan = false;
                            FexWeb = false;
                            linkDiff = false;
                        }

                        // ARCH_SUP brings indexing, the base table tools, the Excel import and the
                        // scanner and sheet format settings.
                        if (arcSup)
                        {
                            this.MDI_MenuItemActivate(this.rdmDocumentiIndicizzazione);
                            this.MDI_MenuItemActivate(this.rdmStrumentiTabelleBase);
                            this.MDI_MenuItemActivate(this.rdmStrumentiTabelleBaseImportExcel);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriScanner);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriFormatoFogli);
                        }

                        //Accesso solo per amministratore
                        if (ClsFramework.IsAmministratore)
                        {
                            this.MDI_MenuItemActivate(this.rdmImpostazioniGdpr);
                            this.MDI_MenuItemActivate(this.rdmStrumentiGdprLog);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriMessaggiLingua);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniAnagraficaDitte);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniAnagraficaUtenti);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniAnagraficaGruppi);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniMetadati);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriConnessioneDb);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniCategorieStruttura);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniTabelleBaseStruttura);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriBarcode);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniCategorieNotifiche);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniCategorieMappatura);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriGenerali);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniParametriPersonalizzati);
                            // Outlook and email/PEC settings also need ARCH_SOST; the integration
                            // settings need FexWeb, and the two link-diff settings need both
                            // FexWeb and ARCH_SUP.
                            if (arcSost)
                            {
                                this.MDI_MenuItemActivate(this.rdmImpostazioniParametriOutlook);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniParametriEmailPec);
                            }

                            if (FexWeb)
                            {
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneDatabase);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneDitte);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneNomeFascicoli);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneOggettiCateg);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneTabBaseOggetti);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneTabBaseTabGest);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniIntegrazioneUtenti);

                                if (arcSup)
                                {
                                    this.MDI_MenuItemActivate(this.rdmImpostazioniLinkDiffSchedulazione);
                                    this.MDI_MenuItemActivate(this.rdmImpostazioniLinkDiffOggettiCat);
                                }
                            }

                        }

                        // The link-diff tools need both FexWeb and ARCH_SUP, the same pair that
                        // gives administrators the link-diff settings above, but here for any
                        // user.
                        if (FexWeb)
                        {
                            if (arcSup)
                            {
                                this.MDI_MenuItemActivate(this.rdmStrumentiLinkDiffElaborazione);
                                this.MDI_MenuItemActivate(this.rdmStrumentiLinkDiffVisualizzaLog);
                            }
                        }

                        // mailMan brings the lot and distribution package tools to every user, and
                        // the preservation settings only to administrators.
                        if (mailMan)
                        {
                            this.MDI_MenuItemActivate(this.rdmStrumentiArchiviSostLotti);
                            this.MDI_MenuItemActivate(this.rdmStrumentiArchiviSostPdD);

                            if (ClsFramework.IsAmministratore)
                            {
                                this.MDI_MenuItemActivate(this.rdmImpostazioniZalveNix);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostCatTipoDoc);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostClassiRagg);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostMagicNumber);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostDelegati);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostMarcTemp);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostParametri);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostTipoDoc);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostVisibVerificatore);
                            }
                        }

                        // rdmImpostazioniArchivSostVisibVerificatore, already given to
                        // administrators above, is here also given to conservator users, again
                        // only when mailMan holds.
                        if (ClsFramework.IsAmministratore || ClsASLottiTestata.IsUtenteConservatore())
                        {
                            if (mailMan)
                            {
                                this.MDI_MenuItemActivate(this.rdmImpostazioniArchivSostVisibVerificatore);
                            }
                        }

                        // dataSyn brings the SyncPec tool and the two electronic invoice mapping
                        // settings. The console item also needs the company parameter checked
                        // below to read S, compared after trimming and ignoring case.
                        if (dataSyn)
                        {
                            this.MDI_MenuItemActivate(this.rdmStrumentiFatturazioneElettronicaSyncPec);
                            // rdmImpostazioniZalveNix can be enabled by mailMan for
                            // administrators, by dataSyn, or by linkDiff. Any one of them is
                            // enough.
                            this.MDI_MenuItemActivate(this.rdmImpostazioniZalveNix);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniFatturaElettronicaMappTipiDoc);
                            this.MDI_MenuItemActivate(this.rdmImpostazioniFatturaElettronicaSoggEmittente);

                            string parValue = string.Empty;
                            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_MOSTRA_FUNZIONALITA_POSTEITALANE, ClsFramework.CodiceDitta, ClsFramework.Login, out parValue) && parValue.Trim().ToLower() == "S".ToLower())
                            {
                                this.MDI_MenuItemActivate(this.rdmStrumentiFatturazioneElettronicaConsole);
                            }
                        }

                        if (linkDiff)
                        {
                            this.MDI_MenuItemActivate(this.rdmImpostazioniZalveNix);
                        }

                        // workflow shows the workflow console to every enabled user; models, tasks
                        // and email models need an administrator or the workflow super user.
                        if (workFlow)
                        {
                            this.MDI_MenuItemActivate(this.rdmStrumentiWorkflow);

                            bool isSuperUtenteWorkFlow = false;
                            string superUtenteWorkFlow = string.Empty;
                            ClsUtenti.IsSuperUtenteWorkFlow(out isSuperUtenteWorkFlow, out superUtenteWorkFlow);
                            if (ClsFramework.IsAmministratore || isSuperUtenteWorkFlow)
                            {
                                this.MDI_MenuItemActivate(this.rdmImpostazioniWorkflowModelli);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniWorkflowTask);
                                this.MDI_MenuItemActivate(this.rdmImpostazioniWorkflowModelliEmail);
                            }
                        }
                        #endregion Menù Strumenti

                        //Verficatore
                        string verificatore;
                        // A verifier loses everything activated above: InitUtenteVerificatoreUI
                        // resets the menu and keeps only a small set of items.
                        if (ClsASLottiTestata.IsUtenteVerificatore(out verificatore))
                        {
                            this.InitUtenteVerificatoreUI();
                        }
                        
                        // rdmAiutoInformazioni is turned on again after a possible verifier reset
                        // unless the program type is StandAlone_Esterno; outside the verifier case
                        // it was already shown above, so this changes nothing.
                        if (ClsFramework.TipoProgramma != ClsStrutture.enumTipoProgramma.StandAlone_Esterno)
                        {
                            this.MDI_MenuItemActivate(this.rdmAiutoInformazioni);
                        }

                        return true;
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "InitRadMenuItem");
            }
            finally
            {
                this.radMenuMDI.EndInit();
                Cursor.Current = Cursors.Default;
            }

            // Reached only after an exception, since every other path returns inside the try
            // block.
            return false;
        }

        /// <summary>
        /// Inizializza l'UI per l'utente verificatore
        /// </summary>
        private void InitUtenteVerificatoreUI()
        {
            // Leaves a verifier only close, online help, release notes, desktop and distribution
            // packages, hides the search entry and its separator in the child menu by item name,
            // and hides both pending-documents labels of the status bar.
            this.MDI_MenuItemReset();

            this.MDI_MenuItemActivate(this.rdmHomeChiudi);
            this.MDI_MenuItemActivate(this.rdmAiutoHelpOnline);
            this.MDI_MenuItemActivate(this.rdmAiutoNoteVersione);
            this.MDI_MenuItemActivate(this.rdmHomeDesktop);
            this.MDI_MenuItemActivate(this.rdmStrumentiArchiviSostPdD);

            this.UC_MenuItem.ParentRadMenu.Items["radmnuSeparator1"].Visibility = ElementVisibility.Collapsed;
            this.UC_MenuItem.ParentRadMenu.Items["radmnuCerca"].Visibility = ElementVisibility.Collapsed;

            //La statusbar non va visualizzata
            this.lblDocumentiVisualizzare.Visibility = ElementVisibility.Collapsed;
            this.lblNumDocVisualizzare.Visibility = ElementVisibility.Collapsed;
        }

        /// <summary>
        /// Gestice il cambio del temo    
        /// </summary>
        private void CambioTemaApplication_Click(object sender, EventArgs e)
        {
            // Runs only for menu items with a Tag, as the theme entries built by
            // MDI_MenuAddItemTema are, each carrying its theme id.
            if (sender != null && sender is RadMenuItem && ((RadMenuItem)sender).Tag != null)
            {
                // The change is refused with a warning unless the dock is empty or holds only one
                // window, named frmDesktop, compared ignoring case.
                if (!(this.radDockMDI.DocumentManager.DocumentArray.Length == 0
                        || (
                             this.radDockMDI.DocumentManager.DocumentArray.Length == 1
                             && this.radDockMDI.DocumentManager.DocumentArray[0].Name.ToLower() == "frmDesktop".ToLower()
                           )))
                {
                    ClsException.GestException(enumErrore.CHIUDI_PAGINE_CAMBIO_TEMA, enumErrorType.AVVERTENZA);
                    return;
                }

                // Convert.ToInt32 turns the boxed theme id from the Tag back into an int.
                int idTema = System.Convert.ToInt32(((RadMenuItem)sender).Tag);
                ClsUtilityTelerik.InizializzaApplicationTheme(base.IsDesignMode, idTema);
                // Texts, icons and tiles are reassigned after the theme change.
                InitializeDesignComponent();
            }
        }

        /// <summary>
        /// Aggiugne le voci di menu per la gestione dei temi
        /// </summary>
        private void MDI_MenuAddItemTema()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // One menu entry per theme from ClsTemi.GetTemi, each wired to
                // CambioTemaApplication_Click with its theme id as Tag and its description as
                // text, appended under rdmProfiloTemi.
                List<ClsTemi> lstTemi = ClsTemi.GetTemi();
                foreach (ClsTemi item in lstTemi)
                {
                    RadMenuItem temp = new RadMenuItem();
                    temp.Click += CambioTemaApplication_Click;
                    temp.Tag = item.idTema;
                    temp.Text = item.Descrizione;
                    this.rdmProfiloTemi.Items.Add(temp);
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "MDI_MenuAddItemTema");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Resetta il menu nascondendo tutte le voci ricorsivamente
        /// </summary>
        private void MDI_MenuItemReset()
        {
            // Starts the recursive reset from the top of radMenuMDI.
            MDI_MenuItemReset(null);
        }

        /// <summary>
        /// Resetta il menu nascondendo tutte le voci con firma diversa per memorizzare ricorsivamente gli elementi
        /// </summary>
        /// <param name="radMenuItemRoot">Elemento padre, Chiamata ricorsiva</param>
        private void MDI_MenuItemReset(RadMenuItem radMenuItemRoot)
        {
            // Collapses every RadMenuItem and RadMenuSeparatorItem in the tree, depth first. The
            // checks use the exact runtime type, so items of a derived type keep their visibility
            // and their children are not visited.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                RadItemOwnerCollection rdmItems = new RadItemOwnerCollection();
                if (radMenuItemRoot != null)
                {
                    rdmItems = radMenuItemRoot.Items;
                }
                else
                {
                    rdmItems = this.radMenuMDI.Items;
                }

                foreach (RadItem item in rdmItems)
                {
                    if (item.GetType() == typeof(RadMenuItem))
                    {
                        item.Visibility = ElementVisibility.Collapsed;
                        this.MDI_MenuItemReset(item as RadMenuItem);
                    }
                    else if (item.GetType() == typeof(RadMenuSeparatorItem))
                    {
                        item.Visibility = ElementVisibility.Collapsed;
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "MDI_MenuItemReset");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Attiva ricorsivamente tutti gli elementi padri della voce di menù
        /// </summary>
        /// <param name="radMenuItemRoot">Elemento padre</param>
        private void MDI_MenuItemActiveParent(RadMenuItem radMenuItemRoot)
        {
            // Walks upward from an item: each RadMenuItem ancestor is made visible, and at each
            // step a separator placed just before the current item is shown too. The walk stops at
            // the first HierarchyParent that is not a RadMenuItem. Example: for an item two levels
            // deep it shows the parent and grandparent, plus any separator just before the item
            // and just before its parent.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (radMenuItemRoot != null && radMenuItemRoot.HierarchyParent != null && radMenuItemRoot.HierarchyParent is RadMenuItem)
                {
                    RadMenuItem parent = radMenuItemRoot.HierarchyParent as RadMenuItem;
                    parent.Visibility = ElementVisibility.Visible;
                    if (radMenuItemRoot.Previous is RadMenuSeparatorItem)
                    {
                        (radMenuItemRoot.Previous as RadMenuSeparatorItem).Visibility = ElementVisibility.Visible;
                    }
                    this.MDI_MenuItemActiveParent(parent);
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "MDI_MenuItemActiveParent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Attiva un elemento della voce di menu
        /// </summary>
        /// <param name="radMenuItemRoot">Voce di menù</param>
        private void MDI_MenuItemActivate(RadMenuItem radMenuItemRoot)
        {
            // A nested item alone would be unreachable under collapsed parents, so the whole
            // parent chain is shown too; children are not touched. The item must not be null, as
            // it is used with no check.
            radMenuItemRoot.Visibility = ElementVisibility.Visible;
            this.MDI_MenuItemActiveParent(radMenuItemRoot);
        }

        /// <summary>
        /// Setta lo stato della toobar
        /// </summary>
        private void SetStatusBar()
        {
            // Only re-initializes UC_MenuItem's items in radMenuFormChild; it runs again after a
            // company change.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.UC_MenuItem.InitParentRadMenu();
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "SetStatusBar");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Imposta lo stato dell'indicatore documenti da visualizzare
        /// </summary>
        private void SetStatusBarDocumentiVisione()
        {
            // Starts from the idle state, with plain icon, empty text and the no-documents
            // tooltip, and switches to the alert state only when the count for the current login
            // and company is above zero. Example: a count of 3 sets the text to 3 and the tooltip
            // to the fixed prefix followed by 3 and documenti.
            this.lblNumDocVisualizzare.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_avviso_documenti");
            this.lblNumDocVisualizzare.ToolTipText = "Non ci sono documenti da visualizzare";
            this.lblNumDocVisualizzare.Text = "";

            int numDocVisualizzazione = ClsDocumentiVisione.GetCountAllCollectionByLoginDitta();
            if (numDocVisualizzazione > 0)
            {
                this.lblNumDocVisualizzare.Image = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetResourceIcon("icon_avviso_documenti_alert");
                this.lblNumDocVisualizzare.Text = numDocVisualizzazione.ToString();
                // The text colour follows the theme flag isTemaScuro: black when it is true, white
                // otherwise. The idle state leaves ForeColor unchanged, but its text is empty.
                this.lblNumDocVisualizzare.ForeColor = ClsUtilityTelerik.isTemaScuro ? Color.Black : Color.White;
                this.lblNumDocVisualizzare.ToolTipText = "Premi per visualizzare " + numDocVisualizzazione.ToString() + " documenti";
            }
        }

        /// <summary>
        /// Evento ping per verificare lo stato del la connessione
        /// </summary>
        private void timerSessionePing_Tick(object sender, EventArgs e)
        {
            // Setting Interval on every tick only matters on the first, which moves the period
            // from the starting default to 20000 ms.
            this.timerSessionePing.Interval = 20000; //XXX: Ogni 20 secondi
            ClsSecurity.EliminaImpegnoModuliUtenteStoredProcedure();
        }

        /// <summary>
        /// Evento che gestisce il tick del timer per l'aggioarnamento dei documenti in visualizzazione
        /// </summary>
        private void timerDocumentiInVisione_Tick(object sender, EventArgs e)
        {
            // Recounts the pending documents at the period set in frmMDI_Load.
            SetStatusBarDocumentiVisione();
        }

        /// <summary>
        /// Gestisce l'evento quando viene cliccata la label che mostra i documenti da visualizzare
        /// </summary>
        private void lblNumDocVisualizzare_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The filter screen opens when there are pending documents, or for protocol users
                // even with none; otherwise only a warning is shown and nothing opens.
                if (ClsDocumentiVisione.GetCountAllCollectionByLoginDitta() == 0 && !ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_DA_VISUALIZZARE, enumErrorType.AVVERTENZA);
                    return;
                }

                TelerikWinFormGriglie.frmFiltroDocumentiInVisualizzazione frmFiltroDocumento = new frmFiltroDocumentiInVisualizzazione();

                //XXX: Non faccio aprire 2 pagine di elenco documenti da visionare contemporaneamenet
                foreach (var childForm in radDockMDI.DocumentManager.DocumentArray)
                {
                    // Only host windows are checked: one whose content has the filter form's type
                    // and whose Tag equals the new form's Tag counts as already open. Answering
                    // anything but Yes breaks out and opens another; Yes focuses the open one and
                    // returns without showing the new form.
                    if (childForm.GetType() != typeof(DocumentWindow)
                            && ((HostWindow)childForm).Content.GetType() == frmFiltroDocumento.GetType()
                            && childForm.Tag == frmFiltroDocumento.Tag
                        )
                    {
                        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.MESSAGGI_1807) != DialogResultBF.Yes)
                        {
                            break;
                        }
                        childForm.Focus();
                        return;
                    }
                }
                // The new form becomes an MDI child of this window, receives this window through
                // SetText, and is shown and selected.
                frmFiltroDocumento.MdiParent = this;
                frmFiltroDocumento.SetText(this);
                frmFiltroDocumento.Show();
                frmFiltroDocumento.Select();
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "lblNumDocVisualizzare_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Gestisce il key down del form
        /// </summary>
        /// <param name="msg">Messaggio di keydown</param>
        /// <param name="keyData">Key pressed</param>
        /// <returns>True se la gestione dell'evento è andata a buon fine</returns>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // F1 opens the online manual with the system's default handler and returns true to
                // mark the key handled; every other key goes to the base form, also after an
                // exception.
                if (keyData == Keys.F1)
                {
                    System.Diagnostics.Process.Start("https://helpdesk.example/manuale/index.html");
                    return true;
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "ProcessCmdKey");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

            return base.ProcessCmdKey(ref msg, keyData);
        }
        /// <summary>
        /// Apre la pagina come finestra di dialogo
        /// </summary>
        /// <param name="frm">Pagina GUI da aprire</param>
        private void OpenMdiShowDialog(Lanveren.BusinessObject.Utilities.VELTADEX_RadForm frm)
        {
            // XXX: Inzillizzo le voci di menu per sicurtà, se nel frattempo l'utente ha cambiatoa il ruolo (amministratore)
            this.InitRadMenuItem();
            // Texts, icons and tiles are refreshed after the menu rebuild; the form is then shown
            // modally at screen centre and disposed once it closes, so callers must not use it
            // afterwards.
            this.InitializeDesignComponent();
            frm.StartPosition = FormStartPosition.CenterScreen;
            frm.ShowDialog();
            frm.Dispose();
        }
        /// <summary>
        /// Apre la pagina dell'mdi figlia con un controllo di sicurezza, ovvero si chiede agli utenti se chiudere il programma esistente nel caso sia gia aperto con conmferma
        /// </summary>
        /// <param name="form">Pagina da aprire</param>
        private void OpenMdiChildren(Lanveren.BusinessObject.Utilities.VELTADEX_RadForm form)
        {
            // Rebuilds the menu, refreshes texts, then looks for an open screen of the same type
            // and Tag. If one exists the user is asked: Yes selects it and returns, any other
            // answer opens the new form beside it. With no match the form becomes an MDI child and
            // is shown and selected.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //XXX: Riesamina se un qualcuno di interamente cambiato mentre il form era già aperto
                if (this.InitRadMenuItem() || !ClsSecurity.CC_Failed)
                {
                    // The screen opens when InitRadMenuItem returns true, or when it returns false
                    // while ClsSecurity.CC_Failed is false, so a false return alone does not block
                    // it.
                    this.InitializeDesignComponent();
                    bool isFormOpen = false;
                    foreach (var childForm in radDockMDI.DocumentManager.DocumentArray)
                    {
                        // Tag is compared with the == operator on object, a reference comparison.
                        // The two document viewers use the string literals DOC_BASE and
                        // DOC_ARCHIVE as Tag; equal literals are interned and compare equal, so
                        // each viewer kind is found again while the two kinds stay apart.
                        if (childForm.GetType() == typeof(DocumentWindow) && childForm.GetType() == form.GetType() && childForm.Tag == form.Tag)
                        {
                            isFormOpen = true;
                        }
                        else if (childForm.GetType() != typeof(DocumentWindow) && ((HostWindow)childForm).Content.GetType() == form.GetType() && ((HostWindow)childForm).Content.Tag == form.Tag)
                        {
                            isFormOpen = true;
                        }

                        // isFormOpen is not reset between windows, but every path after it is set
                        // leaves the loop at once.
                        if (isFormOpen)
                        {
                            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.MESSAGGI_1807) != DialogResultBF.Yes)
                            {
                                break;
                            }
                            childForm.Select();
                            return;
                        }
                    }

                    // The new form becomes an MDI child of this window and is then shown and given
                    // focus.
                    form.MdiParent = this;
                    form.Show();
                    form.Select();
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "OpenMdiChildren");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #region Menù Home

        /// <summary>
        /// Evento che gestisce il click del pulsante per la configurazione dell'accesso rapido
        /// </summary>
        private void btnPersonalizzaAccRapido_Click(object sender, EventArgs e)
        {
            // The quick-access editor gets the main menu to list functions from; after the dialog
            // closes the texts and tiles are rebuilt, so added or removed tiles show up at once.
            TelerikWinFormGriglie.Frm_GestioneFunzioneAccessoRapido form = new Frm_GestioneFunzioneAccessoRapido(this.radMenuMDI);
            this.OpenMdiShowDialog(form);
            this.InitializeDesignComponent();
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per mettere il focus nella finestra desktop del programma
        /// </summary>
        private void rdmHomeDesktop_Click(object sender, EventArgs e)
        {
            //XXX: Si fa attivare la finestra "Documenti inseriti in evidenza" se è gia aerta oppure la apre
            this.frmDesktop.Show();
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per uscire dal programma
        /// </summary>
        private void rdmHomeChiudi_Click(object sender, EventArgs e)
        {
            // Goes through OnClosing, so the exit question, the tile save and the window checks
            // all apply.
            this.Close();
        }

        #endregion Menù Home

        #region Menù Documenti

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di Indicizzazione documenti nel db di base
        /// </summary>
        private void rdmDocumentiIndicizzazione_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_Visualizzatore form = new TelerikWinFormGriglie.frm_Visualizzatore();
            form.Tag = "DOC_BASE"; // XXX: Per diversificare la chiamata al database quando scano un documendo (se è una acrpella o meno)
            // When the viewer saves a document, Form_currentFormSaveDoc reloads the
            // recent-documents list.
            form.currentFormSaveDoc += Form_currentFormSaveDoc;

            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click dell voce di menu per aprire la pagina di ricerca di documenti
        /// </summary>
        private void rdmDocumentoRicerca_Click(object sender, EventArgs e)
        {
            // Same screen and path as the search command of UC_MenuItem.
            TelerikWinFormGriglie.frm_RicercaDocumenti form = new frm_RicercaDocumenti();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menu per aprire la pagina di ricerca dei documenti negli archivi
        /// </summary>
        private void rdmDocumentiFascicoli_Click(object sender, EventArgs e)
        {
            // The viewer is opened in archive mode; its own Tag keeps it apart from the indexing
            // viewer in OpenMdiChildren's duplicate check.
            TelerikWinFormGriglie.frm_Visualizzatore form = new TelerikWinFormGriglie.frm_Visualizzatore(ClsStrutture.FormChiamante.Archive);
            form.Tag = "DOC_ARCHIVE"; // XXX: Mettendo un tag è possibile aprire sue volte il gestionale documenti, la prima volta è base la seconda è archivve

            this.OpenMdiChildren(form);
        }

        #endregion Menù Documenti

        #region Menù Strumenti

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di alimentazione per le tabelle base
        /// </summary>
        private void rdmStrumentiTabelleBaseAlimenta_Click(object sender, EventArgs e)
        {
            // XXX: Gestione alimentazione singole tabelle di Oggetti Categoria
            TelerikWinFormGriglie.frm_AlimentaTabellaBase form = new TelerikWinFormGriglie.frm_AlimentaTabellaBase();
            // Opened as a docked child through OpenMdiChildren, like most screens.
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di alimentazione per importazione file excel
        /// </summary>
        private void rdmStrumentiTabelleBaseImportExcel_Click(object sender, EventArgs e)
        {
            // Opened modally through OpenMdiShowDialog instead of as a docked child, and disposed
            // when it closes.
            TelerikWinFormGriglie.Frm_TabelleBaseExcel form = new TelerikWinFormGriglie.Frm_TabelleBaseExcel();
            this.OpenMdiShowDialog(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la console delle fatture elettroniche
        /// </summary>
        private void rdmStrumentiFatturazioneElettronicaConsole_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FE_Consolle form = new frm_FE_Consolle();

            this.OpenMdiChildren(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina per le sincro di pec per le fatture elettroniche
        /// </summary>
        private void rdmStrumentiFatturazioneElettronicaSyncPec_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FormSyncPec form = new FormSyncPec();

            this.OpenMdiChildren(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei lotti di archiviazione a norma
        /// </summary>
        private void rdmStrumentiArchiviSostLotti_Click(object sender, EventArgs e)
        {
            string warning = "";
            // The lot rights are checked before the screen is built; when the user is not enabled,
            // the warning text from IsUtenteAbilitatoLotti is shown and nothing opens.
            if (!ClsASLottiTestata.IsUtenteAbilitatoLotti(out warning))
            {
                ClsException.GestException(warning, enumErrorType.AVVERTENZA, "rdmStrumentiArchiviSostLotti_Click");
                return;
            }

            TelerikWinFormGriglie.frm_lotti form = new TelerikWinFormGriglie.frm_lotti();

            this.OpenMdiChildren(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina sui pacchetti di distribuzioni per archiviazione a norma
        /// </summary>
        private void rdmStrumentiArchiviSostPdD_Click(object sender, EventArgs e)
        {
            string warning = "";
            // Conservators pass straight away; otherwise the verifier check runs and fills
            // warning, which is the text shown when both checks fail. With the && operator, the
            // verifier check runs only when the conservator check is false.
            if (!ClsASLottiTestata.IsUtenteConservatore() && !ClsASLottiTestata.IsUtenteVerificatore(out warning))
            {
                ClsException.GestException(warning, enumErrorType.AVVERTENZA, "rdmStrumentiArchiviSostPdD_Click");
                return;
            }

            TelerikWinFormGriglie.frmPacchettoDistribuzione form = new TelerikWinFormGriglie.frmPacchettoDistribuzione();

            this.OpenMdiChildren(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina sui workflow operation in corso
        /// </summary>
        private void rdmStrumentiWorkflow_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_Consolle form = new TelerikWinFormGriglie.FrmWF_Consolle();

            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina sulla gestione del GDPR
        /// </summary>
        private void rdmStrumentiGdprLog_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_RicercaLog form = new TelerikWinFormGriglie.frm_RicercaLog();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina per avviare il processo di sincronizzazione con il gestionele
        /// </summary>
        private void rdmStrumentiLinkDiffElaborazione_Click(object sender, EventArgs e)
        {
            // Opened modally and disposed when it closes.
            TorroTia.Frm_ElaboraLink form = new TorroTia.Frm_ElaboraLink();
            this.OpenMdiShowDialog(form);
        }
        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di visualizzazione dello scheduling delle elaborazioni di sincronizzazione con il gestionale
        /// </summary>
        private void rdmStrumentiLinkDiffVisualizzaLog_Click(object sender, EventArgs e)
        {
            TorroTia.Frm_VisualizzaLog form = new TorroTia.Frm_VisualizzaLog();
            // Opened modally and disposed when it closes, like the processing screen above.
            this.OpenMdiShowDialog(form);
        }

        #endregion Menù Strumenti

        #region Menù Impostazioni

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina della struttura delle tabelle base
        /// </summary>
        private void rdmImpostazioniTabelleBaseStruttura_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TabellaBase form = new TelerikWinFormGriglie.frm_TabellaBase();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle ditte
        /// </summary>
        private void rdmImpostazioniAnagraficaDitte_Click(object sender, EventArgs e)
        {
            // These registry screens open only when this form has no MDI children at all;
            // otherwise a warning with a fixed text is shown and nothing opens.
            if (this.MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Ditte form = new TelerikWinFormGriglie.Frm_Ditte();
                this.OpenMdiChildren(form);
                return;
            }
            ClsException.GestException("Prima di entrare nella gestione delle ditte chiudere tutte le pagine attualmete aperte.", enumErrorType.AVVERTENZA, "rdmImpostazioniAnagraficaDitte_Click");
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina degli utenti
        /// </summary>
        private void rdmImpostazioniAnagraficaUtenti_Click(object sender, EventArgs e)
        {
            // Same rule as the company registry: no MDI children may be open.
            if (this.MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Utenti form = new TelerikWinFormGriglie.Frm_Utenti();
                this.OpenMdiChildren(form);
                return;
            }
            ClsException.GestException("Prima di entrare nella gestione delle ditte chiudere tutte le pagine attualmete aperte.", enumErrorType.AVVERTENZA, "rdmImpostazioniAnagraficaUtenti_Click");
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei gruppi
        /// </summary>
        private void rdmImpostazioniAnagraficaGruppi_Click(object sender, EventArgs e)
        {
            // Same rule as the company registry: no MDI children may be open.
            if (this.MdiChildren.Length == 0)
            {
                TelerikWinFormGriglie.Frm_Gruppo form = new TelerikWinFormGriglie.Frm_Gruppo();
                this.OpenMdiChildren(form);
                return;
            }
            ClsException.GestException("Prima di entrare nella gestione delle ditte chiudere tutte le pagine attualmete aperte.", enumErrorType.AVVERTENZA, "rdmImpostazioniAnagraficaGruppi_Click");
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina della struttura delle categorie
        /// </summary>
        private void rdmImpostazioniCategorieStruttura_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Categorie form = new TelerikWinFormGriglie.Frm_Categorie();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle notifiche delle categorie
        /// </summary>
        private void rdmImpostazioniCategorieNotifiche_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmCampiNotifiche form = new TelerikWinFormGriglie.frmCampiNotifiche();
            // Opened modally through OpenMdiShowDialog.
            this.OpenMdiShowDialog(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di mappatura dei campi
        /// </summary>
        private void rdmImpostazioniCategorieMappatura_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmImpostazioniFE_XML_Campi form = new TelerikWinFormGriglie.frmImpostazioniFE_XML_Campi();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di mappatura dei tipi documento delle fatture elettroniche
        /// </summary>
        private void rdmImpostazioniFatturaElettronicaMappTipiDoc_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FE_DataEntry form = new TelerikWinFormGriglie.frm_FE_DataEntry();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei soggetti emittenti
        /// </summary>
        private void rdmImpostazioniFatturaElettronicaSoggEmittente_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FE_SoggettiEmittenti form = new TelerikWinFormGriglie.frm_FE_SoggettiEmittenti();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei parametri di archiviazione a norma
        /// </summary>
        private void rdmImpostazioniArchivSostParametri_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ParametriArchivSost form = new TelerikWinFormGriglie.frm_ParametriArchivSost();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per la gestione degli account di marcatura temporale
        /// </summary>
        private void rdmImpostazioniArchivSostMarcTemp_Click(object sender, EventArgs e)
        {
            // The time-stamp accounts are handled by ClsDigitalSign, created with this form as
            // argument, and not through OpenMdiChildren, so no menu rebuild happens first.
            new ClsDigitalSign(this).ShowTsaAccounts();
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle tipologie documento
        /// </summary>
        private void rdmImpostazioniArchivSostTipoDoc_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TipologieDocumento form = new TelerikWinFormGriglie.frm_TipologieDocumento();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle classi di raggruppamento
        /// </summary>
        private void rdmImpostazioniArchivSostClassiRagg_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ClassiRaggruppamento form = new TelerikWinFormGriglie.frm_ClassiRaggruppamento();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei magic number
        /// </summary>
        private void rdmImpostazioniArchivSostMagicNumber_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FE_MagicNumber form = new TelerikWinFormGriglie.frm_FE_MagicNumber();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle categorie dei lotti
        /// </summary>
        private void rdmImpostazioniArchivSostCatTipoDoc_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AsCategorieLotti form = new TelerikWinFormGriglie.frm_AsCategorieLotti();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei delegati alla conservazione
        /// </summary>
        private void rdmImpostazioniArchivSostDelegati_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_DelegatiConservazione form = new TelerikWinFormGriglie.frm_DelegatiConservazione();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina della visibilità del verificatore
        /// </summary>
        private void rdmImpostazioniArchivSostVisibVerificatore_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_VisibilitaVerificatore form = new TelerikWinFormGriglie.frm_VisibilitaVerificatore();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei metadati
        /// </summary>
        private void rdmImpostazioniMetadati_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Metadato form = new TelerikWinFormGriglie.Frm_Metadato();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei moduli utente
        /// </summary>
        private void rdmImpostazioniModuli_Click(object sender, EventArgs e)
        {
            // Opened modally; an exception is logged under this handler's name and the cursor is
            // reset in finally.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                TelerikWinFormGriglie.Frm_ModuliUtente form = new TelerikWinFormGriglie.Frm_ModuliUtente();
                this.OpenMdiShowDialog(form);
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "rdmImpostazioniModuli_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina del protocollo
        /// </summary>
        private void rdmImpostazioniProtocollo_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmProtocollo form = new TelerikWinFormGriglie.frmProtocollo();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei parametri generali
        /// </summary>
        private void rdmImpostazioniParametriGenerali_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_Parametri form = new TelerikWinFormGriglie.Frm_Parametri();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei parametri personalizzati
        /// </summary>
        private void rdmImpostazioniParametriPersonalizzati_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmPersonalizzazioniParametri form = new TelerikWinFormGriglie.FrmPersonalizzazioniParametri();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei parametri di connessione al database
        /// </summary>
        private void rdmImpostazioniParametriConnessioneDb_Click(object sender, EventArgs e)
        {
            // The connection dialog is opened directly, without the menu rebuild of
            // OpenMdiShowDialog, and disposed by the using block.
            using (RegistrazioneBF.Frm_ParametriConnessione form = new RegistrazioneBF.Frm_ParametriConnessione())
            {
                form.StartPosition = FormStartPosition.CenterScreen;
                form.ShowDialog();
            }
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire i parametri dello scanner
        /// </summary>
        private void rdmImpostazioniParametriScanner_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The scanner settings come from the Twain scanner class, called with null as its
                // argument.
                new Lanveren.BusinessObject.ScannerTwain.Scanner().ParametriScanner(null);
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "rdmImpostazioniParametriScanner_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei formati dei fogli
        /// </summary>
        private void rdmImpostazioniParametriFormatoFogli_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_FormatoFoglio form = new TelerikWinFormGriglie.frm_FormatoFoglio();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei parametri dei barcode
        /// </summary>
        private void rdmImpostazioniParametriBarcode_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_ParametriBarcode form = new TelerikWinFormGriglie.Frm_ParametriBarcode();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle impostazioni di Outlook
        /// </summary>
        private void rdmImpostazioniParametriOutlook_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmImpostazioniOutlook form = new TelerikWinFormGriglie.frmImpostazioniOutlook();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle impostazioni email e pec
        /// </summary>
        private void rdmImpostazioniParametriEmailPec_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ImpostazionePecMail form = new TelerikWinFormGriglie.frm_ImpostazionePecMail(true);
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei messaggi in lingua
        /// </summary>
        private void rdmnuImpostazioniParametriMessaggiLingua_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_GestioneLingua form = new TelerikWinFormGriglie.Frm_GestioneLingua();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dell'impronta informatica delle ditte
        /// </summary>
        private void rdmImpostazioniZalveNix_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_DitteZalveNixormatica form = new TelerikWinFormGriglie.frm_DitteZalveNixormatica();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di associazione delle tabelle base
        /// </summary>
        private void rdmImpostazioniIntegrazioneTabBaseTabGest_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaTabelleBase form = new TelerikWinFormGriglie.frm_AssociaTabelleBase();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina degli oggetti delle tabelle base
        /// </summary>
        private void rdmImpostazioniIntegrazioneTabBaseOggetti_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_TabelleBaseOggetti form = new TelerikWinFormGriglie.frm_TabelleBaseOggetti();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di associazione delle categorie
        /// </summary>
        private void rdmImpostazioniIntegrazioneOggettiCateg_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaCategorieLink form = new TelerikWinFormGriglie.frm_AssociaCategorieLink();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei nomi dei fascicoli
        /// </summary>
        private void rdmImpostazioniIntegrazioneNomeFascicoli_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frmNomeFascicolo form = new TelerikWinFormGriglie.frmNomeFascicolo();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di associazione delle ditte
        /// </summary>
        private void rdmImpostazioniIntegrazioneDitte_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaDitte form = new TelerikWinFormGriglie.frm_AssociaDitte();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di associazione degli utenti
        /// </summary>
        private void rdmImpostazioniIntegrazioneUtenti_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_AssociaUtenti form = new TelerikWinFormGriglie.frm_AssociaUtenti();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di connessione al gestionale
        /// </summary>
        private void rdmImpostazioniIntegrazioneDatabase_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.Frm_ConnessioneGestionale form = new TelerikWinFormGriglie.Frm_ConnessioneGestionale();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle impostazioni GDPR
        /// </summary>
        private void rdmImpostazioniGdpr_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.frm_ImpostazioniGDPR form = new TelerikWinFormGriglie.frm_ImpostazioniGDPR();
            // Opened modally through OpenMdiShowDialog.
            this.OpenMdiShowDialog(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei modelli di workflow
        /// </summary>
        private void rdmImpostazioniWorkflowModelli_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_ModGestione form = new TelerikWinFormGriglie.FrmWF_ModGestione();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei modelli email di workflow
        /// </summary>
        private void rdmImpostazioniWorkflowModelliEmail_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_Email form = new TelerikWinFormGriglie.FrmWF_Email();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina dei task di workflow
        /// </summary>
        private void rdmImpostazioniWorkflowTask_Click(object sender, EventArgs e)
        {
            TelerikWinFormGriglie.FrmWF_TaskGestione form = new TelerikWinFormGriglie.FrmWF_TaskGestione();
            this.OpenMdiChildren(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di schedulazione della sincronizzazione
        /// </summary>
        private void rdmImpostazioniLinkDiffSchedulazione_Click(object sender, EventArgs e)
        {
            TorroTia.Frm_Schedula form = new TorroTia.Frm_Schedula();
            // Opened modally and disposed when it closes.
            this.OpenMdiShowDialog(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina di associazione delle categorie per la sincronizzazione
        /// </summary>
        private void rdmImpostazioniLinkDiffOggettiCat_Click(object sender, EventArgs e)
        {
            TorroTia.frm_DiffAssociaCategorieLink form = new TorroTia.frm_DiffAssociaCategorieLink();
            this.OpenMdiChildren(form);
        }

        #endregion Menù Impostazioni

        #region Menù Aiuto

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire la pagina delle informazioni sul prodotto
        /// </summary>
        private void rdmAiutoInformazioni_Click(object sender, EventArgs e)
        {
            InformazioniProdotto.Frm_Info form = new InformazioniProdotto.Frm_Info();
            this.OpenMdiShowDialog(form);
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire il manuale online
        /// </summary>
        private void rdmAiutoHelpOnline_Click(object sender, EventArgs e)
        {
            // Opens the online manual with the system's default handler, the same target as F1 in
            // ProcessCmdKey.
            System.Diagnostics.Process.Start("https://helpdesk.example/manuale/index.html");
        }

        /// <summary>
        /// Evento che gestisce il click della voce di menù per aprire le note di versione
        /// </summary>
        private void rdmAiutoNoteVersione_Click(object sender, EventArgs e)
        {
            // Opens the release notes with the system's default handler.
            System.Diagnostics.Process.Start("https://helpdesk.example/changelog/index.html");
        }

        #endregion Menù Aiuto

        #region Menù Profilo

        /// <summary>
        /// Evento che gestisce il click della voce di menu per aprire la pagina di cambio Azienda
        /// </summary>
        private void rdmProfiloCambioDitta_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // per non far accedere alle funzioni standard dalle pagine figlie
                if (this.radDockMDI.DocumentManager.DocumentArray.Length == 0
                                || (
                                     this.radDockMDI.DocumentManager.DocumentArray.Length == 1
                                     && this.radDockMDI.DocumentManager.DocumentArray[0].Name.ToLower() == "frmDesktop".ToLower()
                                   ))
                {
                    // Runs only with an empty dock or just the desktop page, the same rule as the
                    // theme change. After the dialog the status bar, texts and tiles are rebuilt
                    // for the chosen company and the recent list is reloaded through
                    // btnIconView_Click; passing this as sender skips DisabilitaBntList, so the
                    // view buttons keep their borders.
                    using (TelerikWinFormGriglie.frm_CambioDitta ditta = new frm_CambioDitta())
                    {
                        ditta.StartPosition = FormStartPosition.CenterScreen;
                        ditta.ShowDialog();
                    }
                    this.SetStatusBar();
                    this.InitializeDesignComponent();
                    this.btnIconView_Click(this, new EventArgs());
                }
                else
                {
                    ClsException.GestException(enumErrore.CHIUDI_TUTTE_LE_PAGINE_APERTE, enumErrorType.AVVERTENZA);
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "rdmProfiloCambioDitta_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Evento per aprire la pagina di cabmio passwords
        /// </summary>
        private void rdmProfiloCambioPassword_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // The password dialog is modal and disposed by the using block; nothing on this
                // form is refreshed afterwards.
                using (Login.frm_CambioPassword cambiaPswd = new Login.frm_CambioPassword())
                {
                    cambiaPswd.StartPosition = FormStartPosition.CenterScreen;
                    cambiaPswd.ShowDialog();
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "rdmProfiloCambioPassword_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion Menù Profilo

        #region Documenti Recenti

        /// <summary>
        /// Popola la lista di documenti recenti aperti
        /// </summary>
        private void BindingDocumentiRecenti()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // XXX: Bindig per gestione documenti recenti
                Cls_FW_DocumentiRecenti_Collection list = Cls_FW_DocumentiRecenti.GetByDittaLogin();
                // Each item gets its category description and a thumbnail loaded from its file
                // path before binding, so both are ready when items are bound. The list is read
                // again from the store on every call.
                foreach (Cls_FW_DocumentiRecenti item in list)
                {
                    item.DescrizioneCategoria = ClsCategoria.GetDescrizioneCategoria(item.CodiceCategoria);
                    item.Anteprima = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CaricaThumbnail(item.PathFile, true);
                }

                // Key identifies an item and NomeFileOriginale is its display text; both are set
                // before DataSource so the binding uses them.
                this.lvDocumentiRecenti.ValueMember = "Key";
                this.lvDocumentiRecenti.DisplayMember = "NomeFileOriginale";
                this.lvDocumentiRecenti.DataSource = list;
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "BindingDocumentiRecenti");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }
        /// <summary>
        /// Gestisce l'evento Click del singolo elemento della lista preview
        /// </summary>
        private void lvDocumentiRecenti_ItemDataBound(object sender, ListViewItemEventArgs e)
        {
            try
            {
                // Thumbnail bytes are turned into an image through a MemoryStream. Items with no
                // preview get no image, and with thumbnails off nothing is set at all.
                if (this.isListThumbnailPreview)
                {
                    Cls_FW_DocumentiRecenti itemBound = e.Item.DataBoundItem as Cls_FW_DocumentiRecenti;
                    if (itemBound != null && itemBound.Anteprima != null)
                    {
                        e.Item.Image = Image.FromStream(new System.IO.MemoryStream(itemBound.Anteprima));
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "lvDocumentiRecenti_ItemDataBound");
            }
        }
        /// <summary>
        /// Gestisce l'evento Visual Item Formatting del singolo elemento della lista preview
        /// </summary>
        private void lvDocumentiRecenti_VisualItemFormatting(object sender, ListViewVisualItemEventArgs e)
        {
            // Only in icon view. The text is built as Telerik HTML-like markup: the category, then
            // the file name in bold cut by GetDescrizioneMaxCar, then the protocol type, series
            // and number on a last line. Example: type A, series B and number 15 give A B 15; with
            // number 0 only A B remains.
            if (this.lvDocumentiRecenti.ViewType == ListViewType.IconsView && e.VisualItem.Data.DataBoundItem != null)
            {
                using (Cls_FW_DocumentiRecenti itemBound = (Cls_FW_DocumentiRecenti)e.VisualItem.Data.DataBoundItem)
                {
                    string tipoProtoc = "";
                    // A null type or series becomes an empty string and is then left out of the
                    // last line.
                    if (itemBound.TipoProtocollo != null)
                    {
                        tipoProtoc = itemBound.TipoProtocollo;
                    }
                    string serieProtoc = "";
                    if (itemBound.SerieProtocollo != null)
                    {
                        serieProtoc = itemBound.SerieProtocollo;
                    }
                    string numProtoc = "";
                    // Zero or negative protocol numbers are treated as absent.
                    if (itemBound.NumeroProtocollo > 0)
                    {
                        numProtoc = itemBound.NumeroProtocollo.ToString();
                    }
                    StringBuilder strBuild = new StringBuilder();
                    strBuild.Append("<html>");
                    if (!string.IsNullOrEmpty(itemBound.DescrizioneCategoria))
                    {
                        strBuild.Append(itemBound.DescrizioneCategoria.Trim());
                    }
                    if (!string.IsNullOrEmpty(itemBound.NomeFileOriginale))
                    {
                        strBuild.Append("<br><span><b>");
                        string descrizione = this.GetDescrizioneMaxCar(itemBound.NomeFileOriginale.Trim());
                        strBuild.Append(descrizione);
                        strBuild.Append("</b></span>");
                    }
                    strBuild.Append("<br><span>");
                    if (!string.IsNullOrEmpty(tipoProtoc))
                    {
                        strBuild.Append(tipoProtoc.Trim());
                        strBuild.Append(" ");
                    }
                    if (!string.IsNullOrEmpty(serieProtoc))
                    {
                        strBuild.Append(serieProtoc.Trim());
                        strBuild.Append(" ");
                    }
                    if (!string.IsNullOrEmpty(numProtoc))
                    {
                        strBuild.Append(numProtoc.Trim());
                    }
                    strBuild.Append("</span>");
                    e.VisualItem.Text = strBuild.ToString();
                    // Image above text, both centred, with the text at the bottom of the tile.
                    e.VisualItem.TextImageRelation = TextImageRelation.ImageAboveText;
                    e.VisualItem.ImageLayout = System.Windows.Forms.ImageLayout.Center;
                    e.VisualItem.ImageAlignment = ContentAlignment.MiddleCenter;
                    e.VisualItem.TextAlignment = ContentAlignment.BottomCenter;
                    // The tooltip shows the full trimmed file name; NomeFileOriginale must not be
                    // null here, since Trim is called on it.
                    e.VisualItem.ToolTipText = itemBound.NomeFileOriginale.Trim();

                }
            }
        }
        /// <summary>
        /// Funzione che ritorna la descrizione della categoria, riducendolo con massimo di caratteri
        /// </summary>
        /// <param name="descr">Descrizione</param>
        /// <returns>La descrizione passata se inferiore ai 20 caratteri altrimenti ritornà una stringa con massimo 20 caratteri</returns>
        private string GetDescrizioneMaxCar(string descr)
        {
            // Names of 20 characters or more are cut to the first 20 plus three dots; shorter
            // names and null come back unchanged. Example: a 25-character name returns 23
            // characters, and a name of exactly 20 also gets the dots, giving 23.
            StringBuilder strBuild = new System.Text.StringBuilder();
            if (descr != null && descr.Length >= 20)
            {
                strBuild.Append(descr.Substring(0, 20));
                strBuild.Append("...");
                descr = strBuild.ToString();
            }
            return descr;
        }

        /// <summary>
        /// Gestisce l'evento Cell Formattino del singolo elemento della lista preview
        /// </summary>
        private void lvDocumentiRecenti_CellFormatting(object sender, ListViewCellFormattingEventArgs e)
        {
            // Cells showing an image drop their text, so only the picture appears.
            if (e.CellElement.Image != null)
            {
                e.CellElement.Text = "";
            }
        }

        /// <summary>
        /// Gestisce l'evento Sort Changed del singolo elemento della lista preview
        /// </summary>
        private void SortDescriptors_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // Mirrors the list's sort into the combo: the first descriptor's property name picks a
            // column, whose HeaderText is then looked up as an exact item text in the combo. With
            // no descriptors the blank first item is selected. bSortOrdinamento is lowered around
            // the change so the combo handler does not sort again.
            if (!this.bSortEvent)
            {
                return;
            }
            this.bSortOrdinamento = false;
            if (this.lvDocumentiRecenti.SortDescriptors.Count > 0)
            {
                // The property name must be an existing column name. Example: the initial Data
                // descriptor names a column hidden in BindingCompleted and left out of the combo,
                // so no item is found and the combo keeps its selection.
                string colonnaOrdinamento = this.lvDocumentiRecenti.Columns[this.lvDocumentiRecenti.SortDescriptors[0].PropertyName].HeaderText;
                RadListDataItem itemCmb = this.cmbOrdinamentoListView.ListElement.FindItemExact(colonnaOrdinamento, false);
                if (itemCmb != null)
                {
                    this.cmbOrdinamentoListView.SelectedItem = itemCmb;
                }
            }
            else
            {
                this.cmbOrdinamentoListView.SelectedIndex = 0;
            }
            this.bSortOrdinamento = true;
        }
        /// <summary>
        /// Gestisce l'evento Changed del singolo elemento della lista preview
        /// </summary>
        private void radLvDocumentiRecenti_ViewTypeChanged(object sender, EventArgs e)
        {
            // Only icon and details views have a layout set up; any other view type is left as it
            // is.
            switch (this.lvDocumentiRecenti.ViewType)
            {
                case ListViewType.IconsView:
                    this.SetupIconsView();
                    break;
                case ListViewType.DetailsView:
                    this.SetupDetailsView();
                    break;
            }
        }
        /// <summary>
        /// Imposta la visione della lista in modalità Icon
        /// </summary>
        private void SetupIconsView()
        {
            // Items are 170 wide, with height given as 0 while AllowArbitraryItemHeight is on, and
            // with no spacing or group indent.
            this.lvDocumentiRecenti.AllowArbitraryItemHeight = true;
            this.lvDocumentiRecenti.ItemSize = new Size(170, 0);
            this.lvDocumentiRecenti.ItemSpacing = 0;
            this.lvDocumentiRecenti.GroupIndent = 0;
        }
        /// <summary>
        /// Imposta la visione della lista in modalità Details
        /// </summary>
        private void SetupDetailsView()
        {
            // Details view only needs items of arbitrary height; column layout comes from
            // radLvDocumentiRecenti_BindingCompleted.
            this.lvDocumentiRecenti.AllowArbitraryItemHeight = true;
        }

        /// <summary>
        /// Gestisce l'evento di bing completato del singolo elemento della lista preview
        /// </summary>
        private void radLvDocumentiRecenti_BindingCompleted(object sender, EventArgs e)
        {
            // Runs after each binding: hides the technical columns, moves the others into a fixed
            // order at positions 0 to 10 with readable headers, and rebuilds the sort combo from
            // the columns left visible. Every column name used here must exist on the bound items.
            int indexColumn = 0;
            // QUi possono essere messi manualmente gli ordinamenti delle colonne
            this.lvDocumentiRecenti.Columns["CodiceCategoria"].Visible = false;
            this.lvDocumentiRecenti.Columns["CodiceDitta"].Visible = false;
            this.lvDocumentiRecenti.Columns["Data"].Visible = false;
            this.lvDocumentiRecenti.Columns["Evento"].Visible = false;
            this.lvDocumentiRecenti.Columns["IdCampo"].Visible = false;
            this.lvDocumentiRecenti.Columns["Login"].Visible = false;
            this.lvDocumentiRecenti.Columns["PathFile"].Visible = false;
            this.lvDocumentiRecenti.Columns["Key"].Visible = false;
            this.lvDocumentiRecenti.Columns["FirmaDigitale"].Visible = false;

            // The thumbnail column follows isListThumbnailPreview, so it is hidden in plain list
            // view.
            this.lvDocumentiRecenti.Columns["Anteprima"].Visible = this.isListThumbnailPreview;
            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("Anteprima");
            // Each Move takes the column's current index and puts it at the target position; the
            // order of the moves matters, since each move shifts the columns after it.
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 0);

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("DescrizioneCategoria");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 1);
            this.lvDocumentiRecenti.Columns["DescrizioneCategoria"].HeaderText = "Descrizione categoria";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("NomeFileOriginale");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 2);
            this.lvDocumentiRecenti.Columns["NomeFileOriginale"].HeaderText = "Nome file";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("OperatoreCreatore");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 3);
            this.lvDocumentiRecenti.Columns["OperatoreCreatore"].HeaderText = "Op. Creatore";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("DataCreazione");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 4);
            this.lvDocumentiRecenti.Columns["DataCreazione"].HeaderText = "Data creazione";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("OperatoreUltimaModifica");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 5);
            this.lvDocumentiRecenti.Columns["OperatoreUltimaModifica"].HeaderText = "Op. Ultima modifica";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("DataUltimaModifica");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 6);
            this.lvDocumentiRecenti.Columns["DataUltimaModifica"].HeaderText = "Data ultima modifica";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("NumeroRevisione");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 7);
            this.lvDocumentiRecenti.Columns["NumeroRevisione"].HeaderText = "N. Revisione";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("TipoProtocollo");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 8);
            this.lvDocumentiRecenti.Columns["TipoProtocollo"].HeaderText = "Tipo protocollo";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("SerieProtocollo");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 9);
            this.lvDocumentiRecenti.Columns["SerieProtocollo"].HeaderText = "Serie protocollo";

            indexColumn = this.lvDocumentiRecenti.Columns.IndexOf("NumeroProtocollo");
            this.lvDocumentiRecenti.Columns.Move(indexColumn, 10);
            this.lvDocumentiRecenti.Columns["NumeroProtocollo"].HeaderText = "N. Protocollo";

            // Clearing the combo can change its selection, so bSortOrdinamento is false around
            // Clear to keep that from re-sorting the list.
            this.bSortOrdinamento = false;
            this.cmbOrdinamentoListView.Items.Clear();
            this.bSortOrdinamento = true;
            // Blank default entry with value data, selected first. Each later item is a visible
            // column other than Anteprima, with its header text shown and its column name as
            // value, so picking one sorts by that name; for example, Nome file sorts by
            // NomeFileOriginale.
            RadListDataItem defaultCmbItem = new RadListDataItem(" ", "data");
            defaultCmbItem.Selected = true;
            this.cmbOrdinamentoListView.Items.Add(defaultCmbItem);
            //XXX: Ciclo le colonne che rimangono visibili
            foreach (ListViewDetailColumn item in this.lvDocumentiRecenti.Columns)
            {
                if (item.Visible && item.Name != "Anteprima")
                {
                    RadListDataItem cmbItem = new RadListDataItem(item.HeaderText, item.Name);
                    this.cmbOrdinamentoListView.Items.Add(cmbItem);
                }
            }
        }

        /// <summary>
        /// Gestisce l'evento Click della visualizzazione dei documenti come ListViewType.IconsView
        /// </summary>
        private void btnIconView_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Icon view with thumbnails; the list is re-bound so images are built again. Only
                // a command bar sender gets its border set, which lets rdmProfiloCambioDitta_Click
                // call this handler with the form as sender.
                this.isListThumbnailPreview = true;
                this.lvDocumentiRecenti.ViewType = ListViewType.IconsView;
                this.BindingDocumentiRecenti();
                if (sender is CommandBarButton)
                {
                    this.DisabilitaBntList((CommandBarButton)sender);
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "btnIconView_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Gestisce l'evento Click della visualizzazione dei documenti come ListViewType.DetailsView
        /// </summary>
        private void btnDetailsView_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Details view keeps thumbnails on, so the Anteprima column stays visible. The
                // sender is cast directly, so this handler expects a CommandBarButton.
                this.isListThumbnailPreview = true;
                this.lvDocumentiRecenti.ViewType = ListViewType.DetailsView;
                this.BindingDocumentiRecenti();
                this.DisabilitaBntList((CommandBarButton)sender);
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "btnDetailsView_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Gestisce l'evento Click della visualizzazione dei documenti ListViewType.DetailsView senza anteprime
        /// </summary>
        private void btnListView_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Plain list: details view with thumbnails off, which hides the Anteprima column
                // and stops images being built in ItemDataBound.
                this.isListThumbnailPreview = false;
                this.lvDocumentiRecenti.ViewType = ListViewType.DetailsView;
                this.BindingDocumentiRecenti();
                this.DisabilitaBntList((CommandBarButton)sender);
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "btnListView_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Gestione della disabilitazioni dei pulsanti della visualizzazione della lista
        /// </summary>
        private void DisabilitaBntList(CommandBarButton sender)
        {
            // Only one view button shows a border: all three are cleared, then the sender's border
            // is set.
            this.btnListViewMenu.DrawBorder = false;
            this.btnIconViewMenu.DrawBorder = false;
            this.btnDetailsViewMenu.DrawBorder = false;
            sender.DrawBorder = true;
        }

        /// <summary>
        /// Gestisce l'evento di creazione dell'item della lista
        /// </summary>
        private void lvDocumentiRecenti_VisualItemCreating(object sender, ListViewVisualItemCreatingEventArgs e)
        {
            // Group header items are left alone. In icon view new items start with no text and a
            // centred image, and VisualItemFormatting then fills in the markup.
            if (e.VisualItem is BaseListViewGroupVisualItem)
                return;

            if (this.lvDocumentiRecenti.ViewType == ListViewType.IconsView)
            {
                e.VisualItem.Text = "";
                e.VisualItem.ImageLayout = System.Windows.Forms.ImageLayout.Center;
                e.VisualItem.ImageAlignment = ContentAlignment.MiddleCenter;
            }
        }

        /// <summary>
        /// Gestisce l'evento del cambio dell'ordinamento 
        /// </summary>
        private void cmbOrdinamentoListView_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            // Skipped while code changes the combo. Otherwise the list is re-sorted by the
            // selected value as a property name, always descending, replacing any earlier sort;
            // bSortEvent is false meanwhile so SortDescriptors_CollectionChanged does not move the
            // combo back.
            if (!this.bSortOrdinamento)
            {
                return;
            }

            try
            {
                this.bSortEvent = false;
                this.lvDocumentiRecenti.SortDescriptors.Clear();
                // SelectedValue must not be null, as ToString is called on it; the blank default
                // item carries the value data.
                this.lvDocumentiRecenti.SortDescriptors.Add(new SortDescriptor(this.cmbOrdinamentoListView.SelectedValue.ToString(), ListSortDirection.Descending));
                this.lvDocumentiRecenti.EnableSorting = true;
                this.bSortEvent = true;
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "cmbOrdinamentoListView_SelectedIndexChanged");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Gestisce l'evento per aprire il documento in visualizzazione
        /// </summary>
        private void lvDocumentiRecenti_DoubleClick(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Opens the selected recent document in a new viewer, built from a map of its
                // category code to a one-element list holding its field id. Example: category 12
                // and field 345 give the map 12 to [345]. The viewer is shown directly as an MDI
                // child, without OpenMdiChildren, so there is no menu rebuild and no duplicate
                // check.
                if (lvDocumentiRecenti.CurrentItem != null && lvDocumentiRecenti.CurrentItem.DataBoundItem != null)
                {
                    using (Cls_FW_DocumentiRecenti itemBound = (Cls_FW_DocumentiRecenti)lvDocumentiRecenti.CurrentItem.DataBoundItem)
                    {
                        Dictionary<int, List<int>> dicCategAndCampo = new Dictionary<int, List<int>>();
                        List<int> idCampi = new List<int>();
                        //XXX: Passo il solo campo sonno salvo ed aperdo il documento
                        idCampi.Add(itemBound.IdCampo);
                        dicCategAndCampo.Add(itemBound.CodiceCategoria, idCampi);

                        TelerikWinFormGriglie.frm_Visualizzatore form = new TelerikWinFormGriglie.frm_Visualizzatore(dicCategAndCampo, true);
                        // Saving in this viewer also reloads the recent list, as with the indexing
                        // viewer.
                        form.currentFormSaveDoc += Form_currentFormSaveDoc;
                        form.MdiParent = this;
                        form.Show();
                        form.Select();
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(exc.ToString(), enumErrorType.SISTEMA, "lvDocumentiRecenti_DoubleClick");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Ricarica l'elenco dei documenti recenti dopo aver inserito un documento nella pagina di indicizzazione
        /// </summary>
        private void Form_currentFormSaveDoc(object sender, EventArgs e)
        {
            // Shared save handler of the indexing viewer and of the viewers opened from the recent
            // list; it re-binds the whole list, thumbnails included.
            this.BindingDocumentiRecenti();
        }
        #endregion Documenti Recenti

        /// <summary>
        /// Dispose del form che pulisce il context
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Designer pattern: the components container is disposed only on an explicit Dispose,
            // not from a finalizer, and the base form then disposes its own resources.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
