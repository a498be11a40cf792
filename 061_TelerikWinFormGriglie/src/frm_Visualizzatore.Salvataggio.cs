/*
 * Handles three jobs of the viewer form: accepting dropped files, setting up the watermark for the
 * current document, and saving or unloading that document. AbilitaWatermark combines the user's
 * permission, the category selected in cmbCambiaCategoria and the file format. It then either
 * fills the advanced parameter list through GetParametriWatermarkAvanzati or copies one text, font
 * and colour onto ucVisualizzatore. Salva reads attribute values from ucAttributiDocumento and
 * runs several checks, then saves docCorrente by the docFatturaElettronicaXml path, the duplicate
 * path or the normal path. The shared state is docCorrente, ucVisualizzatore, ElencoFilesCartella
 * and indexFileCorrente, which ScaricaDocumento clears when the document is unloaded.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : VELTADEX_RadForm
    {
        #region Eventi

        /// <summary>
        /// drag&drop del file in visualizzatore.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ucVisualizzatore_DragEnter(object sender, DragEventArgs e)
        {
            List<string> filenames = new List<string>();
            // The drag shows a copy cursor only when GetFilename found at least one dropped path;
            // in every other case it shows the no-drop cursor.
            if (GetFilename(out filenames, e))
                e.Effect = DragDropEffects.Copy;
            else
                e.Effect = DragDropEffects.None;
        }

        /// <summary>
        /// Returns true when at least one path was taken from the drop data. Drops are refused when
        /// the form was opened by fascicoli or lotti, when no category is selected, or when the
        /// source does not allow Copy. In those cases filenames stays an empty list, not null.
        /// </summary>
        protected bool GetFilename(out List<string> filenames, System.Windows.Forms.DragEventArgs e)
        {
            bool ret = false;
            filenames = new List<string>();
            if (CallByFascicoli)
            {
                return ret;
            }

            if (CallByLotti)
            {
                return ret;
            }

            if (cmbCambiaCategoria.SelectedValue == null)
                return ret;
            if ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy)
            {
                // "FileDrop" is the Windows Forms format for dragged files, whose payload is a
                // string array; when the format is absent, GetData returns null and ret stays
                // false.
                var data = e.Data.GetData("FileDrop") as Array;
                if (data != null)
                {
                    for (int i = 0; i < data.Length; i++)
                    {
                        filenames.Add(((String[])data)[i]);
                        // ret becomes true on the first path, so an empty array still returns
                        // false.
                        ret = true;
                    }
                }
            }
            return ret;
        }

        #endregion

        #region Metodi Private

        #region Pulsanti

        /// <summary>
        /// se l'utente è abilitato al watermark, abilita il bottone con il watermark
        /// </summary>
        private void AbilitaWatermark()
        {
            // The wait cursor is put back in finally, also when the category lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A user with watermark permission is still denied while the document is in
                // modification (bInModifica).
                bool esito = ClsUtenti.IsUtenteAbilitatoWatermark() && !bInModifica;
                // This flag is provisional and is overwritten at the end with the final outcome;
                // when esito is false here, the category checks are skipped and the flag stays
                // false.
                ucVisualizzatore.IsUtenteAbilitatoWatermark = esito;

                if (esito)
                {

                    // From here, esito becomes true again only if the selected category enables
                    // the watermark; with no category selected, the watermark is off.
                    esito = false;

                    if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1)
                    {
                        using (ClsCategoria objCategoria = new ClsCategoria(null))
                        {
                            // Loads the category header by the selected code so the TestataCAT
                            // flags and watermark settings can be read.
                            objCategoria.ValorizzaClasseCategoriaByCodice((int)cmbCambiaCategoria.SelectedValue);
                            if (objCategoria.TestataCAT.AbilitaWatermark)
                            {
                                // esito turns true before the format check, so the user stays
                                // enabled even when FiltraFormatiWatermak rejects the extension;
                                // in that case no text, font or parameters are pushed to the
                                // viewer.
                                esito = true;
                                bool isFormatoValido = ClsGestoreFiles.FiltraFormatiWatermak(docCorrente.getExtensionFile());
                                if (isFormatoValido)
                                {
                                    // Advanced parameters take priority: when the category yields
                                    // at least one parameter string, the viewer uses them and the
                                    // single text, font and colour below are not assigned.
                                    if (GetParametriWatermarkAvanzati(objCategoria))
                                    {
                                        ucVisualizzatore.IsWatermarkAvanzato = true;
                                        ucVisualizzatore.IsPrimaPaginaPdfWatermark = objCategoria.TestataCAT.FlWatermarkPaginaEmptyPdf;
                                    }
                                    else
                                    {
                                        // Single watermark fallback: text, font and ARGB colour
                                        // are copied straight from the category header.
                                        ucVisualizzatore.IsWatermarkAvanzato = false;
                                        ucVisualizzatore.WatermarkTesto = objCategoria.TestataCAT.TestoWatermark;
                                        ucVisualizzatore.WatermarkFont = objCategoria.TestataCAT.FontWatermark;
                                        ucVisualizzatore.WatermarkColorArgb = objCategoria.TestataCAT.ArgbFontWatermark;
                                    }
                                }
                            }
                        }
                    }
                    ucVisualizzatore.IsUtenteAbilitatoWatermark = esito;
                }
            }
            catch (Exception ex)
            {
                // The error is reported and swallowed; the viewer flags keep whatever was assigned
                // before the exception.
                ClsException.GestException(ex, enumErrorType.ERRORE, "AbilitaWatermark");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Builds one pipe-separated string per category watermark parameter in
        /// ucVisualizzatore.WatermarkParametriAvanzati and returns true when that list ends
        /// non-empty. With no parameters or no current document it returns false and leaves the
        /// list untouched. Each string has seven fields: value, font, ARGB colour, page, X, Y and
        /// the all-pages flag. For example, value "ABC" on page 1 at X 10, Y 20 with all pages set
        /// gives "ABC|font|colour|1|10|20|True".
        /// </summary>
        private bool GetParametriWatermarkAvanzati(ClsCategoria categoria)
        {
            bool esito = false;
            if (categoria.ParametriWatermark.Count > 0 && docCorrente != null)
            {
                ValoriCorpoDocumento valori;
                string valore = "";
                string valoreNew = "";
                StringBuilder sb = new StringBuilder();
                // Cleared first so that repeated AbilitaWatermark runs don't pile up strings from
                // earlier categories or documents.
                ucVisualizzatore.WatermarkParametriAvanzati.Clear();
                foreach (ClsParametriWatermark par in categoria.ParametriWatermark)
                {
                    switch (par.Utilizzo)
                    {
                        case "CAT":
                            // For "CAT" the value comes from the current document's field whose
                            // NumCampo equals the parameter's.
                            valori = docCorrente.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == par.NumCampo);
                            if (valori == null) break;
                            valore = valori.Valore;
                            if (valori.CorpoCat.Nome == "NomeFileOriginale")
                            {
                                valore = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(valori.Valore);
                            }
                            // Length rules: a type "A" value at least Lunghezza long is cut to
                            // Lunghezza characters ("ABCDEF" with 3 gives "ABC"). Long values of
                            // other types stay whole, short "N" or "V" values are padded with '0'
                            // to Lunghezza, and short values of other types are kept.
                            if (valore.Length >= par.Lunghezza)
                            {
                                if (valori.CorpoCat.Tipo.Equals("A"))
                                {
                                    valoreNew = valore.Substring(0, (int)par.Lunghezza);
                                }
                                else
                                {
                                    valoreNew = valore;
                                }
                            }
                            else if (valori.CorpoCat.Tipo.Equals("N") || valori.CorpoCat.Tipo.Equals("V"))
                            {
                                valoreNew = ClsFunzioni.GetStringaLunghezzaFissa(valore, (int)par.Lunghezza, '0');
                            }
                            else
                            {
                                valoreNew = valore;
                            }

                            break;
                        case "COS":
                            // For "COS" the constant is par.Valore; with FlPrompt a modal dialog
                            // seeded with that constant lets the user type the value actually
                            // used.
                            if (par.FlPrompt)
                            {
                                using (frmWatermarkInputAlternativo frmWatermarkInput = new frmWatermarkInputAlternativo(par.Valore))
                                {
                                    frmWatermarkInput.SetText(this);
                                    frmWatermarkInput.ShowDialog();
                                    // The typed value is read after ShowDialog returns and before
                                    // the using block disposes the dialog.
                                    valoreNew = frmWatermarkInput.NuovoValoreCostante;
                                }
                            }
                            else
                            {
                                valoreNew = par.Valore;
                            }
                            break;
                        default:
                            break;
                    }
                    sb.Append(valoreNew).Append("|");
                    sb.Append(par.FontWatermark).Append("|");
                    sb.Append(par.ArgbFontWatermark).Append("|");
                    sb.Append(par.Pagina).Append("|");
                    sb.Append(par.Pos_X).Append("|");
                    sb.Append(par.Pos_Y).Append("|");
                    sb.Append(par.FlTuttePagine);
                    ucVisualizzatore.WatermarkParametriAvanzati.Add(sb.ToString());
                    // Emptied so that the next parameter's string starts from scratch.
                    sb.Clear();
                }
                // Every loop pass adds one string, so this is true whenever the category had at
                // least one parameter.
                if (ucVisualizzatore.WatermarkParametriAvanzati?.Count > 0)
                {
                    esito = true;
                }
            }
            return esito;
        }
        #endregion  //Pulsanti

        #region METODI PER IL SALVATAGGIO/INSERIMENTO

        /// <summary>
        /// Salvataggio documento
        /// se ho il documento non lo sostituisce
        /// </summary>
        private void Salva()
        {
            // Steps run in a fixed order: sync the source-file options, check the extensions, read
            // the attributes, then (for new documents) check visibility users and load the folder
            // file, and finally save. An early return leaves docCorrente partly updated but
            // unsaved.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                string utenteDialog = string.Empty;
                // flFE marks a document with IdDocumento 0; after a normal save it makes the form
                // move to the next insertion instead of reloading.
                bool flFE = false;

                if (docCorrente != null)
                {
                    docCorrente.MantieniFileOriginale = chkMantieniFile.Checked;

                    // The source-file checks run only with a non-empty folder list and a selected
                    // row in lvFiles.
                    if (ElencoFilesCartella != null && ElencoFilesCartella.Count > 0 && lvFiles.SelectedIndex >= 0)
                    {
                        ClsTipoFileCartellaSorgente tipoFileCartellaSorgente = ElencoFilesCartella[lvFiles.SelectedIndex];

                        if (tipoFileCartellaSorgente != null)
                        {
                            // A MEMORIA source that was not edited in the viewer is saved without
                            // replacing the document's file, and the original is kept.
                            if (tipoFileCartellaSorgente.Tipo == EnumTipoFileCartellaSorgente.MEMORIA && !ucVisualizzatore.DocumentIsChanged)
                            {
                                docCorrente.SostituisciDocumentoCorrente = false;
                                docCorrente.MantieniFileOriginale = true;
                            }

                            //controllo se estensione del file anteprima documento è uguale all'estensione del file da indicizzare
                            bool isUguale = VerificaCongruEstensioneFileRevisioni(docCorrente.PathCompletoFile,
                                                                            tipoFileCartellaSorgente.Percorso);

                            // Saving stops when the preview file and the file to index have
                            // different extensions.
                            if (!isUguale)
                            {
                                return;
                            }


                        }
                    }


                    List<ValoriCorpoDocumento> valoriCorpo = new List<ValoriCorpoDocumento>();
                    docCorrente.senderPerGestore = this;

                    // When GetDatiAggiornati returns false, the save stops and
                    // docCorrente.ValoriCorpo keeps its old values.
                    if (ucAttributiDocumento.GetDatiAggiornati(out valoriCorpo, out utenteDialog))
                    {

                        docCorrente.ValoriCorpo = valoriCorpo;

                        // Both values are looked up by exact field name; a category lacking either
                        // field makes Find return null, which ends in the catch block below.
                        docCorrente.TipoProtocollo = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore;
                        docCorrente.SerieProtocollo = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore;
                    }
                    else
                    {
                        return;
                    }


                    if (ucVisualizzatore.DocumentIsChanged)
                        ucVisualizzatore.SetNewFile();

                    ClsDocumento.senderStatico = this;

                    // Only documents with IdDocumento 0 go through the visibility-user check and
                    // take their content from the selected folder file.
                    if (docCorrente.IdDocumento == 0)
                    {//WE

                        //Controllo Utenti Duplicati
                        if (objUtentiDocumenti == null || objUtentiDocumenti.Count == 0)
                        {
                            // With no users assigned and a category that manages visibility, the
                            // AbilitaMessaggioNessunUtentePass parameter decides whether to ask;
                            // answering NO cancels the save, and any value other than S continues
                            // without asking.
                            if (ClsCategoria.IsGestioneDocumentiVisibilita(docCorrente.IdCategoria.Value))
                            {
                                string abilitaMessaggioNessunUtente = "";
                                ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.AbilitaMessaggioNessunUtentePass, ClsFramework.CodiceDitta, ClsFramework.Login, out abilitaMessaggioNessunUtente);

                                if (abilitaMessaggioNessunUtente == Utility.ClsStringhe.Esito.S &&
                                    ClsMessaggioCustom.showOptionSiNo(enumErrore.Msg_NessunUtente) == DialogResultBF.NO)
                                {
                                    return;
                                }
                            }
                        }

                        flFE = true;
                        docCorrente.IsFirmato = false;

                        // indexFileCorrente -1 skips loading, so the document keeps the stream it
                        // already has.
                        if (indexFileCorrente > -1)
                        {
                            // An index past the end of the folder list reports an error and aborts
                            // the save.
                            if (ElencoFilesCartella.Count <= indexFileCorrente)
                            {
                                ClsException.GestException(enumErrore.ERRORE_TRANSAZIONE, enumErrorType.ERRORE, new string[] { "selezionare un file" });
                                return;
                            }
                            string nomeOrigineFile = ClsGestoreFiles.GetNomeFilesFromPath(ElencoFilesCartella[indexFileCorrente].Percorso);
                            // The same folder entry supplies the content, full path, original name
                            // and file name.
                            docCorrente.LoadStreamFromfile(ElencoFilesCartella[indexFileCorrente].Percorso, false);
                            docCorrente.PathCompletoFile = ElencoFilesCartella[indexFileCorrente].Percorso;
                            docCorrente.NomeOrigineFile = nomeOrigineFile;
                            docCorrente.SetNomeFile(nomeOrigineFile);
                        }

                    }//WE

                    // Kept so the search text can be put back after Inserimento moves on to the
                    // next file.
                    string txtTemp = txtRicerca.Text;

                    // When docFatturaElettronicaXml is set, only SalvaDocumentoByFE runs. On
                    // success the saved document is stored back into that field and the form
                    // closes; on failure the form stays open. Nothing below runs in either case.
                    if (docFatturaElettronicaXml != null)
                    {
                        if (docCorrente.SalvaDocumentoByFE())
                        {
                            docFatturaElettronicaXml = docCorrente;
                            this.Close();

                        }
                        return;

                    }

                    // Duplicate mode: save once, close on success and return either way.
                    if (bCallByDuplica)
                    {
                        if (!bSdk)
                        {
                            bool flFinestraBs = true;
                            string parBus = "";
                            // Outside bSdk, AbilitaFinestraBus decides whether the bus info is
                            // kept. S keeps it and N discards it; C discards it unless
                            // BusSalvataggio has entries and the user confirms. A missing
                            // parameter or any other value keeps it.
                            if (ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.AbilitaFinestraBus, ClsFramework.CodiceDitta, ClsFramework.Login, out parBus))
                            {
                                if (parBus.Trim().ToLower() == ClsStringhe.Esito.S.ToLower())
                                {
                                    flFinestraBs = true;
                                }
                                if (parBus.Trim().ToLower() == ClsStringhe.Esito.N.ToLower())
                                {
                                    flFinestraBs = false;
                                }
                                if (parBus.Trim().ToLower() == ClsStringhe.Esito.C.ToLower())
                                {
                                    flFinestraBs = false;
                                    if (docCorrente.BusSalvataggio != null && docCorrente.BusSalvataggio.ListaInfoSalvataggio != null && docCorrente.BusSalvataggio.ListaInfoSalvataggio.Count > 0)
                                    {
                                        if (ClsMessaggioCustom.showOptionSiNo(enumErrore.CONFERMA_STAMPA_BUS) == DialogResultBF.SI)
                                        {
                                            flFinestraBs = true;
                                        }
                                    }
                                }
                            }
                            if (!flFinestraBs)
                            {
                                // Discarding is done by replacing BusSalvataggio with an empty
                                // ClsInfoBus before the save.
                                docCorrente.BusSalvataggio = new ClsInfoBus();
                            }
                        }
                        if (docCorrente.SalvaDocumento())   // FM
                        {
                            if (isMostraMessaggioAggiorna)
                                ClsException.GestException(enumErrore.MESS_DOCUM_CORRETTAMENTE_INDICIZZATO, enumErrorType.ERRORE);
                            this.Close();
                        }
                        return;
                    }

                    // Normal path: if the save fails, nothing further happens and the form stays
                    // on the document.
                    if (docCorrente.SalvaDocumento())
                    {
                        // An existing document leaves modification mode and is reloaded.
                        // Categories with revisions reload the category and the latest document;
                        // others reload the same document at its position in listaDocumenti.
                        if (!flFE)
                        {
                            bInModifica = false;
                            if (IsModuloCheckInOutAbilitato)
                            {
                                ucVisualizzatore.IsModifica = bInModifica;
                            }

                            if (docCorrente.GestisciRevisioni)
                            {
                                CaricaCategoria();
                                CaricaUltimoDocumento();

                            }
                            else
                            {
                                // GetIndex finds the saved document in listaDocumenti by its
                                // category and id.
                                int index = ClsFunzioni.GetIndex(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento));
                                CaricaDocumento(listaDocumenti[index].idCategoria, listaDocumenti[index].idDocumento, index);
                            }
                            AbilitazionePulsanti();

                        }
                        else
                        {
                            // A new document leads on to Inserimento with the current folder
                            // index, copied before the call.
                            int tmpindexFileCorrente = indexFileCorrente;

                            // Unless the original file is kept, bDisabilitaSelezione is set before
                            // Inserimento runs.
                            if (!chkMantieniFile.Checked)
                            {
                                bDisabilitaSelezione = true;
                            }
                            Inserimento(false, tmpindexFileCorrente);
                            this.txtRicerca.Text = txtTemp;
                        }

                        // The confirmation shows only when both the
                        // MessaggioAvvenutaIndicizzazione parameter and isMostraMessaggioAggiorna
                        // are true.
                        if (ClsParametri.GetRecordParametri().MessaggioAvvenutaIndicizzazione && isMostraMessaggioAggiorna)
                        {
                            ClsException.GestException(enumErrore.MESS_DOCUM_CORRETTAMENTE_INDICIZZATO, enumErrorType.ERRORE);
                        }


                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are reported only while a category is selected; otherwise they are
                // swallowed without a message.
                if (cmbCambiaCategoria.SelectedValue != null)
                    ClsException.GestException(enumErrore.ERRORE_TRANSAZIONE, enumErrorType.ERRORE, new string[] { ex.ToString() });
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }


        }
        #endregion

        /// <summary>
        /// scarica il documento Corrente
        /// jira 5946
        /// </summary>
        /// <param name="bScaricaControlli">lascia a false quando hai cambiato categoria in tal caso gesti con 
        /// ucAttributi.GestisciControlliCategoria</param>
        private void ScaricaDocumento(bool bScaricaControlli, int idCategoriaNew)
        {
            //se il documento non era gia presente in lista cancella downloadfile
            if (docCorrente != null && !docCorrente.MantieniFileOriginale && String.IsNullOrEmpty(Id_Msg_out))
            {
                // The downloaded file is deleted only when the original is not kept and Id_Msg_out
                // is empty.
                docCorrente.DeleteDowloadFile();
            }

            if (bScaricaControlli)
            {
                // With bScaricaControlli false, the attribute controls stay in place for the
                // caller to rebuild for the new category.
                ucAttributiDocumento.RimuoviTuttiControlli(idCategoriaNew);
            }

            // Search text, viewer file, document count and current id are reset so that no trace
            // of the unloaded document stays on screen.
            this.txtRicerca.Text = "";
            ucVisualizzatore.ResetFile();
            lblTotDocumenti.Text = "0";
            txtIdDocumentoCorrente.Text = string.Empty;
        }
        #endregion
    }
}
