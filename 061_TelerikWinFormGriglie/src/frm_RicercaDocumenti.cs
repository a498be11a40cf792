/*
 * Search form for documents. On load it sets up the search tool windows and restores their saved
 * dock size for the current login. It then picks the result view mode from a per-user parameter,
 * and on close it stores the dock size again. The menu handlers fetch the selected documents
 * through GetDocumentiSelezionati and then delete them, file them into a folder, or open an
 * attribute-update dialog. Each handler shows a wait cursor that its finally block resets, and
 * sends exceptions to ClsException.GestException instead of letting them leave the handler.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Timers;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI.Localization;
using TelerikWinFormGriglie.Visualizzatore;

namespace TelerikWinFormGriglie {
  public partial class frm_RicercaDocumenti : VELTADEX_RadForm {
    #region costant field
    private const string CTL_DDL_OPERATORE_SECONDO = "ddlSecondoOperatore_";
    private const string CTL_DDL_OPERATORE_PRIMO = "ddlPrimoOperatore_";
    private const string CTL_CHK_FILTRO = "chkFiltro_";
    private const string CTL_DDL_RICERCARIGA = "ddlRicercaRiga_";
    private const string CTL_DDL_METADATO = "ddlMetadato_";
    private const string CTL_DDL_CAMPOSISTEMA = "ddlCampoSistema_";
    private const string CTL_LV_CATEGORIE = "lvCategorie_";
    private const string CTL_BTN_CATEGORIE = "btnCategorie_";
    private const string CTL_TXT_PRIMOVALORE = "txtPrimoValore_";
    private const string CTL_TXT_SECONDOVALORE = "txtSecondoValore_";
    private const string CTL_BTN_ELIMINA_RIGA = "btnEliminaRiga_";
    private const string CTL_BTN_TIPO_PROTOCOLLO = "btnTipoProtocollo_";
    /// <summary>
    /// Key names for category values, and the column name used for thumbnails.
    /// </summary>
    private const string CATEGORIA_KEY = "CategoriaKey";
    private const string DESCRIZIONE_CATEGORIA_KEY = "DescrizioneCategoriaKey";
    private const string COLUM_NAME_THUMB = "thumb";
    #endregion

    #region private field
    /// <summary>
    /// Reads and writes the saved tool-strip size, keyed by login plus the fixed form key
    /// "FORM_RICERCA_DOCUMENTI". Load and FormClosed must use the same key, or the size saved on
    /// close is never found on the next opening.
    /// </summary>
    private ClsRecent clsRecent = new ClsRecent();
    private Ricerca _ultimaRicercaAttiva;
    private List<TestaCategoria> CategorieVisibili = new List<TestaCategoria>();
    private List<TestaCategoria> CategorieVisibiliFiltri = new List<TestaCategoria>();
    private ClsRicercaTestata ricercaCorrente = new ClsRicercaTestata();
    private ClsRicercaDettaglio_Collection filtro = new ClsRicercaDettaglio_Collection();
    private int numerofiltri;
    private int iWidthFiltro;
    private bool bAttivaCaricamento = true;
    private bool bAttivaEventi = true;
    private ClsDocumento docAppoggio;
    private bool bFromCombo;
    Dictionary<string, string> TipoQuery = new Dictionary<string, string>();
    Dictionary<string, string> TipofiltroRiga = new Dictionary<string, string>();
    private ClsMetadato.Metadato_Collection collMetadati =
        new ClsMetadato.Metadato_Collection();
    List<ClsRicercaRisultati> risultatoRicerca = new List<ClsRicercaRisultati>();
    private bool battivaChk = true;
    private bool isListThumbnailPreview = true;
    private bool isListView = true;
    #endregion

    #region controls
    private IContainer components;
    private VELTADEX_RadMenuItem btnApriRicerche;
    private VELTADEX_RadMenuItem btnApriVisualizzatore;
    private VELTADEX_RadMenuItem btnInsFascicolo;
    private VELTADEX_RadMenuItem btnInsLotto;
    private DocumentWindow documentWindow1;
    private RadLayoutControl radLayoutControl1;
    private DocumentWindow documentWindow2;
    private DocumentWindow documentWindow3;
    private DocumentWindow documentWindow4;
    private RadDock radDock1;
    private DocumentWindow dwRicerca;
    private DocumentContainer documentContainer1;
    private DocumentTabStrip documentTabStrip1;
    private ToolTabStrip toolTabStrip1;
    private ToolWindow twRicercaCategoria;
    private RadPanel radPanel1;
    private RadButton btnFiltriApplicaFiltro;
    private RadButton btnCerca;
    private RadDropDownList cmbCatagorie;
    private RadTextBox txtCercaTesto;
    private RadLabel lblTitolo;
    private RadLabel lblImgSearch;
    private RadLabel lblImgCategorie;
    private RadCommandBar menuListView;
    private CommandBarRowElement commandBarRowElement1;
    private CommandBarStripElement menuLisViewStrip;
    private CommandBarButton btnListViewMenu;
    private CommandBarButton btnIconViewMenu;
    private CommandBarButton btnDetailsViewMenu;
    private CommandBarSeparator commandBarSeparator2;
    private CommandBarLabel lblOrdinaMenu;
    private CommandBarDropDownList cmbOrdinamentoListView;
    private CommandBarSeparator commandBarSeparator1;
    private CommandBarLabel lblRaggruppaMenu;
    private CommandBarDropDownList cmbRaggruppaListView;
    private RadPageView AttributiDocumento;
    private RadPageViewPage radPageAttributiDocumento;
    private RadPageViewPage radPageFiltriExtra;
    private RadTextBox txtTop;
    private RadLabel lblRecordVisualizzati;
    private RadCheckBox chkVisualizzaVersioni;
    private RadCheckBox chkFiltraFileFirmati;
    private RadCheckBox chkFileNonFirmati;
    private RadCheckBox chkVisualizzaScaduti;
    private RadCheckBox chkVisualizzaNoInLotto;
    private RadButton btnFiltriAnnullaFiltro;
    private UC_Filtro uC_Filtro;
    private VELTADEX_RadMenuItem btnElimina;
    private VELTADEX_RadMenuItem btnAggiornaAttributi;
    private VELTADEX_RadMenuItem btnExport;
    private VELTADEX_RadMenuItem btnFirma;
    private VELTADEX_RadMenuItem btnStrumenti;
    private RadMenuSeparatorItem radMenuSeparatorItem1;
    private RadMenuSeparatorItem radMenuSeparatorItem2;
    private RadMenuSeparatorItem radMenuSeparatorItem3;
    private RadMenuSeparatorItem radMenuSeparatorItem4;
    private VELTADEX_RadMenuItem btnSelezionaTutti;
    private VELTADEX_RadMenuItem btnDeselezionaTutti;
    private RadMenuSeparatorItem radMenuSeparatorItem5;
    private RadMenu radMenu1;
    private ToolWindow twRicercaEstesa;
    private ToolTabStrip toolTabStrip3;
    private VELTADEX_RadMenuItem btnSalvaRicerca;
    private VELTADEX_RadMenuItem btnNuovaRiga;
    private VELTADEX_RadMenuItem btnAnnulla;
    private VELTADEX_RadMenuItem veltaDex_RadMenuItem1;
    private VELTADEX_RadMenuItem btnNuovaRicerca;
    private RadMenuSeparatorItem radMenuSeparatorItem6;
    private VELTADEX_RadMenuItem btnElaboraRicerca;
    private VELTADEX_RadMenuItem btnEliminaRicerca;
    private RadMenuSeparatorItem radMenuSeparatorItem7;
    private VELTADEX_RadMenuItem btnExportRisultati;
    private RadPanel radPanel2;
    private RadCheckBox ckScaduti;
    private RadButton btnChiudiApriFiltro;
    private RadCheckBox radCheckBox1;
    private RadTextBox txtQuery;
    private RadLabel radLabel4;
    private RadDropDownList ddlTipoFiltro;
    private RadDropDownList ddlRicerche;
    private RadTextBox txtNuovaRicerca;
    private RadLabel radLabel5;
    private RadButton btnTipoProtocollo;
    private RadButton btnEliminaRiga;
    private RadButton btnCategorie;
    private RadListView lvCategorie;
    private RadTextBox txtSecondoValore;
    private RadTextBox txtPrimoValore;
    private RadDropDownList ddlSecondoOperatore;
    private RadDropDownList ddlPrimoOperatore;
    private RadCheckBox chkFiltro;
    private RadDropDownList ddlMetadato;
    private RadDropDownList ddlCampoSistema;
    private RadLabel lblMetadato;
    private RadDropDownList ddlRicercaRiga;
    private RadLabel radLabel6;
    private VELTADEX_RadGridView grdRisultatiRicercaEstesa;
    private RadPanel radPanel3;
    private ToolTabStrip toolTabStrip4;
    private RadMenuSeparatorItem radMenuSeparatorItem8;
    private RadTextBox txtNumeroFiltrati;
    private RadLabel lblRecordTrovati;
    private ToolWindow twRicercaTestuale;
    private ToolTabStrip toolTabStrip5;
    private RadPanel pnlCampiRicercaCategorie;
    private RadPanel radPanel4;
    private RadLabel radLabelCategorie;
    private RadDropDownList cmbCategoriaFiltro;
    private RadLabel radLabel8;
    private RadButton btnRicercaEstsesaCerca;
    private RadButton btnAnnullaFiltri;
    private RadLabel radLabel7;
    private RadLabel lblRicercaEstesa;
    private RadButton BtnRicercaEstesaCerca;
    private RadCheckBox ckFirmati;
    private RadCheckBox ckNonFirmati;
    private RadMenu radMenu;
    private RadCheckBox radCheckBox2;
    private RadPanel radPanel6;
    private RadPanel radPanel7;
    private RadListView rlwRicercaRet;
    private VELTADEX_RadMenuItem btnChiudi;
    private RadLabel lblSeparator;
    private RadLabel radLabel1;
    private VELTADEX_RadGridView grdRisulati;
    private RadPanel radPanel8;
    private RadMenuItem btnAggiornaAttributiFEXml;
    #endregion

    #region public field

    #endregion

    #region prop

    #endregion

    #region constructor
    /// <summary>
    /// InitializeComponent runs first so the designer-created controls exist before
    /// InitializeDesignComponent adds its own setup on top of them.
    /// </summary>
    public frm_RicercaDocumenti() {
      InitializeComponent();
      InitializeDesignComponent();
    }

    /// <summary>
    /// The whole load sequence sits in one try, so a failure at any step skips the remaining steps
    /// and is only reported.
    /// </summary>
    private void frm_RicercaDocumenti_Load(object sender, EventArgs e) {
      try {
        // Loads the category combo and the extended search, sets the default icon view and docks
        // all three tool windows. The view chosen further down replaces that default.
        InitBindigToolWindow();

        // Groups the result list by its "Tipo" field, ascending. The grouping descriptor alone
        // shows nothing until EnableGrouping and ShowGroups are also turned on.
        rlwRicercaRet.GroupDescriptors.Add(new GroupDescriptor(new[] { new SortDescriptor("Tipo", ListSortDirection.Ascending) }));
        this.rlwRicercaRet.EnableGrouping = true;
        this.rlwRicercaRet.ShowGroups = true;

        int width, height;
        // GetRecent returns false when nothing was saved for this login and key. In that case the
        // designer size is kept and the dock states are left as InitBindigToolWindow set them.
        if (this.clsRecent.GetRecent(ClsFramework.Login, "FORM_RICERCA_DOCUMENTI", out width, out height)){
          this.toolTabStrip1.SizeInfo.AbsoluteSize = new Size(width, height);

          // Each window is moved to AutoHide and then docked again after the new absolute size is
          // assigned, so it is re-docked with the restored size rather than the one it opened
          // with.
          this.twRicercaEstesa.DockState = DockState.AutoHide;
          this.twRicercaCategoria.DockState = DockState.AutoHide;
          this.twRicercaTestuale.DockState = DockState.AutoHide;

          this.twRicercaEstesa.DockState = DockState.Docked;
          this.twRicercaCategoria.DockState = DockState.Docked;
          this.twRicercaTestuale.DockState = DockState.Docked;

          // Makes the text-search window the active tab after the re-dock.
          this.twRicercaTestuale.Select();
        }

        //view type
        string vType = "";
        // Reads the LATERALE customization parameter for the current company and login into vType.
        // "D" selects details view and "L" selects list view. Any other value, including an empty
        // or missing one, falls through to icons view.
        ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.LATERALE, ClsFramework.CodiceDitta, ClsFramework.Login, out vType);
        if (vType == "D"){
          // Calls the toolbar click handler directly, so loading applies exactly the same view
          // switch as a user click.
          btnDetailsViewMenu_Click(btnDetailsViewMenu, new EventArgs());
        }
        else if (vType == "L"){
          btnListViewMenu_Click(btnListViewMenu, new EventArgs());
        }
        else{
          btnIconViewMenu_Click(btnIconViewMenu, new EventArgs());
        }

      }
      catch (Exception ex){
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_RicercaDocumenti_Load");
      }
    }
    #endregion

    #region Event
    /// <summary>
    /// Saves the current size of toolTabStrip1, which Load restores on the next opening when
    /// GetRecent finds it. A failure here is only reported and does not stop the form from closing.
    /// </summary>
    private void frm_RicercaDocumenti_FormClosed(object sender, FormClosedEventArgs e) {
      try{
        clsRecent.SetRecent(ClsFramework.Login, "FORM_RICERCA_DOCUMENTI", this.toolTabStrip1.SizeInfo.AbsoluteSize.Width,
        this.toolTabStrip1.SizeInfo.AbsoluteSize.Height);
      }
      catch (Exception ex){
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "frm_RicercaDocumenti_FormClosed");
      }
     
    }

    /// <summary>
    /// The order matters: the category combo and the extended search are loaded before the list and
    /// grid are configured. lv_ViewTypeChanged is then called by hand so that anything depending on
    /// the view type matches the icon view just set, since assigning ViewType in code before that
    /// call may not raise the handler the form relies on. The tool windows are shown last.
    /// </summary>
    private void InitBindigToolWindow() {
      LoadComboCategoria();
      LoadRicercaEstesa();
      this.rlwRicercaRet.ViewType = ListViewType.IconsView;
      this.rlwRicercaRet.EnableSorting = true;
      this.rlwRicercaRet.EnableColumnSort = true;
      // The result grid is read-only for row structure: users cannot add or delete rows from it.
      this.grdRisulati.AllowAddNewRow = false;
      this.grdRisulati.AllowDeleteRow = false;
      lv_ViewTypeChanged(this, EventArgs.Empty);

      ApriToolWindow();
    }

    #region menuAction

    /// <summary>
    /// Works as a toggle. If any one of the three search windows is not docked, all three are
    /// reopened and rebound. Only when all three are docked are they collapsed to AutoHide
    /// together.
    /// </summary>
    private void btnApriRicerche_Click(object sender, EventArgs e) {
      Cursor.Current = Cursors.WaitCursor;
      try{
        if (twRicercaTestuale.DockState != DockState.Docked ||
            twRicercaCategoria.DockState != DockState.Docked ||
            twRicercaEstesa.DockState != DockState.Docked){
          // ApriToolWindow runs here and again at the end of InitBindigToolWindow. Rebinding also
          // reloads the category combo and the extended search each time the windows are reopened.
          ApriToolWindow();
          InitBindigToolWindow();
        }
        else{
          this.twRicercaTestuale.DockState = DockState.AutoHide;
          this.twRicercaCategoria.DockState = DockState.AutoHide;
          this.twRicercaEstesa.DockState = DockState.AutoHide;
        }
      }
      catch (Exception ex){
        ClsException.GestException(
          ex.ToString(),
          Utility.enumErrorType.ERRORE,
          "btnApriRicerche_Click");
      }
      finally{
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Each window is shown before its DockState is set. The text-search window is docked and
    /// selected before the other two are shown.
    /// </summary>
    private void ApriToolWindow() {
      twRicercaTestuale.Show();
      twRicercaTestuale.DockState = DockState.Docked;
      twRicercaTestuale.Select();

      twRicercaCategoria.Show();
      twRicercaCategoria.DockState = DockState.Docked;
      twRicercaEstesa.Show();
      twRicercaEstesa.DockState = DockState.Docked;
    }

    /// <summary>
    /// Deletes the selected documents in a fixed order. First it checks the selection is not empty,
    /// then asks for confirmation showing the count, then asks for the password. Only after that
    /// does it choose the batch mode, delete, and refresh the search.
    /// </summary>
    private void btnElimina_Click(object sender, EventArgs e) {
      Cursor.Current = Cursors.WaitCursor;
      try{
        var listaDocumenti = GetDocumentiSelezionati();
        // An empty selection is reported as an error and no dialog is opened.
        if (listaDocumenti.Count == 0){
          ClsException.GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Nessun_documento_selezionato), Utility.enumErrorType.ERRORE, "btnElimina_Click");
          return;
        }

        // The selection count is passed as the message argument, so the user confirms how many
        // records will be removed. Any answer other than Si aborts.
        if (
          ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.Num_di_record_per_cancellazione, listaDocumenti.Count.ToString()) !=
          Utility.DialogResultBF.Si){
          return;
        }

        string strError;

        // The password form is disposed by the using block, even when the method returns inside it
        // because the user did not confirm.
        using (var frm = new Frm_RichiediPassword()){
          frm.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.canc);
          frm.ShowDialog();
          if (!frm.GetProcedi())
            return;
        }
        // Batch deletion is the default. It is turned off when CancellaRevisioni is multipla, or
        // when CancellaRevisioni is semplice and CancellaRevisioniBatch is multipla. For example,
        // semplice with semplice keeps batch mode on, while semplice with multipla turns it off.
        var deleteInBatch = true;
        if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.multipla)
        {
          deleteInBatch = false;
        }

        if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.semplice &&
            ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.multipla)
          deleteInBatch = false;

        // On failure the message from strError is shown. AggiornaRicerca runs in both cases, so
        // the results reflect whatever was actually deleted.
        if (!ClsDocumento.CancellaListaDocumenti(listaDocumenti,deleteInBatch, out strError)){
          ClsException.GestException(Utility.enumErrore.Elimina_documento_fallita, Utility.enumErrorType.ERRORE, new string[] { strError });
        }
        AggiornaRicerca();
      }
      catch (Exception ex){
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnElimina_Click");
      }
      finally{
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Opens the dialog that adds the selected documents to a folder, passing the MDI parent and
    /// false.
    /// </summary>
    private void btnInsFascicolo_Click(object sender, EventArgs e) {
      Cursor.Current = Cursors.WaitCursor;
      try{
        var listaDocumenti = GetDocumentiSelezionati();
        if (listaDocumenti.Count == 0){
          ClsException.GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Nessun_documento_selezionato), Utility.enumErrorType.ERRORE, "btnInsFascicolo_Click");
          return;
        }

        frmRicercaFascicolo frm = null;

        // With exactly one document, the full record is loaded by category and id so its
        // permission can be checked. A permission of nessuno stops the action before any dialog
        // opens.
        if (listaDocumenti.Count == 1){
          var doc = ClsDocumento.GetDocumentoById(listaDocumenti[0].idCategoria, listaDocumenti[0].idDocumento);
          if (doc.PermessoDoc != ClsStrutture.enumPermessi.nessuno){
            frm = new frmRicercaFascicolo(doc, MdiParent, false);
          }
          else{
            ClsException.GestException(Utility.enumErrore.PermessoNegato, Utility.enumErrorType.ERRORE);
            return;
          }
        }
        else{
          // With several documents, the list is passed straight to the dialog without per-document
          // permission checks here.
          frm = new frmRicercaFascicolo(listaDocumenti, MdiParent, false);
        }

        if (frm != null){
          frm.ShowDialog();
          // The dialog is disposed right after it closes, because it is not created in a using
          // block.
          frm.Dispose();
        }
      }
      catch (Exception ex){
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnInsFascicolo_Click");
      }
      finally{
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Opens the attribute-update dialog only when every selected document belongs to the same
    /// category.
    /// </summary>
    private void BtnAggiornaAttributi_Click(object sender, EventArgs e) {
      Cursor.Current = Cursors.WaitCursor;
      try{
        var listaDocumenti = GetDocumentiSelezionati();
        if (listaDocumenti.Count == 0){
          ClsException.GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Nessun_documento_selezionato), Utility.enumErrorType.ERRORE, "BtnAggiornaAttributi_Click");
          return;
        }

        // Collects the distinct category ids. For example, documents in categories 3, 3 and 5 give
        // the list {3, 5}, whose count of 2 triggers the error below.
        var categorie=new List<Int32>();
        foreach (var item in listaDocumenti){
          if (!categorie.Contains(item.idCategoria)){
            categorie.Add(item.idCategoria);
          }
        }
        if (categorie.Count>1){
          ClsException.GestException(Utility.enumErrore.Documenti_appartenenti_a_categorie_diverse, Utility.enumErrorType.ERRORE);
          return;
        }
        // The dialog receives the full selection. The using block disposes it when it closes.
        using (var frm = new frm_AggiornaAttributi(listaDocumenti)){
          frm.ShowDialog();
        }
      }
      catch (Exception ex){
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "BtnAggiornaAttributi_Click");
      }
      finally{
        Cursor.Current = Cursors.Default;
      }
    }

    /// <summary>
    /// Same checks as BtnAggiornaAttributi_Click: a non-empty selection from a single category. It
    /// opens frm_AggiornaAttributiFeXml instead.
    /// </summary>
    private void btnAggiornaAttributiFEXml_Click(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        var listaDocumenti = GetDocumentiSelezionati();
        if (listaDocumenti.Count == 0)
        {
          ClsException.GestException(Utility.clsErrori.GetErrorDescription(Utility.enumErrore.Nessun_documento_selezionato), Utility.enumErrorType.ERRORE, "btnAggiornaAttributiFEXml_Click");
          return;
        }

        var categorie = new List<Int32>();
        foreach (var item in listaDocumenti)
        {
          if (!categorie.Contains(item.idCategoria))
          {
            categorie.Add(item.idCategoria);
          }
        }
        // Mixed categories are rejected with the same error as the standard attribute update, and
        // no dialog is opened.
        if (categorie.Count > 1)
        {
          ClsException.GestException(Utility.enumErrore.Documenti_appartenenti_a_categorie_diverse, Utility.enumErrorType.ERRORE);
          return;
        }
        using (var frm = new frm_AggiornaAttributiFeXml(listaDocumenti))
        {
          frm.ShowDialog();
        }
      }
      catch (Exception ex)
      {
        ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAggiornaAttributiFEXml_Click");
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }
    #endregion


    #endregion
  }
}
