/*
 * Handles the viewer form's document search, loading, new-document setup and batch removal. Search
 * filters are built per category: company code, the "Ultima Revisione" field, the SDK id list and
 * an e-invoice id. They are kept in lstFiltriDocCorrente. CaricaDocumenti turns the filters into
 * listaDocumenti (id and category pairs) and passes one entry to CaricaDocumento. CaricaDocumento
 * syncs the category combo, reads the document and fills the attribute panel and the file viewer.
 * Inserimento instead prepares a blank or duplicated docCorrente for the selected category and
 * shows either a preloaded file or the files of a source folder. The mode flags (bSdk,
 * bRicercaMultipla, bCallRicEstesa, bCallByDuplica) decide which path each method takes.
 */
#region
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Drawing.Imaging;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using static Lanveren.BusinessObject.GestoreFramework.ClsDocumento;
using System.Windows.Forms;
using static Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico;
using Lanveren.BusinessObject.GestoreFiles;
using System.Xml.Serialization;
using System.Linq;
using Lanveren.BusinessObject.Utilities;
#endregion
namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : VELTADEX_RadForm
    {
        #region Metodi

        #region Ricerca
        /// <summary>
        /// Appends filters to the caller's list without clearing it, and only when the category
        /// loads into clsCat; otherwise nothing is added. Returns false in one case only: SDK mode
        /// with an id map that has no entry for this category. The filters added before that point
        /// stay in the list.
        /// </summary>
        private bool GetFiltroBase(int codiceCategoria, List<ClsFiltroGenerico> lstFiltri)
        {
            if (clsCat.ValorizzaClasseCategoriaByCodice(codiceCategoria))
            {
                //Ditta
                ClsFiltroGenerico filtro1 = new ClsFiltroGenerico();
                // Every search is limited to the current company; "A" is passed as the filter's
                // type letter.
                filtro1.NomeFiltro = "CodiceDitta";
                filtro1.Operatore = "=";
                filtro1.Valore = ClsFramework.CodiceDitta;
                filtro1.Tipo = Tipo.GetTipoGenericByLettera("A");
                lstFiltri.Add(filtro1);

                ClsFiltroGenerico filtroRevisione = new ClsFiltroGenerico();
                // Added only if the category body has a field named "Ultima Revisione"; the filter
                // then requires that field to equal "S".
                CorpoCategoria corpoCat = clsCat.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                if (corpoCat != null)
                {
                    filtroRevisione.NomeFiltro = corpoCat.Nome;
                    filtroRevisione.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                    filtroRevisione.Operatore = "=";
                    filtroRevisione.Valore = "S";
                    lstFiltri.Add(filtroRevisione);
                }

                // In SDK mode the results are restricted to the field ids listed for this category
                // in listaDocumentiSDK.
                if (bSdk && listaDocumentiSDK != null)
                {
                    if (listaDocumentiSDK.ContainsKey(codiceCategoria))
                    {
                        string cercaElencoCategorieRevisionaFalse;
                        // The parameter is read only when the revision field exists, because of
                        // short-circuit evaluation. If it is set to "S" for this company and login
                        // (case-insensitive), the revision filter added above is removed, so
                        // documents of any revision within the SDK ids are returned.
                        if (corpoCat != null
                            && ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.VIS_MODIFICA_RISULTATI_SDK, ClsFramework.CodiceDitta, ClsFramework.Login, out cercaElencoCategorieRevisionaFalse)
                            && cercaElencoCategorieRevisionaFalse.Equals("S", StringComparison.OrdinalIgnoreCase))
                        {
                            lstFiltri.Remove(lstFiltri.Find(x => x.NomeFiltro == corpoCat.Nome));
                        }
                        // Builds the IN list text. For example, ids 12, 40 and 7 become "(12 , 40
                        // , 7)", which is used with operator " IN " and numeric type "N".
                        var idCampiTmp = listaDocumentiSDK[codiceCategoria].ConvertAll(x => x.ToString());
                        var idCampi = "(" + string.Join(" , ", idCampiTmp.ToArray()) + ")";
                        ClsFiltroGenerico filtro3 = new ClsFiltroGenerico();
                        filtro3.NomeFiltro = "IdCampo";
                        filtro3.Operatore = " IN ";
                        filtro3.Valore = idCampi;
                        filtro3.Tipo = Tipo.GetTipoGenericByLettera("N");
                        lstFiltri.Add(filtro3);
                    }
                    else
                    {
                        // The company and revision filters are already in the list at this point;
                        // ImpostaFiltribase reacts to false by adding an IdCampo = 0 filter.
                        return false;
                    }
                }

                // An e-invoice document with a non-null, non-zero id narrows the search to that
                // single IdCampo.
                if (docFatturaElettronicaXml != null && docFatturaElettronicaXml.IdDocumento != null && docFatturaElettronicaXml.IdDocumento != 0)
                {
                    ClsFiltroGenerico filtro1Fatt = new ClsFiltroGenerico();
                    filtro1Fatt.NomeFiltro = "IdCampo";
                    filtro1Fatt.Tipo = Tipo.GetTipoGenericByLettera("N");
                    filtro1Fatt.Operatore = "=";
                    filtro1Fatt.Valore = docFatturaElettronicaXml.IdDocumento.Value.ToString();
                    lstFiltri.Add(filtro1Fatt);
                }
            }
            // Also reached when the category could not be loaded, so true does not mean that any
            // filter was added.
            return true;
        }

        /// <summary>
        /// The out parameter and the field end up as the same list instance, so the filters added
        /// by GetFiltroBase are visible through both. When GetFiltroBase returns false, a filter on
        /// IdCampo 0 is added so that no saved document matches.
        /// </summary>
        private void ImpostaFiltribase(int codiceCategoria, out List<ClsFiltroGenerico> lstFiltri)
        {
            // Both callers pass out lstFiltriDocCorrente, so this assigns the field to itself.
            // Callers reset the field to a new list first; without that, filters from earlier
            // calls would pile up.
            lstFiltri = this.lstFiltriDocCorrente;
            if (!GetFiltroBase(codiceCategoria, this.lstFiltriDocCorrente))
            {
                ClsFiltroGenerico filtroNessuno = new ClsFiltroGenerico();
                filtroNessuno.NomeFiltro = "IdCampo";
                filtroNessuno.Operatore = "=";
                filtroNessuno.Valore = "0";
                filtroNessuno.Tipo = Tipo.GetTipoGenericByLettera("N");
                this.lstFiltriDocCorrente.Add(filtroNessuno);
            }
        }

        /// <summary>
        /// Opens the dynamic filter form. The base filters are built into a separate list whose
        /// return value is ignored, so the IdCampo = 0 fallback never appears here.
        /// </summary>
        private void VisualizzaFiltroDocumenti()
        {
            try
            {
                if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
                {
                    List<ClsFiltroGenerico> lstFiltriApplicaitiCategPrinc = new List<ClsFiltroGenerico>();
                    GetFiltroBase(Convert.ToInt32(cmbCambiaCategoria.SelectedValue), lstFiltriApplicaitiCategPrinc);

                    ClsFiltroGenerico filtroAgg = GetFiltroAggiuntivo();

                    // The filter form is created once and reused. Later calls only show and focus
                    // it, so the lists and additional filter given at creation stay in use.
                    if (frmFiltroAttivo == null)
                    {
                        frmFiltroAttivo = new frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom.DOCUMENTI, Convert.ToInt32(clsCat.TestataCAT.Codice), lstFiltriDocCorrente, lstFiltriApplicaitiCategPrinc, filtroAgg);
                        // Event handlers are attached only when the form is created, so repeated
                        // opening does not attach them twice.
                        frmFiltroAttivo.currentRecordChanged += frm_currentRecordChanged;
                        frmFiltroAttivo.onClosedForm += frmFiltroAttivo_onClosedForm;
                        frmFiltroAttivo.MdiParent = this.MdiParent;
                        frmFiltroAttivo.SetTextChangeFalse();
                        frmFiltroAttivo.StartPosition = FormStartPosition.CenterScreen;
                    }
                    frmFiltroAttivo.Show();
                    frmFiltroAttivo.Select();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VisualizzaFiltroDocumenti");
            }
        }

        /// <summary>
        /// Returns to the unfiltered view. The mode is checked in order: extended search reloads
        /// its original documents; SDK mode clears the filters and reruns the search on the current
        /// document; multiple search restores the full result list. Only the last path falls
        /// through to CaricaDocumenti.
        /// </summary>
        private void AnnullaFiltri()
        {
            try
            {
                if (bCallRicEstesa)
                {
                    LoadByRicercaEstesa(lDocumentiOriginali, idDocumentoVisualizzareOriginali, idCategoriaVisualizzareOriginali);
                    return;
                }
                else if (bSdk)
                {
                    lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
                    var to_Return = false;
                    // Needs a non-null docCorrente with an id; a null one ends in the catch below.
                    ImpostaRicerca(docCorrente.IdDocumento.Value, null, to_Return, true);
                    return;
                }

                //Recupero tutti i documenti della ricerca multipla
                if (bRicercaMultipla)
                {

                    // Rebuilds the list only when the shown count differs from the full
                    // multiple-search result. It copies into a new list so listaDocumenti does not
                    // share the instance cleared below.
                    if (listaDocumentiByRicercaMultipla != null && listaDocumentiByRicercaMultipla.Count > 0 && listaDocumenti != null && listaDocumenti.Count != listaDocumentiByRicercaMultipla.Count)
                    {
                        listaDocumenti = new List<Documento>();
                        foreach (Documento doc in listaDocumentiByRicercaMultipla)
                        {
                            listaDocumenti.Add(doc);
                        }
                    }

                    CaricaCategoria();
                    // The current category is remembered before LoadComboCategoria reloads the
                    // combo, and reselected afterwards. Any error on reselection is ignored so the
                    // remaining steps still run.
                    int codiceCategoriaCorrente = -1;
                    if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
                    {
                        codiceCategoriaCorrente = (int)cmbCambiaCategoria.SelectedValue;
                    }
                    LoadComboCategoria(false);
                    try
                    {
                        if (codiceCategoriaCorrente > -1)
                        {
                            cmbCambiaCategoria.SelectedValue = codiceCategoriaCorrente;
                        }
                    }
                    catch { }
                    // Cleared before CaricaDocumenti so that it takes the filter path instead of
                    // CaricaPrimoDocumentoCategoria.
                    bRicercaMultipla = false;
                    listaDocumentiByRicercaMultipla = null;
                }

                CaricaDocumenti();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AnnullaFiltri");
            }
        }
        #endregion

        #region Caricamento e visualizzazione documenti
        /// <summary>
        /// Reload with the category's base filters rebuilt.
        /// </summary>
        private void CaricaDocumenti()
        {
            CaricaDocumenti(true);
        }

        /// <summary>
        /// Resets the file-system position and does nothing without a selected category. In normal
        /// mode, brestFiltro false keeps the current filters (for example those set in the filter
        /// form), while true rebuilds the base filters. Multiple search, folder (fascicoli) and
        /// batch (lotti) modes instead load the first document of the category.
        /// </summary>
        private void CaricaDocumenti(bool brestFiltro)
        {
            this.indexFileCorrente = -1;

            if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
            {
                if (!bRicercaMultipla && !CallByFascicoli && !CallByLotti)
                {
                    if (brestFiltro)
                    {
                        lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
                        ImpostaFiltribase(Convert.ToInt32(cmbCambiaCategoria.SelectedValue), out lstFiltriDocCorrente);
                    }
                    CaricaDocumenti(lstFiltriDocCorrente, 0);
                    this.AbilitazionePulsanti();
                }
                else
                    CaricaPrimoDocumentoCategoria(Convert.ToInt32(cmbCambiaCategoria.SelectedValue));
            }
        }

        /// <summary>
        /// Asks ClsDocumento for the ids matching the filters in clsCat's category and wraps each
        /// id with that category in a Documento. It then loads the entry at indexDoc, with null
        /// meaning 0. indexDoc must be below the number of results.
        /// </summary>
        private void CaricaDocumenti(List<ClsFiltroGenerico> lstFiltri, int? indexDoc)
        {
            clsCat.senderPerGestore = this;
            //Recupero lista documenti filtrata =datasource griglia
            int indexToUse = 0;
            if (indexDoc != null)
            {
                indexToUse = indexDoc.Value;
            }
            listaDocumenti = new List<Documento>();
            // Rebuilt from scratch on each call, so any earlier list (including a multiple-search
            // one) is replaced.
            List<int> ElencoDocumenti = ClsDocumento.GetListaDocumenti(Convert.ToInt32(clsCat.TestataCAT.Codice), lstFiltri);
            if (ElencoDocumenti != null && ElencoDocumenti.Count > 0)
            {
                for (int i = 0; i < ElencoDocumenti.Count; i++)
                {
                    Documento doc = new Documento();
                    doc.idDocumento = ElencoDocumenti[i];
                    doc.idCategoria = clsCat.TestataCAT.Codice.Value;
                    listaDocumenti.Add(doc);
                }
                this.CaricaDocumento(listaDocumenti[indexToUse].idCategoria, listaDocumenti[indexToUse].idDocumento, indexToUse);
            }
            else
            {
                // Outside SDK mode an empty result shows an informational message and clears
                // docCorrente; in SDK mode docCorrente is kept.
                if (!bSdk)
                {
                    ClsException.GestException(enumErrore.LISTA_LAVORO_RICERCA_NESSUN_DOCUMENTO, enumErrorType.INFORMAZIONE);
                    this.docCorrente = null;
                }
                this.ScaricaDocumento(true, 0);
            }
        }

        /// <summary>
        /// Shows one document. If the combo is on another category, the combo is moved to
        /// idCategoria first. The document is then read by category and id, and the counters,
        /// attribute panel, viewer, file info and buttons are updated. index is the zero-based
        /// position in listaDocumenti, or -1 to leave the position box unchanged.
        /// </summary>
        private void CaricaDocumento(int idCategoria, int IdDocumento, int index)
        {
            bool bloadCategoria = true;
            if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
            {
                if ((int)cmbCambiaCategoria.SelectedValue == idCategoria)
                {
                    bloadCategoria = false;
                }
            }

            if (bloadCategoria && cmbCambiaCategoria.Items.Count > 0)
            {
                try
                {

                    // bRefreshCombo is false only while the combo is changed from code, so code
                    // that reads it can tell this change from a user's; errors while selecting are
                    // ignored.
                    bRefreshCombo = false;
                    cmbCambiaCategoria.SelectedValue = idCategoria;
                    bRefreshCombo = true;
                }
                catch (Exception ex)
                {

                }
            }

            // Layout is suspended across the whole reload and resumed at the end, so the panel
            // updates are applied together.
            this.SuspendLayout();
            this.ScaricaDocumento(true, idCategoria);
            //Carico l0XML del documento selezionato
            docCorrente = ClsDocumento.GetDocumentoById(idCategoria, IdDocumento, true);
            lblTotDocumenti.Text = listaDocumenti.Count.ToString();
            if (index > -1)
            {
                // Shown one-based: index 0 displays "1".
                txtIdDocumentoCorrente.Text = (index + 1).ToString();
            }

            if (docCorrente != null)
            {
                bool b_AnnullaCambioProtocollo = false;
                bool b_NuovoProt = false;
                // An id of 0 marks a new, unsaved document; the protocol-change cancel flag is set
                // only when such a document also allows a protocol change.
                if (docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0)
                {
                    b_AnnullaCambioProtocollo = true;
                }
                if (docCorrente.IdDocumento == 0)
                {
                    b_NuovoProt = true;
                }
                this.ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, b_AnnullaCambioProtocollo, b_NuovoProt);
                this.AbilitaWatermark();
                //Carico lo stream derivante dal PathCompletoDoc in Visualizzazione
                docCorrente.LoadStreamFromfile(docCorrente.PathCompletoFile, true);

                //Visualizzo il file nell'apposito componente

                ucVisualizzatore.LoadFile(docCorrente, true);


            }
            VisualizzaInfoFile();
            this.AbilitazionePulsanti();
            this.ResumeLayout();
        }

        /// <summary>
        /// Default entry: reload the source folder and delete nothing from the file list.
        /// </summary>
        private void Inserimento()
        {
            Inserimento(true, -1);
        }

        /// <summary>
        /// Prepares a new document for the selected category. It either shows a preloaded SDK or
        /// e-invoice file and returns early, or builds the file list from the source folder.
        /// deleteIndex, when 0 or more, drops that entry from the current file list, and is used
        /// only when the folder is not reloaded.
        /// </summary>
        private void Inserimento(bool reloadPath, int deleteIndex)
        {

            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                // When duplicating with no category selected, the duplicated document's category
                // is selected, but only if the combo's data source contains it.
                if (this.bCallByDuplica && this.docDaDuplicare != null)
                {

                    if (docDaDuplicare.IdCategoria != null && ((List<TestaCategoria>)cmbCambiaCategoria.DataSource).Find(x => x.Codice == docDaDuplicare.IdCategoria.Value) != null)
                    {
                        cmbCambiaCategoria.SelectedValue = docDaDuplicare.IdCategoria.Value;
                    }
                }
            }

            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                // Without a category nothing is prepared; the warning is skipped when
                // AttivaVisualizzazioneInserimento is set.
                if (!this.AttivaVisualizzazioneInserimento)
                    ClsException.GestException(enumErrore.INSERIMENTO_SENZA_CATEGORIA, enumErrorType.ATTENZIONE);
                return;
            }

            // The cancel flag stays true and the code stays 0 unless the current document belongs
            // to the selected category.
            bool b_AnnullaCambioProtocollo = true;
            int codiceCategoriaDocCorrente = 0;
            if (docCorrente != null)
            {
                if (docCorrente.IdCategoria != null)
                {
                    if (docCorrente.IdCategoria.Value == Convert.ToInt32(cmbCambiaCategoria.SelectedValue))
                    {
                        b_AnnullaCambioProtocollo = false;
                        codiceCategoriaDocCorrente = docCorrente.IdCategoria.Value;
                    }
                }
            }
            ScaricaDocumento(b_AnnullaCambioProtocollo, codiceCategoriaDocCorrente);
            // A fresh list avoids keeping filters of the previous category.
            lstFiltriDocCorrente = new List<ClsFiltroGenerico>();
            ImpostaFiltribase(Convert.ToInt32(cmbCambiaCategoria.SelectedValue), out lstFiltriDocCorrente);
            this.bInModifica = true;
            this.AbilitaWatermark();
            // Must run after the filters and bInModifica are set, since it creates docCorrente,
            // which the branches below read.
            this.CaricaDocumentoVuotoPerCategoria();

            // An SDK document coming from XML shows its own folder with its file preselected. The
            // early return skips the folder load, workflow folder link, duplicate file selection
            // and list view.
            if (this.docSDK != null && this.docSDK.BusSalvataggio.FromXml)
            {
                if (docSDK.PathCompletoFile != string.Empty)
                {
                    string path = ClsGestoreFiles.GetPathFromFile(docSDK.PathCompletoFile, false);
                    this.VisualizzafilePrecaricato(path, this.docSDK);
                }
                this.AbilitazionePulsanti();
                return;
            }
            else if (docFatturaElettronicaXml != null)
            {
                // The e-invoice document replaces the blank one just created, and its file is
                // shown as a single-entry list.
                docCorrente = docFatturaElettronicaXml;
                if (docFatturaElettronicaXml.PathCompletoFile != string.Empty)
                {
                    string path = ClsGestoreFiles.GetPathFromFile(docFatturaElettronicaXml.PathCompletoFile, false);
                    this.VisualizzafilePrecaricato(path, docFatturaElettronicaXml, true);
                }
                this.AbilitazionePulsanti();
                return;

            }



            // An empty or missing file list always forces a folder reload, whatever reloadPath
            // says.
            if (ElencoFilesCartella == null || ElencoFilesCartella.Count == 0)
            {
                reloadPath = true;
            }
            if (reloadPath)
            {

                //Recupero cartella sorgente

                ClsUtenti u = new ClsUtenti();
                string strLogin = ClsFramework.Login.ToString();
                if ((u != null) && (u.GetUtente(strLogin, out u)))
                {

                    // The user's source folder is used only when no folder is chosen yet;
                    // bCambioPath is true while SelectedFolder changes.
                    if (this.SelectedFolder == "" || this.SelectedFolder == null)
                        try
                        {
                            bCambioPath = true;
                            this.SelectedFolder = u.CartellaSorgente;
                            bCambioPath = false;
                        }
                        catch { }

                    //Carico elenco file da path
                    CaricaDocumentiDaPath(SelectedFolder);
                }

            }
            else
            {
                if (!String.IsNullOrEmpty(SelectedFolder))
                {
                    txtRicerca.Text = SelectedFolder;
                }
                if (deleteIndex > -1)
                {
                    // Removes from a copy and swaps it in. For example, three files with
                    // deleteIndex 1 leave a two-entry list.
                    List<ClsTipoFileCartellaSorgente> tmp = new List<ClsTipoFileCartellaSorgente>(ElencoFilesCartella);
                    tmp.Remove(ElencoFilesCartella[deleteIndex]);
                    ElencoFilesCartella = tmp;
                }
                lblTotDocumenti.Text = ElencoFilesCartella.Count.ToString();
                if (ElencoFilesCartella.Count > 0)
                {
                    txtIdDocumentoCorrente.Text = "1";
                    // The remembered file is reopened only for positions 1 to Count-1. Position 0
                    // or an out-of-range value loads the first document.
                    if (indexFileCorrente <= ElencoFilesCartella.Count - 1 && indexFileCorrente > 0)
                    {
                        this.CaricaFileFromFileSystem(indexFileCorrente);
                    }
                    else
                    {
                        this.CaricaPrimoDocumento();
                    }
                }
                else
                {
                    txtIdDocumentoCorrente.Text = "0";
                }
            }
            // With a workflow folder id, docCorrente is linked to that folder with automatic
            // foldering set to "N". This needs a non-null docCorrente.
            if (this.idFascicoloWorkFlow != null)
            {
                CorpoFascicolo corpo = new CorpoFascicolo()
                {
                    CodFascicolo = this.idFascicoloWorkFlow.Value,
                    ChiaveProspettiva = this.docCorrente.IdDocumento,
                    CodCategoria = this.docCorrente.IdCategoria,
                    CodiceDitta = ClsFramework.CodiceDitta,
                    DaFascicolazioneAutomatica = "N",
                };
                docCorrente.Fascicolo.Add(corpo);
            }
            // When duplicating, the duplicated document's downloaded file is selected, and its
            // name is then set from snomeFileduplicato.
            if (this.bCallByDuplica && this.docDaDuplicare != null)
            {
                if (this.docDaDuplicare.PathCompletoFileDowload != "")
                {
                    this.SelezionaFile(this.docDaDuplicare.PathCompletoFileDowload);
                    this.docDaDuplicare.SetNomeFile(this.snomeFileduplicato);
                }
            }
            this.AbilitazionePulsanti();
            CaricaListView();
        }

        /// <summary>
        /// Shows the whole folder rather than a single-file list.
        /// </summary>
        private void VisualizzafilePrecaricato(string path, ClsDocumento _doc)
        {
            VisualizzafilePrecaricato(path, _doc, false);
        }

        /// <summary>
        /// Points the form at path and loads its files, or only _doc's file when bSingoloFile is
        /// true. Then it opens the first entry whose file name matches _doc's, comparing trimmed
        /// and upper-cased names. Nothing is loaded when path is empty or no name matches.
        /// </summary>
        private void VisualizzafilePrecaricato(string path, ClsDocumento _doc, bool bSingoloFile)
        {

            if (!String.IsNullOrEmpty(path))
            {
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(_doc.PathCompletoFile);

                //Recupero cartella sorgente
                bCambioPath = true;
                this.SelectedFolder = path;
                bCambioPath = false;
                //Carico elenco file da path
                List<ClsTipoFileCartellaSorgente> tmp = null;
                if (bSingoloFile)
                {
                    tmp = new List<ClsTipoFileCartellaSorgente>();
                    tmp.Add(new ClsTipoFileCartellaSorgente() { Tipo = EnumTipoFileCartellaSorgente.FILE_LOCALE, NomeFile = _doc.NomeOrigineFile, Percorso = _doc.PathCompletoFile });
                }
                if (CaricaDocumentiDaPath(this.SelectedFolder, tmp) && this.ElencoFilesCartella != null && this.ElencoFilesCartella.Count >= 0)
                {
                    for (int i = 0; i < this.ElencoFilesCartella.Count; i++)
                    {
                        if (ClsGestoreFiles.GetNomeFilesFromPath(this.ElencoFilesCartella[i].Percorso).Trim().ToUpper() == nomeFile.Trim().ToUpper())
                        {
                            this.CaricaFileFromFileSystem(i);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Creates docCorrente for the category in clsCat and shows its attributes. Duplicating
        /// within the same category clones the source document; otherwise a new document with id 0
        /// is read, with the Outlook object attached. SDK data, Outlook fixed attributes and,
        /// across categories, the source's system fields are applied on top before display.
        /// </summary>
        private void CaricaDocumentoVuotoPerCategoria()
        {

            // This same-category test and the one below are opposites, so a duplicate is either
            // cloned here or has its system fields copied there, never both.
            if (this.bCallByDuplica == true && this.docDaDuplicare != null && System.Convert.ToInt32(this.clsCat.TestataCAT.Codice) == docDaDuplicare.IdCategoria.Value)
            {
                //Faccio un clone
                this.docCorrente = (ClsDocumento)docDaDuplicare.Clone();
                this.docCorrente.IsFromDuplicazione = true;
                this.docCorrente.BusSalvataggio = docDaDuplicare.BusSalvataggio;
                // After cloning, the copied values are reset, and in SDK mode the source becomes
                // docSDK for the mapping step below.
                this.docCorrente.ResetValoriDaCopia();
                if (this.bSdk)
                {
                    this.docSDK = this.docDaDuplicare;
                }
            }
            else
            {
                this.docCorrente = ClsDocumento.GetDocumentoById(Convert.ToInt32(this.clsCat.TestataCAT.Codice), 0, ClsFramework.CodiceDitta, true, this.objOutlook, true);

            }
            if (this.bSdk && this.docSDK != null)
            {
                string errore = string.Empty;
                // In SDK mode the save data always comes from docSDK. When duplicating, its
                // business object fields are first overwritten with the
                // OGGETTO_BUSINESS_PROVENIENZA values. The attributes are then refreshed from the
                // mapping either way; the error text is not checked.
                docCorrente.BusSalvataggio = this.docSDK.BusSalvataggio;

                if (this.bCallByDuplica)
                {
                    this.docCorrente.BusSalvataggio.CodiceOggetto = this.OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO;
                    this.docCorrente.BusSalvataggio.TipoOggetto = this.OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO;
                    this.docCorrente.BusSalvataggio.Serie = this.OGGETTO_BUSINESS_PROVENIENZA_SERIE;
                    this.docCorrente.BusSalvataggio.Registro = this.OGGETTO_BUSINESS_PROVENIENZA_REGISTRO;
                    this.docCorrente.BusSalvataggio.DittaBUS = this.OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA;
                    this.docCorrente.BusSalvataggio.UtenteBUS = this.OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE;
                    docCorrente.AggiornaAtributiDaMappatura(out errore);
                }
                else
                {
                    docCorrente.AggiornaAtributiDaMappatura(out errore);
                }
            }

            if (this.docCorrente.objOutlook != null)
            {
                // Outlook field values are applied only when the document is in the configured
                // positive category and there are values to apply.
                if (this.docCorrente.IdCategoria == this.codiceCategoriaOutlookAttributiXML
                    && this.codiceCategoriaOutlookAttributiXML > 0
                    && this.ElencoValoriCampiOutlook != null && this.ElencoValoriCampiOutlook.Count > 0)
                {
                    string messaggio = "";
                    this.docCorrente.AggiornaAttributiFissi(this.ElencoValoriCampiOutlook, out messaggio);
                }

            }


            // A duplicate into another category starts from the blank document and takes only the
            // source's system fields.
            if (this.bCallByDuplica && this.docDaDuplicare != null && System.Convert.ToInt32(this.clsCat.TestataCAT.Codice) != docDaDuplicare.IdCategoria.Value)
            {
                this.docCorrente.CopiaCampiSistema(this.docDaDuplicare);
                docCorrente.IsFromDuplicazione = true;
                docCorrente.ResetValoriDaCopia();
            }


            // Same protocol flags as in CaricaDocumento: both depend on IdDocumento being 0 for a
            // new document.
            bool b_AnnullaCambioProtocollo = false;
            bool b_NuovoProt = false;
            if (docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0)
            {
                b_AnnullaCambioProtocollo = true;
            }
            if (docCorrente.IdDocumento == 0)
            {
                b_NuovoProt = true;
            }
            this.ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, b_AnnullaCambioProtocollo, b_NuovoProt);
        }
        #endregion

        #region Gestione Lotto
        /// <summary>
        /// Removes only the current document from its batch. It stops with a warning when no
        /// document is loaded or the user has no permission on it. On success it refreshes the file
        /// information; on failure it shows the returned error.
        /// </summary>
        private void btnRimuoviFileDaLotto_Click(object sender, EventArgs e)
        {
            try
            {
                string error = "";
                if (this.docCorrente == null)
                {
                    ClsException.GestException(enumErrore.SELEZIONA_DOCUMENTO_NELLA_LISTA, enumErrorType.ATTENZIONE);
                    return;
                }
                if (this.docCorrente.PermessoDoc == ClsStrutture.enumPermessi.Nessuno)
                {
                    ClsException.GestException(enumErrore.CATEGORIA_UTENTE_NON_ABILITATA, enumErrorType.ATTENZIONE);
                    return;
                }
                if (this.docCorrente.DeleteFromLotto(out error) == false)
                {
                    ClsException.GestException(error, enumErrorType.ERRORE, "btnRimuoviFileDaLotto_Click");
                }
                else
                {
                    ClsException.GestException(enumErrore.RIMOZIONE_DA_LOTTO_SUCCESSO, enumErrorType.INFORMAZIONE);
                    this.VisualizzaInfoFile();
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRimuoviFileDaLotto_Click");
            }

        }

        /// <summary>
        /// Removes every document in listaDocumenti from its batch after the user confirms the
        /// count. It writes the result to the log, shows the log file and refreshes the current
        /// batch. The wait cursor is restored in finally, including on the early returns.
        /// </summary>
        private void btnEliminaFilesDaLotto_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (this.listaDocumenti == null)
                {
                    ClsException.GestException(enumErrore.SELEZIONA_DOCUMENTO_NELLA_LISTA, enumErrorType.ATTENZIONE);
                    return;
                }
                if (this.listaDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.SELEZIONA_DOCUMENTO_NELLA_LISTA, enumErrorType.ATTENZIONE);
                    return;
                }
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.RIMOZIONE_DA_LOTTO, listaDocumenti.Count.ToString()) == DialogResultBF.No)
                {
                    return;
                }

                

                    // The removal result is written to the custom log, whose file is then opened
                    // in a modal viewer.
                    ClsGestoreFiles.CustomLog(ClsDocumento.RimuoviDocDaLotto(this.listaDocumenti), true);
                    frm_VisualizzaFile f = new frm_VisualizzaFile(ClsGestoreFiles.GetLogFilePath());
                    f.ShowDialog();
                    // A form shown with ShowDialog is not disposed when closed, so it is disposed
                    // here.
                    f.Dispose();
                

                // Runs after the log viewer closes, so the batch is refreshed after the user has
                // seen the outcome.
                this.AggiornaLotto(true, this.lottoCorrente);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEliminaFilesDaLotto_Click");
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
