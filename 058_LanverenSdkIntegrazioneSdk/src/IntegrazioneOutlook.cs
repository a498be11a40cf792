/*
 * Archives the files saved from an Outlook message into document categories, using either a
 * category's defaults or business object keys, and checks whether a message was already archived.
 * The object-based methods first resolve the current company and login to their business
 * counterparts and build save keys with clsKeyBusSalvataggio. They then walk every file in a
 * folder named after the message id, by default under LOG_EMAIL in the application path, and save
 * one document per file. When not automatic, a viewer form is opened instead so the user can index
 * the files. While saving, the shared ClsException.TipoMessaggio is switched to LOG and then put
 * back, and results come back as report strings plus error text in ref or out parameters.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using TelerikWinFormGriglie;
using System.Windows.Forms;
using static Lanveren.BusinessObject.Utilities.Utility.ClsParametriPersonalizzazioni;
using File = System.IO.File;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public static class IntegrazioneOutlook
    {

        /// <summary>
        /// Returns true when the message identified by objOut.IdMsgOutlook already has documents in
        /// the category chosen for tipoArchiviazione, and appends to riferimentoBusiness the
        /// non-system fields of each document's principal save info. NomeCategoria receives the
        /// category name once a category with records is found. Returns false when no category
        /// resolves, the category has no records, or no document matches the company and email id.
        /// </summary>
        public static bool OUTLOOK_ChekEsistenzafile(string NomeFile, string tipoArchiviazione, ClsOutlook objOut, ref string NomeCategoria, ref string riferimentoBusiness)
        {

            NomeFile = Path.GetFileName(NomeFile);

            int iIdCategoria = 0;
            // An empty archiving type means the plain mail default category for objOut.Tipo;
            // otherwise the first business default configured for that object type and mail type
            // is used. If either lookup leaves the category at 0, the method returns false.
            if (tipoArchiviazione == "")
            {
                int? codc = ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOut.Tipo);
                if (codc != null)
                {
                    iIdCategoria = codc.Value;
                }
            }
            else
            {
                var listaDefault = ClsOutlook_Business_Default.GetDefaultBusinessForOggettoTipo(tipoArchiviazione, objOut.Tipo);
                if (listaDefault != null && listaDefault.Count > 0)
                {
                    iIdCategoria = listaDefault[0].Codicecategoria;
                }
            }

            if (iIdCategoria > 0)
            {
                // A category with no records at all is rejected before any document search runs.
                if (!ClsDocumento.ControlloEsistenzaRecordInCategoria(iIdCategoria, false))
                {
                    return false;
                }

                NomeCategoria = ClsCategoria.TrovaNomeCategoria(iIdCategoria);

                // Documents are matched on both the current company code and the Outlook message
                // id, so the same message archived under another company does not count.
                var ListaFiltri = new List<ClsFiltroGenerico>();
                var filterGen = new ClsFiltroGenerico()
                {
                    NomeFiltro = "CodiceDitta",
                    Operatore = "=",
                    Valore = ClsFramework.CodiceDitta,
                    Tipo = Tipo.GetTipoGenericByLettera("A")
                };
                ListaFiltri.Add(filterGen);

                var filterGen1 = new ClsFiltroGenerico()
                {
                    NomeFiltro = "ID email",
                    Operatore = "=",
                    Valore = objOut.IdMsgOutlook,
                    Tipo = Tipo.GetTipoGenericByLettera("A")
                };
                ListaFiltri.Add(filterGen1);

                List<int> result = ClsDocumento.GetListaDocumenti(iIdCategoria, ListaFiltri);
                if (result != null && result.Count > 0)
                {
                    foreach (int id in result)
                    {
                        var objDoc = ClsDocumento.GetDocumentoById(iIdCategoria, id);
                        if (objDoc.BusSalvataggio.ListaInfoSalvataggio != null)
                        {
                            foreach (var objInfoSalvataggio in objDoc.BusSalvataggio.ListaInfoSalvataggio)
                            {
                                // Only the first save info flagged as principal contributes; the
                                // break skips any later ones, and each document's block is closed
                                // by a dashed separator line.
                                if (objInfoSalvataggio.bPrincipale == true)
                                {

                                    // System bookkeeping fields are filtered out through
                                    // ChekCamposistemaBusSalvataggio, and each kept pair adds a
                                    // new line of the form key : 'value'.
                                    foreach (KeyValuePair<string, string> entry in objInfoSalvataggio.ListCampiValore)
                                    {
                                        if (!ChekCamposistemaBusSalvataggio(entry.Key))
                                        {
                                            riferimentoBusiness += Environment.NewLine + entry.Key + " : '" + entry.Value + "' ";
                                        }
                                    }
                                    riferimentoBusiness += Environment.NewLine + "-------------";
                                    break;
                                }
                            }
                        }

                    }
                    // The heading is prefixed only when some text was collected; text the caller
                    // passed in also counts, because the fields were appended to it.
                    if (!String.IsNullOrEmpty(riferimentoBusiness))
                    {
                        riferimentoBusiness = Environment.NewLine + " Riferimento Business:" + riferimentoBusiness;
                    }
                    // True as soon as at least one document matched, even when none of them had a
                    // principal save info.
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// True for the nine system field names of a save info, compared after trimming and
        /// lowering case. For example, ' CodiceCategoria ' becomes 'codicecategoria' and counts as
        /// a system field, while any other name returns false.
        /// </summary>
        private static bool ChekCamposistemaBusSalvataggio(string NomeCampo)
        {
            NomeCampo = NomeCampo.Trim().ToLower();

            switch (NomeCampo)
            {
                case "id":
                    return true;
                case "codicecategoria":
                    return true;
                case "chiaverecordcategoria":
                    return true;
                case "daarchiviazioneautomatica":
                    return true;
                case "codditt":
                    return true;
                case "daassociazionedifferita":
                    return true;
                case "aziendabusiness":
                    return true;
                case "daarchiviazioneconbarcode":
                    return true;
                case "principale":
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Archives every file in the message's folder as a new document of one category. When
        /// bAutomatico is false, it only opens the viewer form non-modally and returns at once with
        /// an empty Report.
        /// </summary>
        public static void OUTLOOK_IntegrazioneByCategorie(string Id_Msg, string PathOutlook, ClsOutlook objOutlook, bool bAutomatico, Dictionary<int, string> ElencoValoriCampi, int codiceCategoria, bool bForzaCategoria, out string Report)
        {
            string fileArchiviati = string.Empty;
            string fileNonArchiviati = string.Empty;

            Report = "";


            if (!bAutomatico)
            {
                var frmVisualizzatore = new frm_Visualizzatore(true, Id_Msg, PathOutlook, objOutlook, ElencoValoriCampi, codiceCategoria, bForzaCategoria);
                frmVisualizzatore.CC_Elimina = false;
                frmVisualizzatore.WindowState = FormWindowState.Normal;
                frmVisualizzatore.Show();
                return;
            }
            // The global message mode is saved here and restored in finally, so save errors are
            // logged instead of shown. The caller's mode also comes back after the early return or
            // an exception.
            var tipomsgold = ClsException.TipoMessaggio;
            try
            {
                string PathCompleto = "";

                // A missing PathOutlook folder falls back to LOG_EMAIL under the application path;
                // in both cases the message id names the subfolder holding the files.
                if (Directory.Exists(PathOutlook))
                {
                    PathCompleto = Path.Combine(PathOutlook, Id_Msg);
                }
                else
                {
                    PathCompleto = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                    PathCompleto = Path.Combine(PathCompleto, Id_Msg);
                }

                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.LOG;
                // Clearing the shared error list keeps messages from earlier runs out of this
                // one's log.
                ClsException.AzzeraListaMessaggiErrore();


                int iCodiceCategoriaArchiviazione = 0;
                // The passed category is used only when forcing is requested and the code is
                // non-zero; for example, bForzaCategoria true with codiceCategoria 0 still reads
                // the default for objOutlook.Tipo. Without a default, the error is reported and
                // nothing is archived.
                if (!bForzaCategoria || codiceCategoria == 0)
                {
                    var codc = ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOutlook.Tipo);
                    if (codc != null)
                    {
                        iCodiceCategoriaArchiviazione = codc.Value;
                    }
                    else
                    {

                        ClsException.GestException("Attenzione! Non è stata selezionata nessuna Categoria principale per il parametro della Posta in " + objOutlook.Tipo.ToLower(), enumErrorType.ERR, "OUTLOOK_IntegrazioneByCategorie");
                        return;
                    }
                }
                else
                {
                    iCodiceCategoriaArchiviazione = codiceCategoria;
                }

                string[] files = Directory.GetFiles(PathCompleto);
                for (int index = 0; index < files.Length; index++)
                {
                    string pathfull = files[index];
                    pathfull = Path.Combine(PathCompleto, pathfull);
                    // Id 0 asks for a new empty document of the chosen category for the current
                    // company, tied to the Outlook message object.
                    ClsDocumento objDoc = ClsDocumento.GetDocumentoById(iCodiceCategoriaArchiviazione, 0, ClsFramework.CodiceDitta, true, objOutlook, false);

                    objDoc.LoadStreamFromfile(pathfull, false);
                    objDoc.PathCompletoFile = pathfull;
                    objDoc.PathCompletoFileDowload = pathfull;

                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(pathfull);

                    objDoc.SetNomeFile(nomefile);
                    objDoc.MantieniFileOriginale = false;

                    string Messaggio = "";
                    // Fixed field values apply only when the document's category equals the
                    // codiceCategoria passed in. If the default category was used instead, for
                    // example default 5 while codiceCategoria is 7, ElencoValoriCampi is ignored.
                    // Messaggio from this call is not reported.
                    if (objDoc.IdCategoria.Value == codiceCategoria)
                    {
                        objDoc.AggiornaAttributiFissi(ElencoValoriCampi, out Messaggio);

                    }


                    // A failed save does not stop the loop; each file's name goes to either the
                    // archived or the non-archived list.
                    if (!objDoc.SalvaDocumento())
                    {
                        fileNonArchiviati += Environment.NewLine + ClsGestoreFiles.GetNomeFilesFromPath(files[index]);
                    }
                    else
                    {
                        fileArchiviati += Environment.NewLine + ClsGestoreFiles.GetNomeFilesFromPath(files[index]);
                    }
                }

                // Report stays empty when the folder held no files.
                if (!String.IsNullOrEmpty(fileArchiviati))
                {
                    Report = "File Archiviati: " + fileArchiviati;
                }

                if (!String.IsNullOrEmpty(fileNonArchiviati))
                {
                    Report = "File Non Archiviati: " + fileNonArchiviati;
                }


            }
            catch (Exception ex)
            {
                // Exceptions, such as a missing message folder raised by Directory.GetFiles, go to
                // GestException as a warning while the mode is still LOG. Report keeps whatever
                // was set before the exception.
                ClsException.GestException(ex.Message, enumErrorType.WRR, "OUTLOOK_IntegrazioneByCategorie");
            }
            finally
            {
                ClsException.TipoMessaggio = tipomsgold;
            }


        }

        /// <summary>
        /// Builds save keys for an order (tipork R) or a CRM offer (tipork !) and indexes every
        /// file of the message folder with them. Returns false only when the company or user has no
        /// business mapping, key creation fails, or an exception occurs. Failed files are listed in
        /// ReportArchiviazione while the method still returns true.
        /// </summary>
        public static bool OUTLOOK_IntegrazioneByOggetto_GARDENIA(string Id_Msg, string tipork, int anno, string serie, int numero, int versione, ref string err, ref string ReportArchiviazione)
        {
            try
            {
                int idNaturaOrdine = 0;
                string Azienda = "";
                string Ditta = "";
                // The current company must map to a business company and ditta, and the login to a
                // business user, before any keys can be built.
                ClsBusDitte objDitteBusiness = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
                if (objDitteBusiness == null)
                {
                    err = $"La ditta corrente: ' {ClsFramework.CodiceDitta}' non risulta associata a nessuna ditta di business. ";
                    return false;
                }
                Azienda = objDitteBusiness.AziendaBusiness;
                Ditta = objDitteBusiness.DittaBusiness;

                ClsBusUtenti objutente = ClsBusUtenti.GetByUtenteBed(ClsFramework.Login);
                if (objutente == null)
                {
                    err = $"Utente: '{ClsFramework.Login}' non associato a nessun utente di business. ";
                    return false;
                }

                ClsBusSalvataggio objSDK = new ClsBusSalvataggio();

                // Any other tipork builds no keys, so objSDK stays a new empty object and
                // idNaturaOrdine stays 0.
                if (tipork == "R")
                {
                    if (!clsKeyBusSalvataggio.Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(Azienda, Ditta, objutente.UtenteBusiness, anno, serie, numero, ref objSDK, ref err))
                    {
                        return false;
                    }

                    string Valore = "";
                    // The nature id comes from a per-company, per-login parameter. A missing
                    // parameter or a non-numeric value leaves it 0, since int.TryParse writes 0 on
                    // failure.
                    if (ClsElencoParametriValori.GetValore(Paramtri.IdNaturaOrdine, ClsFramework.CodiceDitta, ClsFramework.Login, out Valore))
                    {
                        int.TryParse(Valore, out idNaturaOrdine);
                    }
                }


                if (tipork == "!")
                {
                    if (!clsKeyBusSalvataggio.CRM_Offerte_CreazioneChiaviSalvataggio(Azienda, Ditta, objutente.UtenteBusiness, anno, serie, numero, versione, ref objSDK, ref err))
                    {
                        return false;
                    }

                    string Valore = "";
                    // Offers read their nature id from IdNaturaOfferta into the same variable used
                    // for orders.
                    if (ClsElencoParametriValori.GetValore(Paramtri.IdNaturaOfferta, ClsFramework.CodiceDitta, ClsFramework.Login, out Valore))
                    {
                        int.TryParse(Valore, out idNaturaOrdine);
                    }
                }

                // This method always reads from LOG_EMAIL under the application path, with no
                // custom folder check. A missing folder throws, and the catch turns that into err.
                string pathCompleto = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                pathCompleto = Path.Combine(pathCompleto, Id_Msg);

                ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
                string FileErrati = "";
                string FileArchiviati = "";
                string Messaggio = "";
                string[] files = Directory.GetFiles(pathCompleto);
                for (int index = 0; index < files.Length; index++)
                {
                    string pathfull = files[index];
                    pathfull = Path.Combine(pathCompleto, pathfull);
                    Messaggio = "";
                    // Each file is indexed on its own with the same keys and nature id. Failures
                    // record the full path and the message returned by the SDK, while successes
                    // record only the file name.
                    if (sdk.SDKIndicizzazioneAutomatica(objSDK, pathfull, false, idNaturaOrdine, out Messaggio))
                    {
                        FileArchiviati += Path.GetFileName(files[index]) + Environment.NewLine;
                    }
                    else
                    {
                        FileErrati += files[index] + " ERR:" + Messaggio + Environment.NewLine;
                    }

                }

                // The non-archived section is written first and the archived section is appended
                // after it, so a run with one failure and one success shows both blocks in that
                // order.
                ReportArchiviazione = "";
                if (!String.IsNullOrEmpty(FileErrati))
                {
                    ReportArchiviazione = "File Non Archiviati" + Environment.NewLine + FileErrati;
                }

                if (!String.IsNullOrEmpty(FileArchiviati))
                {
                    ReportArchiviazione += "File Archiviati:" + Environment.NewLine + FileArchiviati;
                }

                return true;

            }
            catch (Exception ex)
            {
                err = $"Errore nell'elaborazione dell' integrazione tra Outlook e gli oggetti di Business. ERR: '{ex.Message}'";
                return false;
            }
        }

        /// <summary>
        /// Chooses the category and runs the base indexing to obtain a document with its save info.
        /// It then either saves every file of the message folder automatically or opens the viewer
        /// modally for manual indexing. Returns false when no business default category exists or
        /// any automatic save fails; the viewer path returns true.
        /// </summary>
        private static bool SDKIndicizzazioneFromOutLook(ClsBusSalvataggio busSalvataggioSDK, string Id_Msg, string PathBaseDir,
            ClsOutlook objOutlook, bool bAutomatico, Dictionary<int, string> ElencoValoriCampi, int codiceCategoria, bool bForzaCategoria, out string MsgError, out string FileArchiviati, out string FileNonArchiviati)
        {
            FileArchiviati = "";
            FileNonArchiviati = "";

            ClsDocumento objDoc = new ClsDocumento(); //Creo il documento vuoto
            ClsIntegrazioneSdk objintegrazione = new ClsIntegrazioneSdk();
            int iCodiceCategoria = codiceCategoria;
            // Without forcing, the first default category configured for the object code and mail
            // type replaces codiceCategoria. A null list and an empty list both fail with the same
            // message.
            if (!bForzaCategoria)
            {
                var lista = ClsOutlook_Business_Default.GetDefaultBusinessForOggettoTipo(busSalvataggioSDK.CodiceOggetto, objOutlook.Tipo);
                if (lista == null)
                {
                    MsgError = "Nessuna categoria impostata per l'oggetto : '" + busSalvataggioSDK.CodiceOggetto + "'";
                    return false;
                }
                if (lista.Count == 0)
                {
                    MsgError = "Nessuna categoria impostata per l'oggetto : '" + busSalvataggioSDK.CodiceOggetto + "'";
                    return false;
                }
                iCodiceCategoria = lista[0].Codicecategoria; // Prendo la prima Categoria.
            }



            //Eseguo l'indicizzazione
            objintegrazione.IndicizzazioneBase(busSalvataggioSDK, false, false, true, out objDoc, out MsgError);


            // bretrun starts true and only a failed automatic save turns it false. Any text
            // IndicizzazioneBase placed in MsgError stays ahead of the save errors.
            bool bretrun = true;

            //Se ho scelto l'integrazione automatica le imposto i campi e le salvo in automaticamente
            if (bAutomatico)
            {
                // Files are read from the Id_Msg subfolder of PathBaseDir, which the caller has
                // already resolved.
                string PathCompleto = PathBaseDir;

                PathCompleto = Path.Combine(PathCompleto, Id_Msg);

                string[] files = Directory.GetFiles(PathCompleto);
                for (int index = 0; index < files.Length; index++)
                {
                    string pathfull = files[index];
                    pathfull = Path.Combine(PathCompleto, pathfull);
                    ClsDocumento objDocVuoto = ClsDocumento.GetDocumentoById(iCodiceCategoria, 0, ClsFramework.CodiceDitta, true, objOutlook, false);

                    // Each new document takes the save info produced by the base indexing, so
                    // every file of the message is linked to the same business keys. Mapped
                    // attributes are set from it before the file stream is loaded.
                    objDocVuoto.BusSalvataggio = objDoc.BusSalvataggio;

                    string mesaggio = "";
                    objDocVuoto.AggiornaAtributiDaMappatura(out mesaggio);
                    // As in the category path, fixed field values apply only when the document's
                    // category equals the codiceCategoria passed in.
                    if (objDocVuoto.IdCategoria.Value == codiceCategoria)
                    {
                        objDocVuoto.AggiornaAttributiFissi(ElencoValoriCampi, out mesaggio);
                    }

                    objDocVuoto.LoadStreamFromfile(pathfull, false);
                    objDocVuoto.PathCompletoFile = pathfull;
                    objDocVuoto.PathCompletoFileDowload = pathfull;

                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(pathfull);
                    objDocVuoto.SetNomeFile(nomefile);
                    objDocVuoto.MantieniFileOriginale = false;


                    // For each file, the message mode is switched to LOG and the error list is
                    // cleared. After a failed save, GetListaMessaggiErrore therefore returns only
                    // that file's errors, which are appended one per line to MsgError. The
                    // previous mode is put back after each file.
                    ClsStrutture.enumMessaggeType tipomsgold = ClsException.TipoMessaggio;
                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.LOG;
                    ClsException.AzzeraListaMessaggiErrore();
                    if (!objDocVuoto.SalvaDocumento())
                    {
                        var lst = ClsException.GetListaMessaggiErrore();
                        foreach (ClsErrore error in lst)
                        {
                            MsgError += error.Descrizione + Environment.NewLine;
                        }
                        bretrun = false;
                        FileNonArchiviati += files[index];
                    }
                    else
                    {
                        FileArchiviati += files[index];
                    }
                    ClsException.TipoMessaggio = tipomsgold;

                }
            }
            else
            {
                //mostro il visualizzatore dove devo indicizzare i campi.
                objDoc.objOutlook = objOutlook;
                // The manual path hands the indexed document, the resolved category and the
                // caller's codiceCategoria to the viewer. ShowDialog blocks until the user closes
                // it; the form is then closed and disposed.
                frm_Visualizzatore frmVisualizzatore = new frm_Visualizzatore(objDoc, true, Id_Msg, PathBaseDir, true, objOutlook, iCodiceCategoria, ElencoValoriCampi, codiceCategoria);
                frmVisualizzatore.CC_Elimina = false;
                frmVisualizzatore.WindowState = FormWindowState.Normal;
                frmVisualizzatore.ShowDialog();
                frmVisualizzatore.Close();
                frmVisualizzatore.Dispose();

            }

            return bretrun;
        }

        /// <summary>
        /// Funzione generica per l'indicizzazione tramite oggetti di business
        /// </summary>
        /// <param name="Id_Msg"></param>
        /// <param name="PathOutlook"></param>
        /// <param name="CodiceOggetto"></param>
        /// <param name="ElencoChiaviBusSalvataggio"></param>
        /// <param name="objOutlook"></param>
        /// <param name="bAutomatico"></param>
        /// <param name="ElencoCampi"></param>
        /// <param name="codiceCatgeoria"></param>
        /// <param name="bForzaCategoria"></param>
        /// <param name="busSalvataggioObj"></param>
        /// <param name="err"></param>
        /// <param name="ReportArchiviazione"></param>
        /// <returns></returns>
        public static bool OUTLOOK_IntegrazioneByOggetto(string Id_Msg, string PathOutlook, string CodiceOggetto, Dictionary<string, string> ElencoChiaviBusSalvataggio, ClsOutlook objOutlook, bool bAutomatico, Dictionary<int, string> ElencoCampi, int codiceCatgeoria, bool bForzaCategoria, ClsBusSalvataggio busSalvataggioObj, ref string err, ref string ReportArchiviazione)
        {


            // Both key paths end in SDKIndicizzazioneFromOutLook. Any exception, including one
            // from the key builders or file access, is returned as err with false.
            try
            {

                string Azienda = "";
                string ditta = "";
                ClsBusUtenti objutenteBusiness;
                // The current company and user must have business mappings; otherwise err is set
                // and nothing is archived.
                if (!ChekParametriIniziali(ref err, out Azienda, out ditta, out objutenteBusiness))
                {
                    return false;
                }

                ClsBusSalvataggio objsdk = new ClsBusSalvataggio();

                bool trovato = false;

                // With the Gardenia customisation active, ORDINI and CRM_OFFERTE (compared trimmed
                // and upper-cased) build their keys from the td_ entries of
                // ElencoChiaviBusSalvataggio. Any other object code, or no customisation, falls
                // through to the generic key creation below.
                if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
                {
                    if (CodiceOggetto.Trim().ToUpper() == "CRM_OFFERTE" || CodiceOggetto.Trim().ToUpper() == "ORDINI")
                    {
                        string tipork = "";
                        int anno = 0;
                        string serie = "";
                        int numord = 0;
                        int vers = 0;

                        // Missing entries keep their defaults of empty text or 0, and a
                        // non-numeric year, number or version also becomes 0 through int.TryParse.
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_tipork"))
                        {
                            tipork = ElencoChiaviBusSalvataggio["td_tipork"];
                        }

                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_anno"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_anno"], out anno);
                        }

                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_serie"))
                        {
                            serie = ElencoChiaviBusSalvataggio["td_serie"];
                        }

                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_numord"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_numord"], out numord);
                        }

                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_vers"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_vers"], out vers);
                        }

                        if (CodiceOggetto.Trim().ToUpper() == "ORDINI")
                        {
                            // Order keys include tipork, while offer keys include the version
                            // instead.
                            if (!clsKeyBusSalvataggio.Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(Azienda, ditta, objutenteBusiness.UtenteBusiness, tipork, anno, serie, numord, ref objsdk, ref err))
                            {
                                return false;
                            }

                            trovato = true;
                        }



                        if (CodiceOggetto.Trim().ToUpper() == "CRM_OFFERTE")
                        {
                            if (!clsKeyBusSalvataggio.CRM_Offerte_CreazioneChiaviSalvataggio(Azienda, ditta, objutenteBusiness.UtenteBusiness, anno, serie, numord, vers, ref objsdk, ref err))
                            {
                                return false;
                            }

                            trovato = true;
                        }

                    }
                }

                if (!trovato) //Non è personalizzazione Gardenia
                {

                    // Recipients are split on ';' and passed, together with the sender, to the key
                    // creation.
                    List<string> _toEmailAddress = objOutlook.Destinatario.Split(';').ToList();

                    bool hasVal = false;

                    Dictionary<string, string> dict = new Dictionary<string, string>();

                    // The loop does not stop at the first principal info, so when several are
                    // flagged the last one's field values are used. hasVal records that one was
                    // found.
                    if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                    {
                        foreach (var objInfo in busSalvataggioObj.ListaInfoSalvataggio)
                        {
                            if (objInfo.bPrincipale)
                            {
                                hasVal = true;
                                dict = objInfo.ListCampiValore;
                            }
                        }
                    }

                    // The negated hasVal is passed, so the key builder gets true only when
                    // busSalvataggioObj offered no principal field values.
                    if (!clsKeyBusSalvataggio.CreazioneChiaviSalvataggio(Azienda, ditta, objutenteBusiness.UtenteBusiness, CodiceOggetto,
                                                                ElencoChiaviBusSalvataggio, !hasVal, dict, ref objsdk, _toEmailAddress, objOutlook.Mittente, ref err))
                    {
                        return false;
                    }


                    // After the keys are built, every save info of busSalvataggioObj, principal or
                    // not, is also added to the new object's list.
                    if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                    {
                        foreach (var objinfoobj in busSalvataggioObj.ListaInfoSalvataggio)
                        {
                            objsdk.ListaInfoSalvataggio.Add(objinfoobj);
                        }

                    }
                }


                // The base folder is PathOutlook when it exists, else LOG_EMAIL under the
                // application path. The message id subfolder is appended inside
                // SDKIndicizzazioneFromOutLook.
                string PathCompleto = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");

                if (Directory.Exists(PathOutlook))
                {
                    PathCompleto = PathOutlook;
                }

                string MsgError = "";
                bool islog = false;
                string FileArchiviati = "";
                string FileNonArchiviati = "";
                if (SDKIndicizzazioneFromOutLook(objsdk, Id_Msg, PathCompleto, objOutlook, bAutomatico, ElencoCampi, codiceCatgeoria, bForzaCategoria, out MsgError, out FileArchiviati, out FileNonArchiviati))
                {
                    islog = true;
                }

                ReportArchiviazione = "";
                // The non-archived section is written only when MsgError has text, and the
                // archived section only when indexing succeeded in automatic mode. The method
                // returns true in either case, so callers must read ReportArchiviazione to see
                // failed files.
                if (!String.IsNullOrEmpty(MsgError))
                {
                    ReportArchiviazione = "File Non Archiviati: " + Environment.NewLine + FileNonArchiviati + Environment.NewLine + Environment.NewLine + MsgError;
                }

                if (islog & bAutomatico)
                {
                    ReportArchiviazione += "File Archiviati: " + Environment.NewLine + Environment.NewLine + FileArchiviati;
                }



                return true;

            }
            catch (Exception ex)
            {
                err = $"Errore nell'elaborazione dell' integrazione tra Outlook e gli oggetti di Business. ERR: '{ex.Message}'";
                return false;
            }

        }

        /// <summary>
        /// Validates the given object keys through clsKeyBusSalvataggio.ChekChiaviSalvataggio,
        /// using the business company, ditta, user and a fresh save object. Descrizione is cleared
        /// first, so a failed parameter check leaves it empty.
        /// </summary>
        public static bool OUTLOOK_VerificaOggetto(string CodiceOggetto, Dictionary<string, string> ElencoChiaviBusSalvataggio, ref string Descrizione, ref string errore)
        {
            Descrizione = "";
            string Azienda = "";
            string ditta = "";
            ClsBusUtenti objutenteBusiness;
            if (!ChekParametriIniziali(ref errore, out Azienda, out ditta, out objutenteBusiness))
            {
                return false;
            }

            ClsBusSalvataggio objsdk = new ClsBusSalvataggio();

            return clsKeyBusSalvataggio.ChekChiaviSalvataggio(Azienda, ditta, objutenteBusiness.UtenteBusiness, CodiceOggetto,
                                                                ElencoChiaviBusSalvataggio, ref objsdk, ref Descrizione, ref errore);
        }

        /// <summary>
        /// Resolves the current company to its business company and ditta, and the login to a
        /// business user, returning false with err set when either mapping is missing. The outs are
        /// given empty values first, so every return path leaves them assigned.
        /// </summary>
        private static bool ChekParametriIniziali(ref string err, out string codAzienda, out string codditt, out ClsBusUtenti u)
        {
            u = null;
            codAzienda = "";
            codditt = "";
            ClsBusDitte objDitteBusiness = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
            if (objDitteBusiness == null)
            {
                err = $"La ditta corrente: ' {ClsFramework.CodiceDitta}' non risulta associata a nessuna ditta di Business";
                return false;
            }

            codAzienda = objDitteBusiness.AziendaBusiness;
            codditt = objDitteBusiness.DittaBusiness;

            u = ClsBusUtenti.GetByUtenteBed(ClsFramework.Login);
            // The user found by login is reloaded by its business user code, so u ends as the
            // record from GetByUtenteBusiness. A null from either lookup fails the check.
            if (u != null)
            {
                u = ClsBusUtenti.GetByUtenteBusiness(u.UtenteBusiness);
            }
            if (u == null)
            {
                err = $"L'utente: '{ClsFramework.Login}' non è associato a nessun utente di Business";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Fetches business object data into dtDati through ClsFiltro.ZoomOggettoBusiness, limited
        /// by iTop and the given filters. The business user is resolved only as a check and is not
        /// passed on.
        /// </summary>
        public static bool OUTLOOK_ZoomOggettoBusienss(string CodiceOggetto, Dictionary<string, string> ElencoChiaviFiltri, int iTop
            , bool bStruttura, List<ClsFiltroGenerico> ElencoFiltriImpostati, ref DataTable dtDati, ref string errore)
        {
            string Azienda = "";
            string ditta = "";
            ClsBusUtenti objutenteBusiness;
            if (!ChekParametriIniziali(ref errore, out Azienda, out ditta, out objutenteBusiness))
            {
                return false;
            }

            ClsFiltro objFiltr = new ClsFiltro();
            return objFiltr.ZoomOggettoBusiness(Azienda, ditta, CodiceOggetto, ElencoChiaviFiltri, iTop, bStruttura, ElencoFiltriImpostati, ref dtDati, ref errore);
        }
    }
}
