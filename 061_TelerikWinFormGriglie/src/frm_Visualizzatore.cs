/*
 * Implements a document viewer form that many callers open, among them Outlook, the document
 * manager, extended search, lots, fascicoli, SDK search and electronic invoice XML. Each
 * constructor first stores its inputs in fields, then calls frmVisualizzatore, which builds the
 * controls and docks the fascicolo or lot tool window according to the CallBy flags set just
 * before. The Load event then runs LoadForm, restores the layout saved for the user and applies
 * the keep-file parameter. An open form can be reused through the SettaParametri methods, which
 * clear the state with ResetVariabili and reload. The toolbar handlers file documents into
 * fascicoli and export permitted documents to a zip.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using System.Reflection;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie.Fascicoli;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : VELTADEX_RadForm
    {
        #region Variabili

        /// <summary>
        /// Variabile usata per gestire cosa visualizzare del documento.
        /// Se non settata il default è 3 (minitatura e attributo)
        /// </summary>
        public int indexMiniature = 3; //0 = solo minitura, 1 = solo attributi, 2 = attributi e miniatura, 3=FormattedXml->anteprima nella gestionale di Formula 1, oppure anteprim odocumenti da Word/Excel convertito in PDF se NTSMEOne
        private bool isMostraMessaggioAggiorna = true;
        private string pathCartellaEstratti = string.Empty;
        private string pathCartellaLocaleUtente = string.Empty;
        private string utenteFileEstratto = string.Empty;
        /// <summary>valorizzato nel payload</summary>
        private string Id_Msg_out = string.Empty;
        /// <summary>valorizzato nel metodo Retrieve: Per la definizione del percorso all'interno della struttura di ArchiFlow</summary>
        private string PathOutlook = string.Empty;

        /// <summary>
        /// Outlook constructors replace this empty dictionary with the caller's own instance, so it
        /// holds the Outlook field values only when the form is opened from Outlook.
        /// </summary>
        private Dictionary<int, string> ElencoValoriCampiOutlook = new Dictionary<int, string>();
        /// <summary>
        /// Used by the Load handler to read the size, position, maximized state and attribute panel
        /// size saved for the login; when null, none of these are restored.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public string OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_SERIE = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_REGISTRO = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = "";
        public string OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = "";

        /// <summary>variabile usata per mantenere l'Indice del file caricato attualmente, es. 0, 1, 2 ecc.</summary>
        private int indexFileCorrente = -1;

        /// <summary>variabile per gestire l'evento della ComboBox per NON caricare il documento 2 volte da sotto ad SDK</summary>
        private bool bRefreshCombo = true;
        /// <summary>lista dei filtri applicati all'entrambio dell'integrazione retrieve, se sono diversi dalla categoria indicizzazione
        /// sono filtri ristretti che sono stati applicati prima di visualizzare il visualziatore, necessari perchè se si usa i filtri di navigazione ristretta
        /// va applicato anche in questo caso</summary>
        List<ClsFiltroGenerico> lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
        /// <summary>
        /// Filled only by the duplication constructor, from the body value named NomeFileOriginale;
        /// it stays empty for every other caller.
        /// </summary>
        string snomeFileduplicato = string.Empty;
        #endregion


        #region Costruttori

        /// <summary>
        /// Costruttore richiamato da Outlook per duplicare o inserire documento
        /// 31/01/2018: non gestita la classificazione di documento esistente
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="bProvieneSDK"></param>
        /// <param name="IdMessaggio"></param>
        /// <param name="_PathOutlook"></param>
        /// <param name="bInserimento"></param>
        /// <param name="_objOutlook"></param>
        /// <param name="Categoria"></param>
        /// <param name="_ElencoValoriCampiOutlook"></param>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK, string IdMessaggio, string _PathOutlook, bool bInserimento, ClsOutlook _objOutlook, int Categoria, Dictionary<int, string> _ElencoValoriCampiOutlook, int _codiceCatgoriaOutlook)
        {
            // The Outlook fields are assigned before frmVisualizzatore runs, so they are already
            // in place while the form is built.
            this.Id_Msg_out = IdMessaggio;
            this.objOutlook = _objOutlook;
            this.PathOutlook = _PathOutlook;
            this.CategoriaOutlook = Categoria;
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.docSDK = doc;
            this.bSdk = bProvieneSDK;
            this.ElencoValoriCampiOutlook = _ElencoValoriCampiOutlook;
            this.codiceCategoriaOutlookAttributiXML = _codiceCatgoriaOutlook;
            this.frmVisualizzatore();
            // The checkbox exists only after frmVisualizzatore has created the controls, so these
            // lines must come after it; Outlook callers always keep the file, and the user cannot
            // untick it.
            chkMantieniFile.Checked = true;
            chkMantieniFile.Enabled = false;
        }
      
        /// <summary>
        /// This variant has no Outlook object, path or field values, and it leaves chkMantieniFile
        /// as the user or the MANTIENIFILE_ATTIVO parameter sets it.
        /// </summary>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK, string IdMessaggio, bool bInserimento)
        {
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.docSDK = doc;
            this.Id_Msg_out = IdMessaggio;
            this.bSdk = bProvieneSDK;
            this.frmVisualizzatore();
        }

        /// <summary>
        /// Utile a Outlook il metodo Retrieve per caricare una di categoria data e consentire solo di inserimento o duplicare
        /// </summary>
        public frm_Visualizzatore(bool bInserimento, string IdMessaggio, string _PathOutlook, ClsOutlook _objOutlook, Dictionary<int, string> _ElencoValoriCampiOutlook, int _codiceCatgoriaOutlook, bool _bforzaCategoriaOutlook)
        {
            // This Retrieve variant also stores whether the Outlook category must be forced for
            // the XML attributes. Like the other Outlook constructor, it locks chkMantieniFile to
            // checked after init.
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.Id_Msg_out = IdMessaggio;
            this.objOutlook = _objOutlook;
            this.PathOutlook = _PathOutlook;
            this.ElencoValoriCampiOutlook = _ElencoValoriCampiOutlook;
            this.codiceCategoriaOutlookAttributiXML = _codiceCatgoriaOutlook;
            this.ForzaCategoriaOutlookAttributiXML = _bforzaCategoriaOutlook;
            this.frmVisualizzatore();
            chkMantieniFile.Checked = true;
            chkMantieniFile.Enabled = false;
        }

        /// <summary>
        /// Convenience overload that always reloads the category after filling the combo.
        /// </summary>
        bool LoadComboCategoriaSDK(List<int> categorieammesse)
        {
            return this.LoadComboCategoriaSDK(categorieammesse, true);
        }

        /// <summary>
        /// Fills cmbCambiaCategoria with the visible categories that appear in categorieammesse,
        /// and optionally loads the selected category through CaricaCategoria. Returns true on
        /// success, or false after the exception has been logged.
        /// </summary>
        bool LoadComboCategoriaSDK(List<int> categorieammesse, bool Reload)
        {
            try
            {
                // With bAscendente false the categories come back ordered by description,
                // descending.
                string nomeCampoOrderBy = "Descrizione";
                bool bAscendente = false;
                List<TestaCategoria> categorieElaborare = ClsCategoria.GetTestateVisibiliOrderBy(nomeCampoOrderBy, bAscendente);
                // The loop runs from the last index down to 0, so removing an item never shifts an
                // element that has not been checked yet.
                for (int index = categorieElaborare.Count - 1; index >= 0; index--)
                    if (!categorieammesse.Contains(categorieElaborare[index].Codice.Value))
                        categorieElaborare.Remove(categorieElaborare[index]);

                // bRefreshCombo is cleared while DataSource and the selection change, so the
                // combo's change event does not load a document a second time.
                bRefreshCombo = false;

                // 03/02/2014 per visualziatore integrato in sdk senza info
                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";
                // The duplicated document's category is later searched in DataSource as a
                // List<TestaCategoria>, which relies on ControllaCategorie returning that list
                // type.
                cmbCambiaCategoria.DataSource = ClsCategoria.ControllaCategorie(categorieElaborare);

                //03/02/2014
                this.cmbCambiaCategoria.BindingContext = this.BindingContext;

                // With several categories the first one is selected, unless a document is being
                // duplicated and its category is in the list; in that case that category is
                // selected instead.
                if (categorieElaborare.Count > 1)
                {
                    if (!bMessaggio)
                        bMessaggio = true;
                    cmbCambiaCategoria.SelectedIndex = 0;
                    if (bCallByDuplica && docDaDuplicare != null)
                        if (docDaDuplicare.IdCategoria != null && ((List<TestaCategoria>)cmbCambiaCategoria.DataSource).Find(x => x.Codice == docDaDuplicare.IdCategoria.Value) != null)
                            cmbCambiaCategoria.SelectedValue = docDaDuplicare.IdCategoria.Value;

                    bRefreshCombo = true;
                    // When Reload is false, as in LoadByRicercaEstesa, the caller loads the
                    // document itself, so only the combo is filled here.
                    if (Reload)
                        CaricaCategoria();
                }
                else if (categorieElaborare.Count == 0)
                {
                    // With no allowed category, the combo is left without a selection and
                    // disabled, and it shows an explanatory text instead.
                    cmbCambiaCategoria.SelectedIndex = -1;
                    cmbCambiaCategoria.Text = "Categoria non presente";
                    cmbCambiaCategoria.Enabled = false;
                }
                else if (categorieElaborare.Count == 1)
                {
                    // With exactly one category no selection is set here, and the category is only
                    // reloaded on request.
                    bRefreshCombo = true;
                    if (Reload)
                        CaricaCategoria();
                }

                // The flag is set back to true on every successful path, whatever the category
                // count.
                bRefreshCombo = true;
                return true;

            }
            catch (Exception ex)
            {
                // Failures are reported through ClsException, and the method then falls through to
                // return false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, MethodInfo.GetCurrentMethod().Name);
            }

            return false;
        }
        /// <summary>
        /// Costruttore richiamato da outlook o dal Gestore Documentale per duplicare un documento
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="bProvieneSDK"></param>
        /// <param name="DaDuplica"></param>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK, bool DaDuplica, bool bInserimento)
        {
            // The duplication flag and docDaDuplicare are set before the form is built, because
            // LoadComboCategoriaSDK reads them to preselect the duplicated document's category.
            this.bCallByDuplica = DaDuplica;
            this.bSdk = bProvieneSDK;
            this.docDaDuplicare = doc;
            // If no body value has a CorpoCat named "NomeFileOriginale" the original file name is
            // left empty.
            if (docDaDuplicare != null && docDaDuplicare.ValoriCorpo != null)
                snomeFileduplicato = docDaDuplicare.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"))?.Valore ?? string.Empty;

            // Sets the insertion mode before frmVisualizzatore, the same order the other
            // constructors follow.
            this.AttivaVisualizzazioneInserimento = bInserimento;
            frmVisualizzatore();
        }

        public frm_Visualizzatore(bool bInserimento, string IdMessaggio)
        {
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.Id_Msg_out = IdMessaggio;

            this.frmVisualizzatore();
        }

        /// <summary>
        /// Costruttore richiamato dal Gestore Documentale per visualizzare i file di una cartella locale
        /// </summary>
        /// <param name="oggettoChiamante"></param>
        public frm_Visualizzatore(ClsStrutture.FormChiamante oggettoChiamante)
        {
            // For VISUALIZZATORE the controls are built directly, without the registration check,
            // the ClsCategoria instance and the deletion handler that frmVisualizzatore sets up.
            // Any other caller goes through CreatefrmForFascicolo.
            if (oggettoChiamante == ClsStrutture.FormChiamante.VISUALIZZATORE)
            {

                // Per risolvere l'anomalia della Form di visualizzazione che crea dei quandrati sulla pagina durante il caricamento e che
                // non riesce a caricarsi correttamente, questo problema si verifica su CP-3
                Telerik.WinControls.RadControl.EnableDpiScaling = false;
                InitializeComponent();
                InitializeDesignComponent();
            }
            else
            {
                this.CreatefrmForFascicolo(oggettoChiamante);
            }
        }

        /// <summary>
        /// Costruttore richiamato per il filtro dalla ricerca estesa del Gestore Documentale 
        /// e per le Visualizzazioni delle chiamate ad outlook
        /// </summary>
        /// <param name="oggettoChiamante"></param>
        /// <param name="lDocumenti"></param>
        /// <param name="idDocumentoVisualizzare"></param>
        /// <param name="idCategoriaVisualizzare"></param>
        public frm_Visualizzatore(ClsStrutture.FormChiamante oggettoChiamante, List<Documento> lDocumenti, int idDocumentoVisualizzare, int idCategoriaVisualizzare)
        {
            // bCallRicEstesa is set only for DA_RICERCA_ESTESA; Outlook views use the same
            // constructor but leave the flag false.
            if (oggettoChiamante == ClsStrutture.FormChiamante.DA_RICERCA_ESTESA)
                this.bCallRicEstesa = true;

            frmVisualizzatore();
            // The original list and ids are kept, so the extended-search view can later be rebuilt
            // from them; ResetVariabili clears them.
            lDocumentiOriginali = lDocumenti;
            idDocumentoVisualizzareOriginali = idDocumentoVisualizzare;
            idCategoriaVisualizzareOriginali = idCategoriaVisualizzare;

            LoadByRicercaEstesa(lDocumenti, idDocumentoVisualizzare, idCategoriaVisualizzare);
        }

        /// <summary>
        /// Costruttore richiamato per il filtro dai lotti nel Gestore Documentale
        /// </summary>
        /// <param name="oggettoChiamante"></param>
        /// <param name="clsLotto"></param>
        public frm_Visualizzatore(ClsStrutture.FormChiamante oggettoChiamante, ClsASLottiTestata clsLotto)
        {
            // CallByLotti must be set before frmVisualizzatore, because that method docks twLotto
            // only when the flag is true.
            if (oggettoChiamante == ClsStrutture.FormChiamante.FORM_ASLOTTI)
                this.CallByLotti = true;

            this.frmVisualizzatore();
            if (clsLotto != null)
            {
                // The lot is given to the lot control and then loaded into the viewer; a null lot
                // leaves the form open with no lot selected.
                ucLotti.SetLotto(clsLotto);
                AggiornaLotto(true, clsLotto);


            }

        }

        /// <summary>
        /// Costruttore richiamato dal FormGenerale per poter visualizzare i documenti da un fascicolo esistente
        /// </summary>
        /// <param name="oggettoChiamante"></param>
        /// <param name="fascicolo"></param>
        public frm_Visualizzatore(ClsStrutture.FormChiamante oggettoChiamante, TestaFascicolo fascicolo)
        {
            // CreatefrmForFascicolo builds the form with twFascicolo docked only when the caller
            // is FORM_FASCICOLO; the fascicolo, if given, is then passed to ucFascicoli.
            this.CreatefrmForFascicolo(oggettoChiamante);
            if (fascicolo != null)
            {
                ucFascicoli.SetFascicolo(fascicolo);

            }
        }

        /// <summary>
        /// Costruttore richiamato dalla ricerca avanzata di BusinessFile per visualizzare anteprime del Documentale PXS
        /// </summary>
        /// <param name="listaDocSDK"></param>
        /// <param name="bProvieneSDK"></param>
        public frm_Visualizzatore(Dictionary<int, List<int>> listaDocSDK, bool bProvieneSDK)
        {
            // bReload is false here, so the form is built in full and LoadForm is left to the Load
            // event.
            SettaParametriVisualizzatoreRicerca(listaDocSDK, bProvieneSDK, false);
        }

        /// <summary>
        /// Costruttore richiamato dalla ricerca avanzata di BusinessFile per visualizzare anteprime del Documentale NTSDocumentaleSaaS
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="bProvieneSDK"></param>
        public frm_Visualizzatore(ClsDocumento doc, bool bProvieneSDK)
        {
            // Stores the SDK document before the form is built, so LoadForm can open it when the
            // Load event fires.
            this.docSDK = doc;
            this.bSdk = bProvieneSDK;
            this.frmVisualizzatore();
        }
        public frm_Visualizzatore(ClsDocumento doc)
        {
            // The document goes into docFatturaElettronicaXml rather than docSDK, and bSdk is
            // forced to false.
            this.docFatturaElettronicaXml = doc;
            this.bSdk = false;
            this.frmVisualizzatore();
        }

        #endregion
        #region Metodi

        /// <summary>
        /// Usato per aprire il visualizzatore dalla schermata principale senza apportare nulla modifiche
        /// </summary>
        public frm_Visualizzatore()
        {
            // Unlike the other constructors, this one fills the category combo straight away,
            // using the current insertion flag.
            this.frmVisualizzatore();
            LoadComboCategoria(AttivaVisualizzazioneInserimento);

        }
        public frm_Visualizzatore(bool bInserimento)
        {
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.frmVisualizzatore();
        }
        public frm_Visualizzatore(bool bInserimento, int codFascicolo, List<int> categorieammesse, ClsStrutture.FormChiamante oggettoChiamante)
        {
            // The allowed categories and the workflow fascicolo code are stored before init;
            // bMessaggio is set only after frmVisualizzatore has returned.
            this.categorieAmmesseIndicizzazione = categorieammesse;
            this.idFascicoloWorkFlow = codFascicolo;
            this.AttivaVisualizzazioneInserimento = bInserimento;
            this.frmVisualizzatore();
            bMessaggio = true;
        }

        /// <summary>
        /// Metodo utilizzato a tutti i costruttori
        /// </summary>
        private void frmVisualizzatore()
        {
            // Shared by all constructors; the overload with true skips InitializeComponent when an
            // already built form is reused.
            this.frmVisualizzatore(false);
        }

        private void frmVisualizzatore(bool bSaltaInit)
        {

            // A new ClsCategoria bound to this form is created on every call, including reloads.
            clsCat = new ClsCategoria(this);
            string testo;

            // If the imaging registration fails, the error is reported and the method returns at
            // once. Component initialization, the deletion handler and the tool window setup are
            // then all skipped.
            if (!ClsUtilityVisualizzatore.RegistrazioneVintaSoft(out testo))
            {
                ClsException.GestException(testo, enumErrorType.ERRORE, MethodInfo.GetCurrentMethod().Name);
                return;
            }

            if (!bSaltaInit)
            {
                // Per risolvere l'anomalia della Form di visualizzazione che crea dei quandrati sulla pagina durante il caricamento e che
                // non riesce a caricarsi correttamente, questo problema si verifica su Windows Server 2012
                Telerik.WinControls.RadControl.EnableDpiScaling = false;
                InitializeComponent();
                InitializeDesignComponent();
            }

            // When the viewer reports that the current document was deleted,
            // ucVisualizzatore_currentDocDeleded reloads the folder list.
            ucVisualizzatore.currentDocDeleded += new EventHandler(ucVisualizzatore_currentDocDeleded);
            // Only one of twFascicolo and twLotto is shown at a time, chosen by CallByFascicoli,
            // which takes precedence over CallByLotti; with neither flag both are hidden.
            if (this.CallByFascicoli || this.CallByLotti)
            {
                if (this.CallByFascicoli)
                {
                    // The fascicoli control is told whether the documents come from the SDK before
                    // its window is shown.
                    ucFascicoli.isSdk = bSdk;
                    twFascicolo.DockState = DockState.Docked;
                    twFascicolo.Show();
                    twLotto.DockState = DockState.Hidden;
                }
                else
                {
                    twFascicolo.DockState = DockState.Hidden;
                    twLotto.DockState = DockState.Docked;
                    twLotto.Show();
                }
            }
            else
            {
                twFascicolo.DockState = DockState.Hidden;
                twLotto.DockState = DockState.Hidden;
            }

        }

        /// <summary>
        /// When bReload is true, an open form is reused: its state is reset, InitializeComponent is
        /// skipped and LoadForm runs at once. From the constructor bReload is false, so the form is
        /// built in full and the Load event runs LoadForm.
        /// </summary>
        public void SettaParametriVisualizzatoreRicerca(Dictionary<int, List<int>> listaDocSDK, bool bProvieneSDK, bool bReload)
        {
            if (bReload)
            {
                ResetVariabili();
            }

            listaDocumentiSDK = listaDocSDK;
            bSdk = bProvieneSDK;

            frmVisualizzatore(bReload);
            if (bReload)
            {
                LoadForm();
            }
        }

        /// <summary>
        /// oggettoChiamante is not read; the fascicolo, if given, is set on ucFascicoli before
        /// LoadForm reloads the form.
        /// </summary>
        public void SettaParametriVisualizzatoreFascicolo(ClsStrutture.FormChiamante oggettoChiamante, TestaFascicolo fascicolo)
        {
            if (fascicolo != null)
            {
                ucFascicoli.SetFascicolo(fascicolo);
            }

            LoadForm();
        }

        /// <summary>
        /// Unlike the search variant, this method never calls frmVisualizzatore; on every call it
        /// hides both the fascicolo and the lot windows and sets the new document.
        /// </summary>
        public void SettaParametriVisualizzatore(ClsDocumento doc, bool bProvieneSDK, bool bReload)
        {
            if (bReload)
            {
                ResetVariabili();
            }

            docSDK = doc;
            bSdk = bProvieneSDK;
            twFascicolo.DockState = DockState.Hidden;
            twLotto.DockState = DockState.Hidden;
            if (bReload)
            {
                LoadForm();
            }
        }

        /// <summary>
        /// Returns the state to what a newly opened viewer would have, so one form instance can
        /// show a new set of documents. The search and filter fields, the caller flags, the SDK and
        /// folder sources, the current document and the attribute control are all cleared.
        /// </summary>
        private void ResetVariabili()
        {
            txtRicerca.Text = "";
            bRicercaMultipla = false;
            listaDocumentiByRicercaMultipla = null;
            bMessaggio = false;
            frmFiltroAttivo = null;
            this.lDocumentiOriginali = null;
            this.idDocumentoVisualizzareOriginali = 0;
            this.idCategoriaVisualizzareOriginali = 0;
            this.CallByLotti = false;
            bCallRicEstesa = false;
            this.lottoCorrente = null;
            this.bCambioPath = false;
            this.bDisabilitaSelezione = false;
            // Brings the display mode back to its default of 3.
            this.indexMiniature = 3;
            bSdk = false;
            docSDK = null;
            docFatturaElettronicaXml = null;
            this.listaDocumentiSDK = null;
            ElencoFilesCartella = null;

            indexFileCorrente = -1;
            bRefreshCombo = true;

            bInModifica = false;
            docCorrente = null;
            listaDocumenti = null;
            // A fresh ClsCategoria and an empty filter list are created, so nothing from the
            // previous documents carries over.
            clsCat = new ClsCategoria(this);
            lstFiltriDocCorrente = new List<ClsFiltroGenerico>();

            AttivaVisualizzazioneInserimento = false;

            // The window title is read back from the message resources, replacing any title set
            // for the previous document.
            this.Text = base.GetMsg("893CA7F0-4D05-42CF-945C-CC450A08DDC3");

            // twLotto is set to AutoHide here, not Hidden; callers that reload through
            // SettaParametriVisualizzatore hide it again afterwards.
            twLotto.DockState = DockState.AutoHide;

            // The controls are checked for null, since this method may run when they have not been
            // created.
            if (ucAttributiDocumento != null)
            {
                ucAttributiDocumento.bInserimentoIncategoria = false;
                ucAttributiDocumento.IsEditabile = false;
                ucAttributiDocumento.ListaDatiUserControl = null;
                ucAttributiDocumento.ListaDatiUserControlOriginale = null;
            }
            if (ucVisualizzatore != null)
                ucVisualizzatore.DocumentIsChanged = false;
        }

        /// <summary>
        /// CallByFascicoli must be set before frmVisualizzatore, which docks twFascicolo only when
        /// it is true.
        /// </summary>
        private void CreatefrmForFascicolo(ClsStrutture.FormChiamante oggettoChiamante)
        {
            if (oggettoChiamante == ClsStrutture.FormChiamante.FORM_FASCICOLO)
                this.CallByFascicoli = true;

            this.frmVisualizzatore();
        }

        /// <summary>
        /// Loads an extended-search result: the combo is limited to the categories present in the
        /// list, and the requested document is opened directly. A null or empty list leaves the
        /// form unchanged.
        /// </summary>
        private void LoadByRicercaEstesa(List<Documento> lDocumenti, int idDocumentoVisualizzare, int idCategoriaVisualizzare)
        {
            if (lDocumenti != null && lDocumenti.Count > 0)
            {
                List<int> categorieammesse = new List<int>();
                foreach (Documento doc in lDocumenti)
                    if (!categorieammesse.Contains(doc.idCategoria))
                        categorieammesse.Add(doc.idCategoria);

                // Reload is false, so filling the combo does not open a category; the chosen
                // document is loaded just below.
                bRefreshCombo = false;
                LoadComboCategoriaSDK(categorieammesse, false);

                listaDocumenti = lDocumenti;
                bRefreshCombo = true;
                // The index argument is 0, while the counter below shows the document's real
                // position in the list.
                CaricaDocumento(idCategoriaVisualizzare, idDocumentoVisualizzare, 0);

                lblTotDocumenti.Text = listaDocumenti.Count.ToString();

                // The position shown is 1-based. For example, a match at index 2 shows "3", and a
                // document not found gives FindIndex -1, which shows "0".
                int indexRec = lDocumenti.FindIndex(X => X.idCategoria == idCategoriaVisualizzare && X.idDocumento == idDocumentoVisualizzare);
                txtIdDocumentoCorrente.Text = (indexRec + 1).ToString();
            }
        }

        /// <summary>
        /// Gestisce lo smistamento dei file
        /// </summary>
        private void ucVisualizzatore_currentDocDeleded(object sender, EventArgs e)
        {

            // This handler acts only in folder mode, that is, when a list of files from a local
            // folder is loaded.
            if (ElencoFilesCartella != null)
            {
                // The index is saved before the reload, because CaricaDocumentiDaPath can change
                // indexFileCorrente, and it is put back afterwards.
                int indexProvvisorio = indexFileCorrente;
                if (CaricaDocumentiDaPath(SelectedFolder))
                {
                    indexFileCorrente = indexProvvisorio;
                    // After the reload the index is clamped to the last file. For example, with 5
                    // files, deleting the one at index 4 leaves 4 files, so 4 >= 3 sets the index
                    // to 3.
                    if (indexFileCorrente >= ElencoFilesCartella.Count - 1)
                        indexFileCorrente = ElencoFilesCartella.Count - 1;
                    CaricaFileFromFileSystem(indexFileCorrente);
                }
            }
        }


        #endregion

        private void frm_Visualizzatore_Load(object sender, EventArgs e)
        {
            // LoadForm runs first; the saved layout is then applied over whatever it sets.
            LoadForm();

            if (this.rec != null)
            {
                int iWidth = 0;
                int iHeight = 0;
                int iLocationx = 0;
                int iLocationy = 0;

                // Size and position are restored only for SDK and fascicoli callers; maximization
                // and the attribute panel are restored for every caller.
                if (bSdk || this.CallByFascicoli)
                {
                    if (rec.GetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE", out iWidth, out iHeight, out iLocationx, out iLocationy))
                    {
                        this.Width = iWidth;
                        this.Height = iHeight;
                        this.Location = new Point(iLocationx, iLocationy);
                    }
                }
                // For the maximized key only the first value is read, and 1 means maximized.
                if (rec.GetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_MASSIMIZZATA", out iWidth, out iHeight))
                {
                    if (iWidth == 1)
                        this.WindowState = FormWindowState.Maximized;
                }
                if (rec.GetRecent(ClsFramework.Login, "FORM_VISUALIZZATORE_ATTRIBUTI", out iWidth, out iHeight))
                {
                    // A stored size of exactly 150 by 150 is read as the attribute panel being
                    // collapsed, so it is auto-hidden. Any other size is applied to toolTabStrip4
                    // before twCategoria is docked again.
                    if (iWidth == 150 && iHeight == 150)
                    {
                        this.twCategoria.DockState = DockState.AutoHide;
                        this.isPanelAttributiHide = true;
                    }
                    else
                    {
                        toolTabStrip4.SizeInfo.AbsoluteSize = new Size(iWidth, iHeight);
                        twCategoria.DockState = DockState.AutoHide;
                        twCategoria.DockState = DockState.Docked;
                    }
                }
            }

            string valParam = string.Empty;
            // The parameter is read per company and login; only "S", in any case, ticks the
            // checkbox. It never unticks it, so the Outlook constructors' forced tick remains.
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.MANTIENIFILE_ATTIVO, ClsFramework.CodiceDitta, ClsFramework.Login, out valParam);
            if (!string.IsNullOrEmpty(valParam) && valParam.ToUpper() == "S")
                chkMantieniFile.Checked = true;
            
            //verifica se è il caso di abilitare la toolbar in base alle autorizzazioni
            ImpostaCommandBar();
        }

        private void btnTogliDaFascicolo_Click(object sender, EventArgs e)
        {
            // Works only when the form was opened for fascicoli and both a current document and a
            // current fascicolo are set.
            if (this.CallByFascicoli && docCorrente != null && fascicoloCorrente != null)
            {

                if (fascicoloCorrente.Codice != null)
                {
                    // After a successful removal, AggiornaFascicolo reloads the fascicolo's
                    // contents. If the removal fails, an informational message is shown instead.
                    if (docCorrente.EliminaDaFascicolo(fascicoloCorrente.Codice.Value))
                    {
                        bool returnFatto = true;
                        returnFatto = AggiornaFascicolo(returnFatto, fascicoloCorrente);
                    }
                    else
                        ClsException.GestException(enumErrore.ERR_FASC_TOGLI_DOC, enumErrorType.INFORMAZIONE);
                }
            }
        }

        private void btnFascicola_Click(object sender, EventArgs e)
        {
            //verifico se è stata eseguita la ricerca altrimenti chiedo le rielaborazioni dei documenti tramite log
            if (docCorrente != null)
            {

                // A document with no permission and id 0 is taken to mean that no retrieval has
                // been run, so the user is told and filing stops.
                if (
                    (docCorrente.PermessoDoc == ClsStrutture.enumPermessi.NESSUNO) &&
                        (docCorrente.IdDocumento == 0)
                    )
                {
                    ClsException.GestException(enumErrore.ERRORE_RETRIVAL_MANCATA, enumErrorType.INFORMAZIONE);
                    return;
                }
                // The dialog is modal; after it closes, lblFascicoli is hidden and the file info
                // is refreshed, so any new filing shows up, and only then is the dialog disposed.
                frmRicercaFascicolo fr = new frmRicercaFascicolo(docCorrente, this.MdiParent, bSdk);
                fr.ShowDialog();
                lblFascicoli.Visible = false;
                VisualizzaInfoFile();
                fr.Dispose();
            }
        }

        private void btnFascicolaAll_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                // By default the list being viewed is filed. In SDK mode the list is rebuilt from
                // every id in listaDocumentiSDK.
                List<Documento> elencoDocumenti = listaDocumenti;
                if (bSdk && listaDocumentiSDK != null)
                {
                    elencoDocumenti = GetListaDocDaSDK();
                }
                frmRicercaFascicolo fr = new frmRicercaFascicolo(elencoDocumenti, this.MdiParent, bSdk);

                fr.ShowDialog();
                lblFascicoli.Visible = false;
                // After the dialog the current document's fascicolo is read again from storage, so
                // VisualizzaInfoFile shows the fascicoli just assigned.
                docCorrente.Fascicolo = CorpoFascicolo.GetByDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value);
                VisualizzaInfoFile();
                fr.Dispose();
            }
            else
            {
                ClsException.GestException(enumErrore.ERRORE_RETRIVAL_MANCATA, enumErrorType.INFORMAZIONE);
            }
        }

        private void btnExportAll_Click(object sender, EventArgs e)
        {

            if (docCorrente != null)
            {
                string pathLog = "";
                string pathApp = "";
                string nomeCompletoFileZip = "";
                string nomeCompletoFileLog = "";
                string cartellaDiBaseFileDaZippare = "";
                string msg = "";
                // Checks the zip prerequisites and yields the base folder of the files before any document is
                // filtered; on failure only a warning is shown.
                if (!ClsZip.ControlliPreliminariZip("exportFile", out pathLog, out pathApp, out nomeCompletoFileZip, out nomeCompletoFileLog, out cartellaDiBaseFileDaZippare, out msg))
                {
                    ClsException.GestException(msg, enumErrorType.ATTENZIONE, "btnExportAll_Click");
                    return;
                }
                // lDocumenti is a copy of listaDocumenti unless replaced by the SDK list, so the
                // removals below do not change the list shown in the form.
                List<Documento> lDocumenti = listaDocumenti != null ? new List<Documento>(listaDocumenti) : null;

                // In SDK mode the user chooses the scope: Cancel aborts, Yes exports every
                // document in the SDK result, and No keeps the documents being viewed.
                if (bSdk && listaDocumentiSDK != null)
                {
                    DialogResultBF result = ClsMessaggioCustom.show(enumErrore.ERR_EXPORT_ALL, MessageBoxButtonsBF.YesNoCancel);
                    if (result.Equals(DialogResultBF.Cancel))
                    {
                        return;
                    }
                    else if (result.Equals(DialogResultBF.Yes))
                    {
                        lDocumenti = GetListaDocDaSDK();
                    }
                }
                // 17/07/2015 verifico il permesso di copia pagina
                List<int> categorie = new List<int>();
                foreach (Documento doc in lDocumenti)
                {
                    if (!categorie.Contains(doc.idCategoria))
                    {
                        categorie.Add(doc.idCategoria);
                    }
                }

                foreach (int cat in categorie)
                {
                    if (!ClsCategoria.GetCategoriaPErmessiCopiaFile(cat))
                    {

                        if (!ClsUtenteVisibilita.GetCategoriaConPermessiEstesiCopiaUtenteDitta(cat))
                            // rimuovo la categoria senza permessi
                            lDocumenti.RemoveAll(x => x.idCategoria == cat);
                        else
                        {
                            // variabili di comodo
                            List<Documento> remove = new List<Documento>();
                            // Documents to drop are collected first and removed after the loop,
                            // because removing from lDocumenti while enumerating it would throw.
                            foreach (Documento clsDocumento in lDocumenti)
                            {
                                // se trovo la categoria da elaborare
                                if (clsDocumento.idCategoria == cat)
                                {
                                    // 28/04/2015 non viene copiato il documento se invece di esserci il permesso copia pagina c'è il permesso di tipo lettura o visualizza perchè in grado di visualziare le pagine
                                    ClsDocumento documentoByCategoria = ClsDocumento.GetDocumentoById(clsDocumento.idCategoria, clsDocumento.idDocumento, false);
                                    // 28/04/2015 si è verificata l'anomalia perchè nel PermessoDoc è SET vi era CreaFascicolo e Cancellazione
                                    if (documentoByCategoria.PermessoDoc == ClsStrutture.enumPermessi.VISUALIZZAZIONE || documentoByCategoria.PermessoDoc == ClsStrutture.enumPermessi.LETTURA)
                                        //rimuovo il documento
                                        remove.Add(clsDocumento);
                                }
                            }
                            // rimuovo i documenti della categoria senza permesso di copia
                            foreach (Documento datoRimuovere in remove)
                                lDocumenti.Remove(datoRimuovere);
                        }
                    }
                }

                // If filtering leaves nothing, the user is told that no document can be copied,
                // and no zip dialog opens.
                if (lDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.EL_DOC_SENZA_PERMESSI, enumErrorType.INFORMAZIONE);
                    return;
                }

                // The zip parameters dialog gets the filtered list, the default name
                // exportFile.zip and the base folder from the preliminary checks.
                frm_ParametriZip fr = new frm_ParametriZip("", "", "exportFile.zip", "", cartellaDiBaseFileDaZippare, lDocumenti);
                fr.ShowDialog();
                fr.Dispose();

            }
            else
            {
                ClsException.GestException(enumErrore.ERRORE_RETRIVAL_MANCATA, enumErrorType.INFORMAZIONE);
            }
        }

        /// <summary>
        /// Flattens the category-to-ids map into Documento entries, one per id, in the map's key
        /// order. Returns null if building the list throws.
        /// </summary>
        private List<Documento> GetListaDocDaSDK()
        {
            try
            {
                List<Documento> listaDoc = new List<Documento>();
                foreach (int cat in listaDocumentiSDK.Keys)
                {
                    // ConvertAll enumerates a new copy of each id list rather than the stored one.
                    foreach (int iddoc in listaDocumentiSDK[cat].ConvertAll<int>(x => x))
                    {
                        listaDoc.Add(new Documento(cat, iddoc));
                    }
                }
                return listaDoc;
            }
            catch (Exception)
            {
                return null;
            }

        }

        /// <summary>
        /// Handles a fascicolo change in ucFascicoli. A fascicolo with a code is loaded through
        /// AggiornaFascicolo; when that returns false, the current document stays.
        /// </summary>
        private void ucFascicoli_currentFascicoloChanged(object sender, EventArgs e)
        {
            bool returnFatto = true;
            // The new fascicolo is disposed when the handler ends.
            using (TestaFascicolo fascicolo = ((ChangedEventArgs)e).NewValue)
            {
                if (fascicolo != null)
                {
                    if (fascicolo.Codice.HasValue)
                    {
                        returnFatto = AggiornaFascicolo(returnFatto, fascicolo);

                    }
                }
                // returnFatto stays true when there is no fascicolo or it has no code. The viewer
                // is then emptied, the category combo is cleared and fascicoloCorrente is reset.
                if (returnFatto)
                {
                    ScaricaDocumento(true, 0);
                    cmbCambiaCategoria.Items.Clear();
                    fascicoloCorrente = null;
                }
            }
        }
    }
}
