/*
 * Updates the attributes of a caller-supplied list of documents and saves them, one category at a
 * time. The constructor stores the list; Load fills the company and firm labels for
 * ClsFramework.CodiceDitta and offers only the categories that occur in that list. Choosing a
 * category fills the object combo from the category associations for the company. Elabora walks
 * the chosen category's documents, updates each one from the mapping or from the base tables,
 * saves it, and writes a running log and summary to txtRisultato while the status-strip bar tracks
 * progress.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_AggiornaAttributi : VELTADEX_RadForm
    {
        /// <summary>
        /// Documents to process, replaced by the constructor argument; Load reads it to build the
        /// category list and AggiornaAttributi filters it by the selected category.
        /// </summary>
        public List<Documento> listaDocumenti = new List<Documento>();

        /// <summary>
        /// Texts fetched in InitializeDesignComponent; they must be set before Load, because
        /// LoadComboCategoria and the category handler use text_cmbCambiaCategoria as the
        /// placeholder of an empty combo.
        /// </summary>
        string text_cmbOggetto;
        string text_cmbCambiaCategoria;
        string text_MsgError;

        /// <summary>
        /// InitializeComponent must run first so the labels exist when InitializeDesignComponent
        /// sets their texts; the list is assigned afterwards, which is fine because nothing reads
        /// it before Load.
        /// </summary>
        public frm_AggiornaAttributi(List<Documento> _listaDocumenti)
        {
            InitializeComponent();
            InitializeDesignComponent();
            listaDocumenti = _listaDocumenti;
        }

        /// <summary>
        /// Replaces the designer texts with those returned by GetMsg for fixed keys; any exception
        /// is logged and the remaining texts keep their designer values.
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                Text = GetMsg("FA99BB6E-5A2F-4573-B719-27180DBDECC8");
                lblOggetto.Text = GetMsg("184E48F0-8F30-4E69-A88B-ACDC751507F5");
                lblAzienda.Text = GetMsg("B1DC6D3C-25A3-4CC1-B3E1-35428214D083");
                lblCategoria.Text = GetMsg("EBDB29A0-0CA6-455D-9D0F-6279E64BAE59");
                lblDitta.Text = GetMsg("239C5D10-3E74-46A2-BB9C-F519B84FF5B9");
                lblLog.Text = GetMsg("C94F81E7-C1B0-4A0A-873F-6383CC252818");


                text_cmbOggetto = GetMsg("395E49F0-0C55-40EE-968E-4696319B96A7");
                text_cmbCambiaCategoria = GetMsg("ACCB8032-CE96-4785-A887-76CC9CEB25BC");
                text_MsgError = GetMsg("9DFB8ACE-A24D-4BEE-9129-EDE4D5234933");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        /// <summary>
        /// Load shows the company and firm of the current login and then restricts the category
        /// combo to the categories present in listaDocumenti.
        /// </summary>
        private void frm_AggiornaAttributi_Load(object sender, EventArgs e)
        {
            try
            {
                var busDitta = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);

                // When no firm is found, both labels are cleared; the category handler then skips
                // the object lookup because the company label is empty.
                if (busDitta == null)
                {
                    ClsException.GestException(enumErrore.DITTA_NON_LOGIN, enumErrorType.ATTENZIONE);
                    lblAziendaGestionale.Text = "";
                    lblDittagestionale.Text = "";
                }
                else
                {
                    lblAziendaGestionale.Text = busDitta.AziendaBusiness;
                    lblDittagestionale.Text = busDitta.DittaBusiness;
                }


                // Distinct category codes of the documents, e.g. documents in categories 3, 3 and
                // 7 give [3, 7].
                var listaCategorie = (from x in listaDocumenti.AsEnumerable() select Convert.ToInt32(x.idCategoria)).Distinct().ToList();

                LoadComboCategoria(listaCategorie);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frm_AggiornaAttributi_Load");
            }

        }

        /// <summary>
        /// Returns true once the combo is bound, false only if an exception was logged, for example
        /// a category whose Codice is null makes .Value throw.
        /// </summary>
        private bool LoadComboCategoria(List<int> categorieammesse)
        {
            try
            {
                const string dbFieldNameCategoria = "Descrizione";

                var listaCat = ClsCategoria.GetTestateVisibiliOrderBy(dbFieldNameCategoria, false, null);
                // Walks backwards so removing index i does not shift the items still to be
                // checked; with 5 categories, removing index 4 leaves indices 0 to 3 unchanged.
                for (var i = listaCat.Count - 1; i >= 0; i--)
                {
                    if (!categorieammesse.Contains(listaCat[i].Codice.Value))
                    {
                        listaCat.Remove(listaCat[i]);
                    }
                }


                // DisplayMember and ValueMember are set before DataSource so the binding uses
                // Descrizione as text and Codice as SelectedValue.
                cmbCambiaCategoria.DisplayMember = "Descrizione";
                cmbCambiaCategoria.ValueMember = "Codice";
                cmbCambiaCategoria.DataSource = listaCat;
                // No allowed category: the combo shows the placeholder text and is disabled, so
                // AggiornaAttributi will stop at its category check.
                if (listaCat.Count == 0)
                {
                    cmbCambiaCategoria.SelectedIndex = -1;
                    cmbCambiaCategoria.Text = text_cmbCambiaCategoria;
                    cmbCambiaCategoria.Enabled = false;
                    return true;
                }

                cmbCambiaCategoria.SelectedIndex = 0;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LoadComboCategoria");
                return false;
            }
        }

        /// <summary>
        /// Runs the whole batch on the UI thread: validates the category, asks for confirmation
        /// with the document count, then processes each document and finally appends counters of
        /// the outcomes to the log.
        /// </summary>
        private void AggiornaAttributi()
        {
            try
            {
                bool graficaabilitata = true;

                // A category is mandatory; without one the method warns and returns before
                // touching any document.
                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    ClsException.GestException(enumErrore.CATEGORIA_OBBLIGATORIA, enumErrorType.ATTENZIONE);
                    return;
                }

                string strCodCat = cmbCambiaCategoria.SelectedValue.ToString();
                int codCategoria = 0;
                // If the value does not parse, TryParse leaves codCategoria at 0, so only
                // documents with category 0 would match.
                Int32.TryParse(strCodCat, out codCategoria);

                var listaIteratoreDoc = listaDocumenti.FindAll(x => x.idCategoria == codCategoria);

                // The user confirms the number of documents about to be processed; answering No
                // ends the method with nothing changed.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ELABORA_N_DOCUMENTI, listaIteratoreDoc.Count.ToString()) == DialogResultBF.No)
                    return;


                // bDaTabelle sends every document down the base-table branch instead of the
                // mapping branch.
                bool bDaTabelle = false;
                if (cmbOggetto.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    bDaTabelle = true;
                }



                //Inizializzo barra di stato
                prBarElaborazione.Minimum = 0;
                // Maximum equals the document count so Value1, set to the running position,
                // reaches it on the last document.
                prBarElaborazione.Maximum = listaIteratoreDoc.Count;
                prBarElaborazione.Value1 = 0;
                prBarElaborazione.Value2 = listaIteratoreDoc.Count;
                prBarElaborazione.Step = 1;

                // docok and docerrmapp count mapping successes and failures, docokda and
                // docerraggiornamento count base-table successes and failures; docprogr is the
                // 1-based position in the loop.
                int docok = 0;
                int docokda = 0;
                int docerrmapp = 0;
                int docerraggiornamento = 0;
                int docprogr = 0;

                string errore = "";
                string strErrore = "";
                
                foreach (Documento doc in listaIteratoreDoc)
                {
                    docprogr++;
                    prBarElaborazione.Value1 = docprogr;

                    prBarElaborazione.Text = docprogr.ToString();

                    // Reloads the full document by category and id; the list items only supply
                    // these keys.
                    var _doc = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento , false);
                    // Every document first adds a heading line with its category and id to the
                    // log, whatever the outcome.
                    errore += clsErrori.GetErrorDescription(enumErrore.DOC_ELABORATO_BLOCCO, doc.idCategoria.ToString(), doc.idDocumento.ToString()) + Environment.NewLine;

                    if (_doc != null)
                    {
                        strErrore = string.Empty;
                        bool bret = false;

                        // The mapping branch needs at least one save-info entry and a chosen
                        // object; the labels and object code set here are then read by
                        // GetTipoOggettoBF and the mapping update.
                        if (_doc.BusSalvataggio.ListaInfoSalvataggio.Count > 0 && !bDaTabelle)
                        {
                            //check condizioni per cambiare registro

                            _doc.BusSalvataggio.AziendaBus = lblAziendaGestionale.Text;
                            _doc.BusSalvataggio.DittaBUS = lblDittagestionale.Text;
                            _doc.BusSalvataggio.CodiceOggetto = cmbOggetto.SelectedValue.ToString();


                            //calcolo tipologia e serie e registro from testataoggetto
                            var tipOGG = -1;
                            // Returns the association header that supplies object type, series and
                            // register, and through tipOGG the ID of the save-info entry that
                            // should be principal.
                            var testataOGG = ClsTestaAssociazioneCategoriaGestionale.GetTipoOggettoBF(_doc.BusSalvataggio.AziendaBus, _doc.BusSalvataggio.CodiceOggetto, doc.idCategoria, doc.idDocumento, out tipOGG);
                            if (testataOGG != null)
                            {
                                _doc.BusSalvataggio.TipoOggetto = testataOGG.TipologiaOggetto;
                                _doc.BusSalvataggio.Serie = testataOGG.Serie;
                                _doc.BusSalvataggio.Registro = testataOGG.Registro;


                                // Leaves principal only the entry whose ID equals tipOGG: with
                                // entries ID 1 principal and ID 2 not, tipOGG 2 turns 1 off and 2
                                // on. If no entry has that ID, none stays principal.
                                if (tipOGG > 0)
                                {
                                    foreach (var item in _doc.BusSalvataggio.ListaInfoSalvataggio)
                                    {
                                        if (item.bPrincipale)
                                        {
                                            if (item.ID != tipOGG)
                                            {
                                                item.bPrincipale = false;
                                            }
                                        }
                                        else
                                        {
                                            if (item.ID == tipOGG)
                                            {
                                                item.bPrincipale = true;
                                            }
                                        }

                                    }
                                }



                                var funzioneAggiorna = false;
                                //mi assicuro che le informazioni della businessinfosalvataggio principali siano sufficienti per poter aggiornare i dati con la mappatura.
                                //se non riesce chiama con i compo bae di businesssalvataggio.

                                if (_doc.BusSalvataggio.CodiceOggetto.ToUpperInvariant() != "DOC_MAG" && _doc.BusSalvataggio.CodiceOggetto.ToUpperInvariant() != "PRIMA_NOTA")
                                {

                                    // The object's save fields come from a comma-separated list in
                                    // its definition.
                                    var campiSalvataggio = ClsBusOggetti.GetByPK(_doc.BusSalvataggio.CodiceOggetto).CampiSalvataggioDoc.Split(',').ToList();
                                    foreach (var item in _doc.BusSalvataggio.ListaInfoSalvataggio)
                                    {
                                        if (item.bPrincipale)
                                        {
                                            var ok = true;
                                            // First test: every configured save field must be a
                                            // key of the principal entry, compared
                                            // case-insensitively.
                                            foreach (var campo in campiSalvataggio)
                                            {
                                                if (item.ListCampiValore.Keys.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0) == null)
                                                {
                                                    ok = false;
                                                    break;
                                                }
                                            }

                                            if (ok)
                                            {

                                                var campiBase = ClsInfoBus.CampiBaseBusSalvatggioDoc();

                                                // Second test: every key of the entry must be either
                                                // a base field or a configured save field. With
                                                // fields A,B and base field X, keys a,b,x pass while
                                                // a,b,z fail on z.
                                                foreach (var campo in item.ListCampiValore.Keys)
                                                {
                                                    var campoBase = campiBase.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0);
                                                    var campoSalvataggio = campiSalvataggio.FirstOrDefault(x => string.Compare(x, campo, StringComparison.OrdinalIgnoreCase) == 0);

                                                    if (campoBase == null && campoSalvataggio == null)
                                                    {
                                                        ok = false;
                                                        break;
                                                    }
                                                }


                                                if (ok)
                                                {
                                                    funzioneAggiorna = true;
                                                }
                                            }
                                        }
                                    }
                                }
                                else
                                {
                                    funzioneAggiorna = true;
                                }

                                if (funzioneAggiorna)
                                {
                                    // Without a principal entry that passes both tests, the
                                    // mapping update is not attempted and the document is reported
                                    // as an incongruent object.
                                    bret = _doc.AggiornaAtributiDaMappatura(out strErrore);
                                }
                                else
                                {
                                    strErrore = clsErrori.GetErrorDescription(enumErrore.OGGETTO_NON_CONGRUENTE, _doc.BusSalvataggio.CodiceOggetto);
                                    bret = false;
                                }
                                if (bret)
                                {
                                    docok++;
                                }
                                else
                                {
                                    // After a mapping failure the base-table update is tried; if
                                    // it succeeds, text_MsgError is added to the error text, but
                                    // bret stays false, so the document is not saved and its error
                                    // line is still logged below. The fallback's own message is
                                    // not used.
                                    docerrmapp++;
                                    var getErrMssg = "";
                                    if (_doc.AggiornaAtributiDaTabelleBase(out getErrMssg))
                                    {
                                        strErrore += Environment.NewLine + text_MsgError;
                                    }

                                }
                                // Cleared after every mapping attempt, whether it succeeded or
                                // not.
                                _doc.aggiornaBusSalvataggioDoc = false;

                            }
                            else
                            {
                                // No association header: the document fails without touching any
                                // counter, so it appears in the log but not in the summary counts.
                                bret = false;
                                strErrore = clsErrori.GetErrorDescription(enumErrore.TESTA_ASSOCIAZIONE_BF_NON_TROVATA);
                            }
                        }
                        else
                        {
                            // Base-table branch, taken when there is no save info or bDaTabelle is
                            // set; its outcome feeds docokda or docerraggiornamento.
                            bret = _doc.AggiornaAtributiDaTabelleBase(out strErrore);
                            if (bret)
                            {
                                docokda++;
                            }
                            else
                            {
                                docerraggiornamento++;
                            }
                        }


                        // Only a successful update is saved; IsFE picks SalvaDocumentoByFE,
                        // otherwise SalvaDocumento. A failed save adds an error line but the
                        // success counter already counted the document.
                        if (bret)
                        {
                            if (_doc.IsFE)
                            {
                                if (!_doc.SalvaDocumentoByFE())
                                {
                                    errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_SALVATAGGIO_DOC);
                                }
                                
                            }
                            else
                            {
                                if (!_doc.SalvaDocumento())
                                {
                                    errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_SALVATAGGIO_DOC) + Environment.NewLine;
                                }
                            }
                        }
                        else
                        {
                            errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_AGGIORNAMENTO_DOC, strErrore) + Environment.NewLine;
                        }
                    }
                    else
                    {
                        errore += clsErrori.GetErrorDescription(enumErrore.DOCUMENTO_NON_TROVATO) + Environment.NewLine;
                    }

                    // graficaabilitata is set to true above, so after each document the full log
                    // is rewritten, the caret moved to its end and the form repainted, because the
                    // loop blocks the UI thread and nothing else would redraw it.
                    if (graficaabilitata)
                    {
                        radStatusStrip1.RootElement.UpdateLayout();
                        txtRisultato.Text = errore;
                        //per mostrare l'ultimo messaggio in fondo alla textbox.
                        txtRisultato.SelectionStart = txtRisultato.Text.Length;
                        txtRisultato.ScrollToCaret();

                        txtRisultato.Refresh();
                        Refresh();
                    }
                }

                // Summary lines are added only for counters above zero, after the per-document
                // log.
                if (docok > 0)
                {
                    errore += clsErrori.GetErrorDescription(enumErrore.OPERATI_DOCUMENT , docok.ToString()) + Environment.NewLine;
                }
                if (docokda > 0)
                {
                    errore += clsErrori.GetErrorDescription(enumErrore.DOC_AGGIORNATI_DA, docokda.ToString()) + Environment.NewLine;
                }
                if (docerrmapp > 0)
                {
                    errore += clsErrori.GetErrorDescription(enumErrore.DOC_NON_AGGIORNA, docerrmapp.ToString()) + Environment.NewLine;
                }
                if (docerraggiornamento > 0)
                {
                    errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_AGG_ATTRIBUTO_DOC, docerraggiornamento.ToString()) + Environment.NewLine;
                }

                txtRisultato.Text = errore;
                //per mostrare l'ultimo messaggio in fondo alla textbox.
                txtRisultato.SelectionStart = txtRisultato.Text.Length;
                txtRisultato.ScrollToCaret();

                txtRisultato.Refresh();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaAttributi");
            }
        }

        /// <summary>
        /// Clears the previous log and shows the wait cursor for the whole batch, restoring it even
        /// if AggiornaAttributi throws.
        /// </summary>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                txtRisultato.Text = "";
                AggiornaAttributi();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE, "btnElabora_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Rebinds cmbOggetto to the objects associated with the newly selected category for the
        /// company shown in lblAziendaGestionale.
        /// </summary>
        private void cmbCambiaCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
            {
                return;
            }

            string strCodCat = cmbCambiaCategoria.SelectedValue.ToString();
            int codCategoria = 0;
            Int32.TryParse(strCodCat, out codCategoria);


            var listaOggetti = new List<string>();
            // With an empty company label the list stays empty, so the object combo ends disabled
            // with the placeholder text.
            if (!string.IsNullOrEmpty(lblAziendaGestionale.Text))
            {
                listaOggetti = ClsTestaAssociazioneCategoriaGestionale.GetOggettiByCodCategoria(codCategoria, lblAziendaGestionale.Text);
            }




            cmbOggetto.DisplayMember = "CodOggetto";
            cmbOggetto.ValueMember = "CodOggetto";
            cmbOggetto.DataSource = listaOggetti;
            // The combo is enabled before the empty check so a category that has objects
            // re-enables it after an empty one disabled it.
            cmbOggetto.Enabled = true;
            if (listaOggetti.Count == 0)
            {
                cmbOggetto.SelectedIndex = -1;
                cmbOggetto.Text = text_cmbCambiaCategoria;
                cmbOggetto.Enabled = false;
            }

        }

    }
}
