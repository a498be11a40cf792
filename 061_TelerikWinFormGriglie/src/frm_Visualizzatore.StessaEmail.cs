/*
 * Finds every document tied to the current document's email and shows them in a new modal viewer.
 * The search queries each visible category in turn and collects the matches. Helpers in this part
 * get a local path to the current document's file, extracting the original file from a signed copy
 * when needed. Another bulk-updates the FE notification attributes of the listed documents in the
 * category chosen in cmbCambiaCategoria, after the user confirms. A further check compares file
 * extensions for revisions, and the dispose methods release docCorrente and the user controls; the
 * methods share the form fields docCorrente, listaDocumenti, bRicercaMultipla and
 * listaDocumentiByRicercaMultipla.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie.ArchiviazioneSostitutiva;
using TelerikWinFormGriglie.Fascicoli;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {

        #region 🛠️ Private Methods

        /// <summary>
        /// Returns silently when there is no current document or its "ID email" value is missing or
        /// empty; otherwise it runs one query per visible category and opens a viewer with every
        /// hit, or shows NESSUN_DOCUMENTO_TROVATO.
        /// </summary>
        private void FiltroDocumentiStessaEmail()
        {
            if (docCorrente == null)
                return;

            // Takes the first attribute whose category name is exactly "ID email" (case-sensitive
            // Equals); the null check below covers documents without that attribute.
            Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento vCaNomeFileOriginale = docCorrente.ValoriCorpo.Find(
                    delegate(Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento d)
                    {
                        return d.CorpoCat.Nome.Equals("ID email");
                    });

            if (vCaNomeFileOriginale == null)
                return;

            if(string.IsNullOrEmpty(vCaNomeFileOriginale.Valore))
                return;

            string idMail = vCaNomeFileOriginale.Valore;
            // Stays empty when "ID email origine" is missing or empty, and
            // FiltroStessaEmailCategoria then adds no third filter; unlike idMail, this value is
            // trimmed.
            string idMailPrincipale = "";
            Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento vCaNomeFileOriginaleOrigine = docCorrente.ValoriCorpo.Find(
                    delegate(Lanveren.BusinessObject.GestoreFramework.ValoriCorpoDocumento d)
                    {
                        return d.CorpoCat.Nome.Equals("ID email origine");
                    });

            if (vCaNomeFileOriginaleOrigine != null)
            {
                if (!string.IsNullOrEmpty(vCaNomeFileOriginaleOrigine.Valore))
                {
                    idMailPrincipale = vCaNomeFileOriginaleOrigine.Valore.Trim();
                }
            }

            // Set before the category loop, because each category costs a separate query; both
            // result branches clear it before any dialog or message appears.
            Application.UseWaitCursor = true;

            List<Documento> listaDocs = new List<Documento>();

            // The multi-search list is cleared first and only recreated when some category returns
            // hits, so it stays null when nothing matches.
            bRicercaMultipla = true;
            listaDocumentiByRicercaMultipla = null;
            List<TestaCategoria> listCategorie = Lanveren.BusinessObject.GestoreFramework.ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false);
            for (int i = 0; i < listCategorie.Count; i++)
            {
                List<int> listaDocsLocal = new List<int>();
                // A null result (base filter unavailable) and an empty list both leave the
                // category out.
                listaDocsLocal = FiltroStessaEmailCategoria(listCategorie[i].Codice.Value, idMail, idMailPrincipale);
                if (listaDocsLocal != null && listaDocsLocal.Count > 0)
                {
                    if (listaDocumentiByRicercaMultipla == null)
                        listaDocumentiByRicercaMultipla = new List<Documento>();

                    for (int j = 0; j < listaDocsLocal.Count; j++)
                    {
                        // Each hit carries only its category and document id, and the same
                        // instance goes into both the shared list and the local one.
                        Documento doc = new Documento();
                        doc.idCategoria = listCategorie[i].Codice.Value;
                        doc.idDocumento = listaDocsLocal[j];
                        listaDocumentiByRicercaMultipla.Add(doc);
                        listaDocs.Add(doc);
                    }
                }
            }

            if (listaDocs != null && listaDocs.Count > 0)
            {
                // Groups ids by category, e.g. hits (cat 5, doc 10), (cat 5, doc 11), (cat 7, doc
                // 3) give {5: [10, 11], 7: [3]}.
                Dictionary<int, List<int>> dicID = new Dictionary<int, List<int>>();
                foreach (Documento d in listaDocs)
                {
                    if (!dicID.ContainsKey(d.idCategoria))
                        dicID.Add(d.idCategoria, new List<int>());
                    dicID[d.idCategoria].Add(d.idDocumento);
                }

                // Apro la videata con solo i documenti trovati
                frm_Visualizzatore frm = new frm_Visualizzatore(dicID, true);
                
                frm.WindowState = FormWindowState.Normal;
                frm.StartPosition = FormStartPosition.CenterParent;
                Application.UseWaitCursor = false;
                // ShowDialog blocks until the child viewer closes, and only then is it disposed;
                // the wait cursor is cleared beforehand so the dialog does not open under it.
                frm.ShowDialog();
                frm.Dispose();
            }
            else
            {
                // Nessun documento trovato
                Application.UseWaitCursor = false;
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_TROVATO, enumErrorType.INFORMAZIONE);
                // Only the no-results path resets bRicercaMultipla; after a successful search it
                // stays true.
                bRicercaMultipla = false;
            }
            Application.UseWaitCursor = false;
        }

        /// <summary>
        /// Joins the filters with " OR ", so a document matches when its "ID email" equals the id,
        /// its "ID email origine" equals the id, or its "ID email" equals the principal id. For
        /// example, id X with origin P matches documents with ID email X, origin X, or ID email P.
        /// Returns null when GetFiltroBase fails.
        /// </summary>
        private List<int> FiltroStessaEmailCategoria(int CodiceCategoria, string valoreIdMail, string valoreIdMailPrincipale)
        {
            List<int> listaDocs = new List<int>();
            try
            {
                List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();

                Lanveren.BusinessObject.GestoreFramework.ClsCategoria cat = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(this);
                
                cat.ValorizzaClasseCategoriaByCodice(CodiceCategoria);

                List<ClsFiltroGenerico> listaFiltriBase = new List<ClsFiltroGenerico>();

                // A false result from GetFiltroBase makes the whole category be skipped through a
                // null return.
                if (!GetFiltroBase(CodiceCategoria, listaFiltriBase))
                    return null;


                ClsFiltroGenerico filtroIDMail = new ClsFiltroGenerico();
                filtroIDMail.NomeFiltro = "ID email";
                filtroIDMail.Operatore = "=";
                filtroIDMail.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroIDMail.Valore = valoreIdMail;
                listaFiltri.Add(filtroIDMail);


                ClsFiltroGenerico filtroIDMailOrigine = new ClsFiltroGenerico();
                filtroIDMailOrigine.NomeFiltro = "ID email origine";
                filtroIDMailOrigine.Operatore = "=";
                filtroIDMailOrigine.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtroIDMailOrigine.Valore = valoreIdMail;
                listaFiltri.Add(filtroIDMailOrigine);

                // The third filter is added only when the caller found an origin id, so with an
                // empty principal only two filters are ORed.
                if (!string.IsNullOrEmpty(valoreIdMailPrincipale))
                {
                    ClsFiltroGenerico filtroIDMailPrincipale = new ClsFiltroGenerico();
                    filtroIDMailPrincipale.NomeFiltro = "ID email";
                    filtroIDMailPrincipale.Operatore = "=";
                    filtroIDMailPrincipale.Tipo = Tipo.GetTipoGenericByLettera("A");
                    filtroIDMailPrincipale.Valore = valoreIdMailPrincipale;
                    listaFiltri.Add(filtroIDMailPrincipale);
                }

                // Turned off only for the query and restored in finally, so the flag is back to
                // true even when GetListaDocumenti throws and the outer catch reports
                // ERRORE_RECUPERO_DATI.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.VisualizzaMessaggio = false;
                try
                {
                    listaDocs = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetListaDocumenti(CodiceCategoria, listaFiltri, " OR ");
                }
                finally
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.VisualizzaMessaggio = true;
                }
            }
            catch (Exception)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ERRORE_RECUPERO_DATI, enumErrorType.INFORMAZIONE);
            }
            // After an exception this is still the empty list created at the start, so the caller
            // sees the category as having no hits.
            return listaDocs;
        }
        
        /// <summary>
        /// Writes a local path for docCorrente into the ref argument and reports whether a usable
        /// path was obtained. A new document (no id or id 0) uses the download path, falling back
        /// to PathCompletoFile; an existing one is downloaded first. docCorrente must not be null,
        /// as it is dereferenced at once.
        /// </summary>
        private bool GetFileXmlImportSerializzabile(ref string fileXmlImportSerializzabile)
        {
            fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload;

            // Mi occupo di ottenere il riferimento al file da salvare
            if (docCorrente.IdDocumento == null || docCorrente.IdDocumento.Value == 0)
            {
                if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                    fileXmlImportSerializzabile = docCorrente.PathCompletoFile;
            }
            else
            {
                //doc esistente
                docCorrente.DowloadFile();
                // The download path is read again after DowloadFile has run, replacing the value
                // taken at the start.
                fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload; // Ottengo il riferimento al documento da salvare
            }

            string estensioneF = "";
            // The comparison below is exact, so only the lowercase extensions ".p7m" and ".tsd"
            // take the extraction branch.
            ClsGestoreFiles.TrovaEstensione(fileXmlImportSerializzabile, out estensioneF);

            // Se il documento è firmato, viene estratto il file originario e successivamente elaborato
            if (estensioneF.Equals(".p7m") || estensioneF.Equals(".tsd"))
            {
                ClsSecurity cs = new ClsSecurity(this);
                // The same variable is both the input and the out value, so on success it points
                // to the extracted original file; an empty result is reported as
                // ERRORE_COPIA_FILE.
                if (Lanveren.BusinessObject.GestoreFramework.ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(fileXmlImportSerializzabile, out fileXmlImportSerializzabile, estensioneF, false, false))
                {
                    if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ERRORE_COPIA_FILE, enumErrorType.ERRORE);
                        return false;
                    }
                }
                else
                {
                    // A failed extraction is reported as NON_CAMBIARE_ESTENSIONE and stops
                    // processing.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NON_CAMBIARE_ESTENSIONE, enumErrorType.ERRORE);
                    return false;
                }

            }

            if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                return false;

            return true;
        }

        /// <summary>
        /// Runs a chain of checks, each showing a message and returning: documents present, a
        /// category selected, the user allowed to see it, and at least one listed document in it.
        /// Only after a yes confirmation does it run the bulk update. Any exception is shown
        /// together with the method name.
        /// </summary>
        private void AggiornaAttributiFENotifichePassive()
        {
            try
            {
                if (listaDocumenti == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_SELEZIONATO, enumErrorType.INFORMAZIONE);
                    return;
                }
                if (listaDocumenti.Count == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_SELEZIONATO, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (cmbCambiaCategoria.SelectedValue == null || cmbCambiaCategoria.SelectedIndex == -1)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.SEL_NEW_TEST_OBBLIGATORIA, enumErrorType.ERRORE);
                    return;
                }
                string codCategoriaString = cmbCambiaCategoria.SelectedValue.ToString();
                int codCategoria = 0;
                // A value that does not parse leaves codCategoria at 0, and that value goes
                // straight into the visibility check.
                int.TryParse(codCategoriaString, out codCategoria);
                // Asking for visible headers filtered on codCategoria returns an empty list when
                // the user cannot see that category, which blocks the update.
                if (Lanveren.BusinessObject.GestoreFramework.ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true, codCategoria).Count == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_PERMESSO_UTENTE, enumErrorType.ERRORE);
                    return;
                }

                string messaggio = "";

                List<Documento> listaDocumentiPerCategoria = new List<Documento>();
                // Only listed documents of the chosen category are updated, e.g. 3 in category 12
                // and 2 in category 4 with 12 selected gives 3, the count shown in the
                // confirmation.
                listaDocumentiPerCategoria = listaDocumenti.FindAll(delegate (Documento x) { return x.idCategoria == codCategoria; });
                if (listaDocumentiPerCategoria == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_SELEZIONATO, enumErrorType.INFORMAZIONE);
                    return;
                }

                if (listaDocumentiPerCategoria.Count == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.NESSUN_DOCUMENTO_SELEZIONATO, enumErrorType.INFORMAZIONE);
                    return;
                }

                // Only DialogNo aborts; any other answer goes ahead with the update.
                if (Lanveren.BusinessObject.Utilities.ClsMessaggioCustom.showOptionSiNo(enumErrore.MSG_AGGIORNAMENTO_ATTR_FE_NOTIFICHE_PASSIVE, listaDocumentiPerCategoria.Count.ToString()) == DialogResultBF.DialogNo)
                {
                    return;
                }

                // Aggiorna gli attributi specifici della categoria FE Notifiche Passive
                if (Lanveren.BusinessObject.GestoreFramework.ClsDocumento.AggiornaAttributiFENotifichePassive(listaDocumentiPerCategoria, ref messaggio))
                {
                    // Success is reported through GestException with the completion code.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.AGGIORNAMENTO_ATTR_FE_NOTIFICHE_COMPLETATO, enumErrorType.ERRORE);
                }
                else
                {
                    // messaggio, filled by the update call through ref, is passed on as detail of
                    // the error.
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.ERRORE_AGGIORNAMENTO_ATTR_FE_NOTIFICHE, enumErrorType.ERRORE, messaggio);
                }
            }
            catch (Exception e)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "AggiornaAttributiFENotifichePassive");
            }
        }

        /// <summary>
        /// Holds the name and path of a source file, and in Tipo whether it is a local file or kept
        /// in memory; it is marked Serializable so instances can be serialized.
        /// </summary>
        [Serializable]
        protected class ClsTipoFileCartellaSorgente
        {
            public EnumTipoFileCartellaSorgente Tipo { get; set; }

            public string NomeFile { get; set; }

            public string Percorso { get; set; }
        }
        /// <summary>
        /// The explicit values start at 1, so a default (zero) value of this enum matches no named
        /// member.
        /// </summary>
        protected enum EnumTipoFileCartellaSorgente { FILE_LOCALE = 1, MEMORIA = 2 };

        /// <summary>
        /// The check applies only to an existing document (IdDocumento &gt; 0) that manages
        /// revisions; otherwise it passes. Extensions are compared case-insensitively, e.g. "a.PDF"
        /// vs "b.pdf" passes, while "a.pdf" vs "b.docx" shows FILE_DIVERSE_ESTENSIONE with the
        /// origin extension and returns false.
        /// </summary>
        private bool VerificaCongruEstensioneFileRevisioni(string percorsoFileOrigine, string percorsoFileDestinazione)
        {
            // The finally block restores the default cursor on every exit, including the early
            // false return.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (docCorrente != null)
                {
                    // A null IdDocumento makes the lifted comparison false, so new documents skip
                    // the check.
                    if (docCorrente.IdDocumento > 0 && docCorrente.GestisciRevisioni)
                    {
                        bool soloEstensioneApiceBasso = false;
                        // Both paths use the same soloEstensioneApiceBasso setting, so their
                        // extensions are computed the same way.
                        ClsGestoreFiles.TrovaEstensione(percorsoFileOrigine, out string estensioneF, soloEstensioneApiceBasso);
                        ClsGestoreFiles.TrovaEstensione(percorsoFileDestinazione, out string estensioneMigliore, soloEstensioneApiceBasso);
                        // With ?. a null extension compares as null, so two null extensions count
                        // as equal and the check passes.
                        if (estensioneF?.ToUpper() != estensioneMigliore?.ToUpper())
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.FILE_DIVERSE_ESTENSIONE, enumErrorType.ERRORE, estensioneF);
                            return false;
                        }                            
                    }                        
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VerificaCongruEstensioneFileRevisioni");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return true;
        }
        #endregion

        #region 🗑️ Dispose Methods
        /// <summary>
        /// Disposes docCorrente and sets it to null, so later code sees no current document. It
        /// then disposes the user controls, which stay referenced, before base disposal and
        /// GC.SuppressFinalize.
        /// </summary>
        public void Dispose()
        {
            if (docCorrente != null)
            {
                docCorrente.Dispose();
                docCorrente = null;
            }
            if (ucVisualizzatore != null)
            {
                ucVisualizzatore.Dispose();
            }
            if (ucAttributiDocumento != null)
            {
                ucAttributiDocumento.Dispose();
            }
            if (ucFascicoli != null)
            {
                ucFascicoli.Dispose();
            }
            if (ucLotti != null)
            {
                ucLotti.Dispose();
            }
            base.Dispose();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Only forwards to the base class; no extra closing logic is added here.
        /// </summary>
        protected override void OnClosing(System.ComponentModel.CancelEventArgs e)
        {
            base.OnClosing(e);
        }

        /// <summary>
        /// Disposes the designer components container only on managed disposal;
        /// base.Dispose(disposing) runs in every case.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
