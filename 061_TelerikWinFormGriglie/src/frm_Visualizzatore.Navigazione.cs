/*
 * Drives document navigation and saving in the viewer form. A search arrives from the filter form
 * through frm_currentRecordChanged. ImpostaRicerca adds an extra "IdCampo IN (...)" filter from
 * GetFiltroAggiuntivo, asks ClsDocumento.GetListaDocumenti for matching ids and rebuilds
 * listaDocumenti, which the first, previous, next, last and by-number handlers then index through
 * CaricaDocumento. While bInModifica is set, the same handlers move through the local folder files
 * in ElencoFilesCartella using indexFileCorrente. The save and delete handlers work on docCorrente
 * or the checked files and then reload the list, so they share the same fields.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using Vintasoft.Imaging;
using Lanveren.BusinessObject.Utilities;

using Vintasoft.Imaging.UI.Printing.WinForms;
using Vintasoft.Imaging.ImageProcessing.Filters;
using Vintasoft.Imaging.Filters;

using Vintasoft.Imaging.Collections.Concurrent;






namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region metodi privati

        /// <summary>
        /// Builds a filter that limits IdCampo to the document ids of the current category, taken
        /// from whichever source list is active. Each enabled branch replaces the filter built by
        /// the one before it, so the order of precedence is lots, then multiple search, then SDK,
        /// then extended search. It returns null when the category has no code or no branch found
        /// ids. For example, ids 12 and 15 give Valore "(12 , 15)" with operator " IN ".
        /// </summary>
        private ClsFiltroGenerico GetFiltroAggiuntivo()
        {
            ClsFiltroGenerico sIdCampo = null;

            // Without a category code nothing is built and the method returns null.
            if (clsCat.TestataCAT.Codice.HasValue)
            {
                if (bCallRicEstesa)
                {
                    // The extended-search branch reads listaDocumenti as it stands at call time.
                    // ImpostaRicerca calls this method before it rebuilds that list, so the ids
                    // come from the previous search or load.
                    List<string> listaStr = new List<string>(listaDocumenti.FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value).ConvertAll(x => x.idDocumento.ToString()));

                    if (listaStr != null && listaStr.Count > 0)
                    {
                        // The ids are joined with " , " inside parentheses so that Valore can be
                        // used as the right-hand side of the " IN " operator.
                        string valStr = "(" + string.Join(" , ", listaStr.ToArray()) + ")";

                        //salvo l'idCampo in un filtro 
                        sIdCampo = new ClsFiltroGenerico();
                        sIdCampo.NomeFiltro = "IdCampo";
                        sIdCampo.Operatore = " IN ";
                        sIdCampo.Valore = valStr;
                        sIdCampo.Tipo = Tipo.GetTipoGenericByLettera("N");
                    }
                }

                // The SDK source is indexed by category code, and its ids for that code replace
                // any extended-search filter built above.
                if (bSdk)
                {
                    if (listaDocumentiSDK != null)
                    {
                        // This branch has no count check. An empty id list for the category still
                        // produces a filter, with Valore "()".
                        List<string> listaStr = new List<string>(listaDocumentiSDK[clsCat.TestataCAT.Codice.Value].ConvertAll(x => x.ToString()));

                        string valStr = "(" + string.Join(" , ", listaStr.ToArray()) + ")";

                        //salvo l'idCampo in un filtro 
                        sIdCampo = new ClsFiltroGenerico();
                        sIdCampo.NomeFiltro = "IdCampo";
                        sIdCampo.Operatore = " IN ";
                        sIdCampo.Valore = valStr;
                        sIdCampo.Tipo = Tipo.GetTipoGenericByLettera("N");
                    }
                }


                //Aggiunto per i file della Ricerca Multipla
                if (listaDocumentiByRicercaMultipla != null)
                {
                    // Documents from the multiple search are narrowed to the current category. A
                    // non-empty result overrides the SDK and extended-search filters.
                    var lstFiltrata = listaDocumentiByRicercaMultipla.FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value);

                    if (lstFiltrata != null)
                    {
                        var listaStr = lstFiltrata.ConvertAll(x => x.idDocumento.ToString());

                        if (listaStr != null && listaStr.Count > 0)
                        {
                            string valStr = "(" + string.Join(" , ", listaStr.ToArray()) + ")";

                            //salvo l'idCampo in un filtro 
                            sIdCampo = new ClsFiltroGenerico();
                            sIdCampo.NomeFiltro = "IdCampo";
                            sIdCampo.Operatore = " IN ";
                            sIdCampo.Valore = valStr;
                            sIdCampo.Tipo = Tipo.GetTipoGenericByLettera("N");
                        }
                    }
                }


                // The lot's documents are fetched again on every call from the code of
                // lottoCorrente, which must have a value here. This branch is checked last, so it
                // wins over every other source.
                if (CallByLotti)
                {
                    var listaDocLotti = ClsASLottiTestata.GetDocumentiPerLotto(lottoCorrente.Codice.Value);

                    var lstFiltrata = listaDocLotti.FindAll(x => x.idCategoria == clsCat.TestataCAT.Codice.Value);

                    if (lstFiltrata != null)
                    {
                        List<string> listaStr = new List<string>(lstFiltrata.ConvertAll(x => x.idDocumento.ToString()));

                        if (listaStr != null && listaStr.Count > 0)
                        {
                            string valStr = "(" + string.Join(" , ", listaStr.ToArray()) + ")";

                            //salvo l'idCampo in un filtro 
                            sIdCampo = new ClsFiltroGenerico();
                            sIdCampo.NomeFiltro = "IdCampo";
                            sIdCampo.Operatore = " IN ";
                            sIdCampo.Valore = valStr;
                            sIdCampo.Tipo = Tipo.GetTipoGenericByLettera("N");
                        }
                    }
                }
            }

            return sIdCampo;
        }

        #endregion

        #region currentRecordChanged

        /// <summary>
        /// this event gets fired when the current record displayed in the Filter has changed
        /// </summary>
        private void frm_currentRecordChanged(object sender, EventArgs e)
        {
            try
            {
                // The event arguments are expected to be FiltroEventArgs. A failed cast, or any
                // later exception, is swallowed by the empty catch and the search silently does
                // nothing.
                FiltroEventArgs fev = (FiltroEventArgs)e;

                int? currentId = fev.codiceDocCorrente;

                // The received filter list is stored in the lstFiltriDocCorrente field.
                // ImpostaRicerca reads the filters from this field, not from its own filtro
                // parameter.
                lstFiltriDocCorrente = fev.filtro;

                bool bAddFileRevisioni = fev.bAddFileRevisioni;

                // Searches started from the filter form never ask GetListaDocumenti to add the
                // revision filter.
                bool bAggiungiFiltroRevisione = false;

                ImpostaRicerca(currentId, lstFiltriDocCorrente, bAggiungiFiltroRevisione, bAddFileRevisioni);

                //setta il focus sul frmVisualizzatore cosi che i tasti funzionino
                base.Select();

                //VERIFICA PARAMETRO CHIUSURA FORM RICERCA
                if (ClsParametri.GetRecordParametri().ChiudiFormRicerca)
                    this.frmFiltroAttivo.Hide();
            }
            catch { }
        }

        #endregion

        #region nuova gestione Filtri

        /// <summary>
        /// Runs a search for the current category and reloads the navigation list. The steps are:
        /// add the extra IdCampo filter, copy the filters, rewrite the IN value when revised files
        /// are wanted, fetch the matching ids, rebuild listaDocumenti, then load the requested
        /// document or unload when nothing matched.
        /// </summary>
        private void ImpostaRicerca(int? codiceDocCorrente, List<ClsFiltroGenerico> filtro, bool bAggiungiFiltroRevisione, bool bAddfileRevisionatiaLista)
        {
            //creo la il filtro 
            List<ClsFiltroGenerico> listaFiltri = lstFiltriDocCorrente;

            // This call runs before listaDocumenti is replaced below, so the extended-search
            // branch sees the old list.
            ClsFiltroGenerico sIdCampo = this.GetFiltroAggiuntivo();

            if (sIdCampo != null)
            {
                // Add acts on the list object held by lstFiltriDocCorrente itself, which is the
                // list passed in by the filter event.
                listaFiltri.Add(sIdCampo);
            }

            // Filters are copied field by field so that the Valore rewrite below changes only the
            // copies, never the filter objects shared with the filter form.
            List<ClsFiltroGenerico> listaFiltriFinaliCod = new List<ClsFiltroGenerico>();

            foreach (ClsFiltroGenerico f in listaFiltri)
            {
                ClsFiltroGenerico nf = new ClsFiltroGenerico();

                nf.Alias = f.Alias;
                nf.CampoSelect = f.CampoSelect;
                nf.CodCategoria = f.CodCategoria;
                nf.CodTabBase = f.CodTabBase;
                nf.NomeFiltro = f.NomeFiltro;
                nf.Operatore = f.Operatore;
                nf.Progressivo = f.Progressivo;
                nf.Suffisso = f.Suffisso;
                nf.Tipo = f.Tipo;
                nf.Valore = f.Valore;
                nf.Valore2 = f.Valore2;
                nf.Expression = f.Expression;

                listaFiltriFinaliCod.Add(nf);
            }

            // When revised files must be included, the id list of every IdCampo IN filter is
            // replaced with the value returned by ClsCategoria.GetIdCampoStessoPadre for the
            // company and the current category.
            if (bAddfileRevisionatiaLista)
            {
                foreach (ClsFiltroGenerico f in listaFiltriFinaliCod)
                {
                    // The name and operator are compared trimmed and case-insensitively, so
                    // "IdCampo" with " IN " matches. The non-short-circuit & evaluates both sides,
                    // so a null NomeFiltro or Operatore throws.
                    if (f.NomeFiltro.ToLower().Trim() == "idcampo" & f.Operatore.ToLower().Trim() == "IN".ToLower().Trim())
                    {
                        f.Valore = ClsCategoria.GetIdCampoStessoPadre(ClsFramework.CodiceDitta, this.clsCat.TestataCAT.Codice.Value, f.Valore);
                    }
                }
            }

            //ricavo l'elenco degli idDocumento..
            List<Int32> idDocumenti = ClsDocumento.GetListaDocumenti(Convert.ToInt32(this.clsCat.TestataCAT.Codice),
                 listaFiltriFinaliCod, " AND ", bAggiungiFiltroRevisione);

            // A null result leaves listaDocumenti and the displayed document as they were. The
            // filters are combined with " AND ".
            if (idDocumenti == null)
                return;

            // Every returned id is tagged with the current category, so after a search the list
            // holds a single category.
            listaDocumenti = new List<Documento>();

            for (int cont = 0; cont < idDocumenti.Count; cont++)
            {
                Documento doc = new Documento();

                doc.idCategoria = System.Convert.ToInt32(clsCat.TestataCAT.Codice);
                doc.idDocumento = idDocumenti[cont];

                this.listaDocumenti.Add(doc);
            }

            // With a null codiceDocCorrente the list is rebuilt, but no document is loaded or
            // unloaded.
            if (codiceDocCorrente != null)
            {
                //se il parametro passato non è nullo...prende la posizione dell'idDocumento..altrimenti imposta la posizione a 0..
                //cio è fatto per il lancio nuova ricerca dopo l'inserimento documento dove ci serve arrivare sempre al primo documneto..
                int index = ClsFunzioni.GetIndex(this.listaDocumenti, Convert.ToInt32(clsCat.TestataCAT.Codice), codiceDocCorrente.Value);

                // If the requested document is not in the new list, the first one is shown. For
                // example, with ids [40, 41, 42] and current id 41 the index is 1, while id 99
                // falls back to 0.
                if (index < 0)
                {
                    index = 0;
                }

                // An empty result shows the "no file found" error, except in SDK mode, and then
                // calls ScaricaDocumento(true, 0).
                if (this.listaDocumenti != null && this.listaDocumenti.Count > 0)
                {
                    this.CaricaDocumento(this.listaDocumenti[index].idCategoria, this.listaDocumenti[index].idDocumento, index);
                }
                else
                {
                    if (!bSdk)//sdk
                    {
                        ClsException.GestException(enumErrore.NESSUN_FILE_TROVATO_D, enumErrorType.ERRORE);
                    }

                    this.ScaricaDocumento(true, 0);
                }
            }
        }

        #endregion

        #region btnSalva

        /// <summary>
        /// Saves either the whole local folder, the checked files, or the displayed document. The
        /// currentFormSaveDoc event is raised at the end unless the handler returned early or
        /// threw.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A null ElencoFilesCartella counts as zero files, which forces the branch for the
                // displayed or checked files.
                int numFilesCartella = ElencoFilesCartella == null ? 0 : ElencoFilesCartella.Count;
                bool bSalvaCartellaIntera = chkSalvaCartellaIntera.Checked;

                if (numFilesCartella > 0 & bSalvaCartellaIntera) // salva intera cartella
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.SALVA_INTERA_CARTELLA) == DialogResultBF.OperazioneAnnullata)
                        return;

                    isMostraMessaggioAggiorna = false;
                    // Count is read again on each pass, so once the list is empty the remaining
                    // passes do nothing. isMostraMessaggioAggiorna is switched on only when
                    // exactly one entry remains, so the update message is shown only for that
                    // save.
                    for (int i = 0; i < numFilesCartella; i++)
                    {
                        if (ElencoFilesCartella.Count > 0)
                        {
                            if (ElencoFilesCartella.Count - 1 == 0)
                                isMostraMessaggioAggiorna = true;
                            Salva();
                            this.Refresh();
                        }
                    }
                }
                else // salva file documento visualizzato o file selezionati
                {
                    // In checkbox mode, saving with nothing checked is rejected unless an
                    // objOutlook is present.
                    if (lvFiles.ShowCheckBoxes && lvFiles.CheckedItems.Count == 0 && objOutlook == null) // mi metto in modifica e salvo senza aver selezionato un file  
                    {
                        ClsException.GestException(enumErrore.SELEZIONARE_IL_FILE);
                        return;
                    }
                    else
                    {
                        if (lvFiles.ShowCheckBoxes && lvFiles.CheckedItems.Count > 0)
                        {
                            // If the file on display is selected but not checked, the user must
                            // confirm before only the checked files are saved.
                            if (lvFiles.ShowCheckBoxes && lvFiles.CheckedItems.Count > 0 && lvFiles.SelectedItem != null && lvFiles.SelectedItem.CheckState == Telerik.WinControls.Enumerations.ToggleState.Off && objOutlook == null
                                && ClsMessaggioCustom.showOptionSiNo(enumErrore.SELEZIONE_VISUALIZZATO_NON_CHECKATO) == DialogResultBF.OperazioneAnnullata)
                                return;

                            // Checking more than one file asks for an extra confirmation before
                            // the batch save.
                            if (lvFiles.ShowCheckBoxes && lvFiles.CheckedItems.Count > 1)
                            {
                                DialogResultBF DialogResult = ClsMessaggioCustom.showOptionSiNo(enumErrore.ATTENZIONE_SALVARE_PIU_FILE);
                                if (DialogResult == DialogResultBF.OperazioneAnnullata)
                                    return;
                            }

                            isMostraMessaggioAggiorna = false;
                            // The checked rows are copied into their own list first, so the save
                            // loop works from a snapshot rather than the live CheckedItems
                            // collection.
                            List<ClsTipoFileCartellaSorgente> listaSelezionati = new List<ClsTipoFileCartellaSorgente>();
                            for (int i = 0; i < lvFiles.CheckedItems.Count; i++)
                            {
                                listaSelezionati.Add((ClsTipoFileCartellaSorgente)lvFiles.CheckedItems[i].DataBoundItem);
                            }

                            for (int i = 0; i < listaSelezionati.Count; i++)
                            {
                                ClsTipoFileCartellaSorgente riga = listaSelezionati[i];
                                if (riga != null)
                                {
                                    // For a local file, indexFileCorrente is moved to the row's
                                    // position in ElencoFilesCartella, matched on Percorso. Rows
                                    // of other types, or paths not found, leave indexFileCorrente
                                    // unchanged.
                                    if (riga.Tipo == EnumTipoFileCartellaSorgente.FILE_LOCALE)
                                    {
                                        var elem = ElencoFilesCartella.FindIndex(x => x.Percorso == riga.Percorso);
                                        if (elem >= 0)
                                        {
                                            indexFileCorrente = elem;
                                        }
                                    }
                                    // Only the save of the last selected row shows the update
                                    // message.
                                    if (i == listaSelezionati.Count - 1)
                                        isMostraMessaggioAggiorna = true;
                                    Salva();
                                    this.Refresh();
                                }
                            }
                            listaSelezionati.Clear();
                            listaSelezionati = null;
                        }
                        else  // mi metto in modifica non avendo il checkbox e  salvo
                        {
                            // With check-in/out enabled and the document's file locked as
                            // extracted, selecting an entry of type MEMORIA only shows a warning,
                            // and Salva still runs afterwards. lvFiles.SelectedIndex is used
                            // directly as an index into ElencoFilesCartella.
                            if (IsModuloCheckInOutAbilitato && docCorrente != null)
                            {
                                if (docCorrente.IsLockFileEstratto)
                                {
                                    if (ElencoFilesCartella != null && ElencoFilesCartella.Count > 0 && lvFiles.SelectedIndex >= 0)
                                    {
                                        ClsTipoFileCartellaSorgente fileSelezionato = ElencoFilesCartella[lvFiles.SelectedIndex];

                                        if (fileSelezionato != null)
                                        {
                                            if (fileSelezionato.Tipo == EnumTipoFileCartellaSorgente.MEMORIA)
                                            {
                                                ClsException.GestException(enumErrore.MODULO_CHECK_AVVISO_FORZA_MODIFICA_BLOCCATA);
                                            }
                                        }
                                    }
                                }
                            }
                            Salva();
                            this.Refresh();
                        }
                    }
                }
                // The event fires after every save path that completes, including the ones that
                // skipped individual rows.
                this.currentFormSaveDoc?.Invoke(this, new EventArgs());
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnEsci

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion 

        #region btnEliminaTutti

        /// <summary>
        /// Deletes every document in listaDocumenti after a count confirmation and a password
        /// dialog. It then clears the filters and reloads the category whether or not the deletion
        /// succeeded.
        /// </summary>
        private void btnEliminaTutti_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A null list and an empty list give the same LISTA_NULLA error.
                if (listaDocumenti == null)
                {
                    ClsException.GestException(enumErrore.LISTA_NULLA, enumErrorType.ERRORE);
                    return;
                }

                if (listaDocumenti.Count == 0)
                {
                    ClsException.GestException(enumErrore.LISTA_NULLA, enumErrorType.ERRORE);
                    return;
                }

                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.QUESTION_CONFERMA_CANCELLAZIONE_MULTIPLA, listaDocumenti.Count.ToString()) != DialogResultBF.SI)
                {
                    return;
                }

                // The password form is told it was opened for a mass deletion. Closing it without
                // GetProcedi returning true aborts the operation.
                Frm_RichiediPassword frm = new Frm_RichiediPassword();
                frm.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.CancellazioneMassiva);

                frm.ShowDialog();

                if (!frm.GetProcedi())
                {
                    return;
                }

                // The wait cursor is set again because the modal dialogs may have changed it.
                Cursor.Current = Cursors.WaitCursor;

                // Revisions are deleted unless the setting is MAI, or the setting is AUTOMATICO
                // and the batch setting is MAI. Any other combination keeps the default of true.
                bool cancellaRevisioni = true;

                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.MAI)
                {
                    cancellaRevisioni = false;
                }

                else if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.AUTOMATICO)
                {
                    if (ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.MAI)
                    {
                        cancellaRevisioni = false;
                    }
                }

                string listaDocEsclusiConRevisione;

                // On failure the excluded documents reported in listaDocEsclusiConRevisione are
                // passed to the error message.
                bool ris = ClsDocumento.CancellaListaDocumenti(listaDocumenti, cancellaRevisioni, out listaDocEsclusiConRevisione);


                if (!ris)
                {
                    ClsException.GestException(enumErrore.DOCUMENTI_NON_CANCELLATI, enumErrorType.ERRORE, listaDocEsclusiConRevisione);
                }

                // The filters are cleared and the category reloaded in every case, so the view
                // reflects whatever was actually deleted.
                AnnullaFiltri();
                CaricaCategoria();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnEliminaTutti_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnElimina

        /// <summary>
        /// Deletes the displayed document when it has write permission and the user confirms. It
        /// then reloads either the extended-search list or the category documents.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (this.docCorrente != null)
                {
                    if (docCorrente.PermessoDoc != ClsStrutture.enumPermessi.Scrittura)
                    {
                        ClsException.GestException(enumErrore.PERMESSO_DOCUMENTO);
                        return;
                    }

                    bool bRevEsclusa = false;

                    DialogResultBF dlr = ClsMessaggioCustom.show(enumErrore.VUOI_ELIMINARE_DOCUMENTO, MessageBoxButtonsBF.YesNo);

                    if (dlr == DialogResultBF.SI)
                    {
                        bool conControlliAggiuntiviAbortPressed = false;

                        string messaggioControlliAggiuntivi;


                        // When the non-blocking checks fail, a non-empty message must be accepted
                        // to continue. If the abort flag is set, a three-way question follows: NO
                        // stops, ESCLUDI deletes while excluding revisions, and any other answer
                        // deletes them.
                        if (!docCorrente.ControlliNonBloccantiCancellazione(out messaggioControlliAggiuntivi, out conControlliAggiuntiviAbortPressed))
                        {
                            if (messaggioControlliAggiuntivi != string.Empty)
                            {
                                DialogResultBF res = ClsMessaggioCustom.showOptionSiNo(enumErrore.ERRORE_CUSTOM, messaggioControlliAggiuntivi);

                                if (res != DialogResultBF.SI)
                                {
                                    return;
                                }
                            }
                            if (conControlliAggiuntiviAbortPressed)
                            {
                                DialogResultBF res = ClsMessaggioCustom.showOptionCancel(enumErrore.VUOI_ELIMINARE_RIVISIONI);
                                if (res == DialogResultBF.NO)
                                {
                                    return;
                                }
                                else if (res == DialogResultBF.ESCLUDI)
                                    bRevEsclusa = true;
                            }
                        }

                        // The form is handed to the document as sender before the deletion call.
                        docCorrente.senderPerGestore = this;

                        bool risELimina = false;
                        // The overload taking bRevEsclusa is used only when the checks asked about
                        // revisions. Otherwise the parameterless CancellaDocumento is called.
                        if (conControlliAggiuntiviAbortPressed)
                        {
                            risELimina = docCorrente.CancellaDocumento(bRevEsclusa);

                        }
                        else
                        {
                            risELimina = docCorrente.CancellaDocumento();
                        }

                        if (risELimina)
                        {
                            // EliminaConcorrenzadb is called only after a successful deletion.
                            this.EliminaConcorrenzadb();

                            ClsException.GestException(enumErrore.ELIMINAZIONE_DOCUMENTO, enumErrorType.ERRORE);


                            // In extended-search mode the deleted document is removed from
                            // lDocumentiOriginali by category and id. The view then reopens on the
                            // first remaining entry, or reloads documents when none are left.
                            if (bCallRicEstesa)
                            {
                                var docRem = lDocumentiOriginali.Find(x => x.idCategoria == docCorrente.IdCategoria 
                                && x.idDocumento == docCorrente.IdDocumento);

                                if (docRem != null)
                                {
                                    lDocumentiOriginali.Remove(docRem);
                                }

                                if (lDocumentiOriginali.Count > 0)
                                    this.LoadByRicercaEstesa(lDocumentiOriginali, lDocumentiOriginali[0].idDocumento, lDocumentiOriginali[0].idCategoria);
                                else
                                {                                        
                                    CaricaDocumenti(false);
                                }

                            }
                            else
                            {
                                // Outside extended search the documents are reloaded and any open
                                // filter form is closed.
                                CaricaDocumenti(false);

                                if (this.frmFiltroAttivo != null)
                                    this.frmFiltroAttivo.Close();
                            }
                        }
                        else
                        {
                            ClsException.GestException(enumErrore.ELIMINAZIONE_DOCUMENTO_FALLITA, enumErrorType.ERRORE);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnElimina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnPrimoDocumento

        /// <summary>
        /// After the jump, SincronizzaListView runs so the list view matches the newly loaded
        /// document or file.
        /// </summary>
        private void btnPrimoDocumento_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                CaricaPrimoDocumento();
                SincronizzaListView();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPrimoDocumento_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnPrevDocumento

        private void btnPrevDocumento_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // In edit mode the buttons step through local folder files. The index check keeps
                // the move from going below the first file.
                if (bInModifica)
                {
                    if (ElencoFilesCartella != null && indexFileCorrente > 0)
                    {
                        CaricaFileFromFileSystem(this.indexFileCorrente - 1);
                        SincronizzaListView();
                    }
                }
                else if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    // The helper is given the current category, the current id and the
                    // lock-category checkbox, and the position it returns is used directly to
                    // index listaDocumenti.
                    int newIndex = ClsFunzioni.GetIndexPrecedente(listaDocumenti,
                        docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);

                    this.CaricaDocumento(listaDocumenti[newIndex].idCategoria, listaDocumenti[newIndex].idDocumento, newIndex);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnPrevDocumento_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnNextDocumento

        private void btnNextDocumento_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                if (bInModifica)
                {
                    // The upper bound check keeps indexFileCorrente + 1 inside
                    // ElencoFilesCartella.
                    if (ElencoFilesCartella != null && indexFileCorrente < ElencoFilesCartella.Count - 1)
                    {
                        CaricaFileFromFileSystem(this.indexFileCorrente + 1);
                        SincronizzaListView();
                    }
                }
                else if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
                {
                    int newIndex = ClsFunzioni.GetIndexSuccessivo(listaDocumenti,
                        docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);

                    this.CaricaDocumento(listaDocumenti[newIndex].idCategoria, listaDocumenti[newIndex].idDocumento, newIndex);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnNextDocumento_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region btnUltimoDocumento

        private void btnUltimoDocumento_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                CaricaUltimoDocumento();
                SincronizzaListView();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnUltimoDocumento_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region AuxImageIndex

        /// <summary>
        /// Shared by the first-document button and CaricaIdDocumento. Like the other helpers, it
        /// needs docCorrente and a non-empty list outside edit mode.
        /// </summary>
        private void CaricaPrimoDocumento()
        {
            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    CaricaFileFromFileSystem(0);
                }
            }
            else if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
            {
                int newIndex = ClsFunzioni.GetIndexPrimo(listaDocumenti,
                    docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);

                this.CaricaDocumento(listaDocumenti[newIndex].idCategoria, listaDocumenti[newIndex].idDocumento, newIndex);
            }
        }

        /// <summary>
        /// In edit mode this loads the last folder file. With an empty ElencoFilesCartella it
        /// passes -1 to CaricaFileFromFileSystem.
        /// </summary>
        private void CaricaUltimoDocumento()
        {
            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    CaricaFileFromFileSystem(ElencoFilesCartella.Count - 1);
                }
            }
            else if (listaDocumenti != null && docCorrente != null && listaDocumenti.Count > 0)
            {
                int newIndex = ClsFunzioni.GetIndexUltimo(listaDocumenti,
                    docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);

                this.CaricaDocumento(listaDocumenti[newIndex].idCategoria, listaDocumenti[newIndex].idDocumento, newIndex);
            }
        }

        /// <summary>
        /// Treats the number typed in txtIdDocumentoCorrente as a 1-based position. Text that is
        /// not a number is ignored, and zero or negative values go to the first item.
        /// </summary>
        private void CaricaIdDocumento()
        {
            int iDoc = 0;

            if (!int.TryParse(txtIdDocumentoCorrente.Text, out iDoc))
            {
                return;
            }

            if (iDoc <= 0)
            {
                CaricaPrimoDocumento();
                return;
            }

            if (bInModifica)
            {
                if (ElencoFilesCartella != null)
                {
                    // In edit mode, with 5 files, typing 5 gives 5 > 4 and loads the last file,
                    // while typing 3 loads index 2.
                    if (iDoc > ElencoFilesCartella.Count - 1)
                    {
                        CaricaUltimoDocumento();
                        return;
                    }
                    else
                    {
                        CaricaFileFromFileSystem(iDoc - 1);
                    }
                }
            }
            else if (listaDocumenti != null && docCorrente != null)
            {
                // In document mode, with 10 documents, typing 10 or more loads the last document,
                // while typing 4 loads index 3.
                if (iDoc >= listaDocumenti.Count)
                {
                    CaricaUltimoDocumento();
                    return;
                }
                else
                {
                    this.CaricaDocumento(listaDocumenti[iDoc - 1].idCategoria, listaDocumenti[iDoc - 1].idDocumento, iDoc - 1);
                }
            }
        }

        /// <summary>
        /// Opens the first document of the given category, passing the current document id (or 0
        /// when there is none) and true to GetIndexPrimo. Nothing loads when it returns -1.
        /// </summary>
        private void CaricaPrimoDocumentoCategoria(int codCategoria)
        {
            if (listaDocumenti != null)
            {
                int codDoc = 0;

                if (docCorrente != null)
                {
                    if (docCorrente.IdDocumento.HasValue)
                    {
                        codDoc = Convert.ToInt32(docCorrente.IdDocumento.Value);
                    }
                }

                int pos = ClsFunzioni.GetIndexPrimo(listaDocumenti, codCategoria, codDoc, true);

                if (pos > -1)
                {
                    this.CaricaDocumento(listaDocumenti[pos].idCategoria, listaDocumenti[pos].idDocumento, pos);
                }
            }
        }

        #endregion 

        #region listViewFILTERS

        /* Con questo evento implementiamo il filtraggio in modo che ad ogni carattereil filtro venga applicato al datasource e donquindi alla visualizzazione */
        private void txtFilterListView_TextChanging(object sender, TextChangingEventArgs e)
        {
            // The filter is applied only from three characters onwards. For example, "ab" calls
            // CaricaListView(null) and shows the list unfiltered, while "abc" filters it.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (e.NewValue != null && e.NewValue.Length >= 3)
                {
                    this.CaricaListView(e.NewValue.ToString());
                }
                else
                {
                    this.CaricaListView(null);
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "txtFilterListView_TextChanging");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion 

    }
}
