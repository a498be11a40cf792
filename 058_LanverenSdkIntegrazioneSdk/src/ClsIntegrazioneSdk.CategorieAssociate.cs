/*
 * Updates, checks and looks up archived documents and their categories on behalf of the SDK,
 * starting from a ClsBusSalvataggio supplied by the caller. Most public methods follow the same
 * path: Login with the bus's user, company and DittaBUS value, SetBusSalvataggio to build the
 * internal ClsInfoBus, ControllaMappatura on a ClsDocumento that carries that bus, and then
 * category or document searches driven by the mapped bus. The series and register that the mapping
 * check or GetCategorieArchiviazione resolves are copied back onto the shared bus before
 * searching, so every later step sees the same values. Each method reports success as a bool and
 * puts its error text in an out or ref string. Document updates are saved one by one, so a failure
 * part way through leaves earlier documents already saved.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Linq;
using System.Data;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Effettuo l'aggigornamento dei record delle categorie (tabella categorie) 
        /// in base alle modifiche sulla riferimenti di modifica (Rif InpD, Rif ExpD ecc...)
        /// in quanto potrebbero essere effuettuate delle modifiche che influiscone sulla parte indice delle
        /// categorie creando problemi. 
        /// (utilizzata ad esempio in TOPFRONT durante il firma oppure alla chiusura degli invii Hyperion)
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKAggiornaRecordCategorieDaModificaRiferimenti(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // bResult starts true and is only changed by the mapping check, so a valid mapping
            // with no matching documents still returns true.
            bool bResult = true;
            MsgError = string.Empty;
            string User = busSalvataggioSDK.UtenteBUS;
            string IdPostazione = busSalvataggioSDK.DittaBUS;
            // objClsDoc only carries the mapped bus; ControllaMappatura may change its
            // BusSalvataggio, and the series and register are read back from it.
            ClsDocumento objClsDoc = new ClsDocumento(this);

            // A failed login returns false with MsgError left empty.
            if (Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
            {
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                objClsDoc.BusSalvataggio = busSalvataggio;
                // Unlike the other methods here, which call the overload with a single false flag,
                // this call passes true and false.
                bResult = objClsDoc.ControllaMappatura(objClsDoc.BusSalvataggio, true, false, out MsgError);
                if (bResult)
                {
                    // Copies the series and register resolved by the mapping check back onto the
                    // local bus, then assigns it again so objClsDoc and the search below use this
                    // same instance.
                    busSalvataggio.Serie = objClsDoc.BusSalvataggio.Serie;
                    busSalvataggio.Registro = objClsDoc.BusSalvataggio.Registro;
                    objClsDoc.BusSalvataggio = busSalvataggio;


                    // Keys are category ids and each value lists the document ids found in that
                    // category; false is passed as the only search argument.
                    Dictionary<int, List<int>> dicDocsCategorie = objClsDoc.BusSalvataggio.GetRicercaDocumenti(false);

                    foreach (KeyValuePair<int, List<int>> document in dicDocsCategorie)
                    {
                        foreach (int documentCode in document.Value)
                        {
                            // Each document is loaded by its category id (the key) and its
                            // document id.
                            ClsDocumento selFile = ClsDocumento.GetDocumentoById(document.Key, documentCode, false, false);

                            // The document's own bus is kept aside. The shared mapped bus is
                            // attached only while the attributes are recomputed, and the original
                            // is put back before SalvaDocumento, so the save uses the document's
                            // own bus with the recomputed attributes.
                            ClsInfoBus oClone = selFile.BusSalvataggio;
                            selFile.BusSalvataggio = objClsDoc.BusSalvataggio;
                            // Documents that are not the active version are skipped and do not
                            // count as failures.
                            if (selFile.VersioneAttiva)
                            {
                                // The first failure ends the whole method with false and the
                                // attribute message in MsgError; documents saved earlier in the
                                // loop stay saved.
                                if (!selFile.AggiornaAtributiDaMappatura(out MsgError))
                                    return false;

                                selFile.BusSalvataggio = oClone;

                                // This SalvaDocumento overload returns no message, so on failure
                                // MsgError keeps whatever the last attribute update left in it.
                                if (!selFile.SalvaDocumento())
                                    return false;
                            }
                        }
                    }
                    return bResult;
                }
                return bResult;
            }
            else
            {
                 bResult = false;
                 return bResult;
            }
        }

        /// <summary>
        /// 04-09-2023
        /// Aggiornamento massivo sul bus salvataggio doc
        /// usato per aggiornare arc aut riferimenti ctrl id doc
        /// in base ad una categoria passata da parametro
        /// </summary>
        /// <returns></returns>
        public static bool SDKAggiornamentoMassivoBusSalvataggioDoc(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg)
        {
            // Passes the two dictionaries straight to the static ClsInfoBus method. Going by their
            // names, filtriUpdate holds the values to write and filtriWhere selects the rows. No
            // login is done in this method.
            return ClsInfoBus.AggiornamentoMassivoBusSalvataggioDoc(filtriUpdate, filtriWhere, ref msg);
        }

        /// <summary>
        /// Effettuo l'inerimento nel bus salvataggio docs di nuovi campi del bus salvataggio della mappa
        /// </summary>
        /// <param name="filtriUpdate"></param>
        /// <param name="filtriWhere"></param>
        /// <param name="filtriInsert"></param>
        /// <param name="msg"></param>
        /// <returns></returns>
        public bool SDKAggiornamentoMassivoBusSalvataggioDoc_Insert(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, Dictionary<string, object> filtriInsert, ref string msg)
        {
            // Runs the insert variant on a new ClsInfoBus instance and forwards the third
            // dictionary, filtriInsert, along with the update and where filters; like the static
            // method above, it does not log in.
            return new ClsInfoBus().AggiornamentoMassivoBusSalvataggioDoc_insert(filtriUpdate, filtriWhere, filtriInsert, ref msg);
        }

        /// <summary>
        /// Restituisce la possibilita di salvataggio automatico
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKFascicolazioneAutomaticaPossibile(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // MsgError is set up front so every exit, including the early login failure, returns a
            // defined string.
            MsgError = string.Empty;
            // bResult stays false and is returned only after an exception is caught; every normal
            // path returns a literal true or false.
            bool bResult = false;
            try
            {
                string User = busSalvataggioSDK.UtenteBUS;
                string IdPostazione = busSalvataggioSDK.DittaBUS;

                // A failed login returns false with MsgError empty.
                if (!Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
                    return false;
                string classificazione = string.Empty;
                Dictionary<string, string> _dizCampiParentRequire = null;
                // Uses the field dictionary of the first entry flagged bPrincipale. If the list is
                // null or has no principal entry, null is passed to the check below.
                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < busSalvataggioSDK.ListaInfoSalvataggio.Count; i++)
                    {
                        if (busSalvataggioSDK.ListaInfoSalvataggio[i].bPrincipale)
                        {
                            _dizCampiParentRequire = busSalvataggioSDK.ListaInfoSalvataggio[i].ListCampiValore;
                            break;
                        }

                    }
                }
                int CodiceTeoricoCategoria;
                string strCodiceCategoriaFascicolazione;
                bool bClasseNoDefault;
                // Checks, for the company, object code and type, series and register, whether
                // automatic filing is possible. It also returns through out parameters the filing
                // category code and the classification that the second check needs.
                if  (!ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto,
                                                                                                busSalvataggioSDK.Serie, busSalvataggioSDK.Registro, _dizCampiParentRequire, 
                                                                                                out CodiceTeoricoCategoria, out strCodiceCategoriaFascicolazione, out classificazione, out bClasseNoDefault))
                {
                    // The message is built from the object type, series and register, so the
                    // caller can see which combination has no category.
                    MsgError = clsErrori.GetErrorDescription(enumErrore.eMancanoCategorieFiscalmenteArchiviazione, busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro);
                    return false;
                }
                // The second check runs only when both the filing category code and the
                // classification are non-empty; otherwise the first check alone decides and the
                // method returns true.
                if(!string.IsNullOrEmpty(strCodiceCategoriaFascicolazione) && !string.IsNullOrEmpty(classificazione))
                {
                    // Picks the principal entry's fields again in the same way; when none exists
                    // the where check is skipped and the method returns true.
                    Dictionary<string, string> _dizCampiParentRequire1 = null;
                    if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                    {
                        for (int i = 0; i < busSalvataggioSDK.ListaInfoSalvataggio.Count; i++)
                        {
                            if (busSalvataggioSDK.ListaInfoSalvataggio[i].bPrincipale)
                            {
                                _dizCampiParentRequire1 = busSalvataggioSDK.ListaInfoSalvataggio[i].ListCampiValore;
                                break;
                            }

                        }
                    }
                    string strErrWhereCampi;
                    // Checks that the principal fields meet the where conditions of the filing
                    // category for this classification. strErrWhereCampi describes the fields that
                    // failed and goes into the message.
                    if(_dizCampiParentRequire1 != null
                        && !ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibileVerificaWhere(busSalvataggioSDK.AziendaBus, _dizCampiParentRequire1, strCodiceCategoriaFascicolazione, classificazione, out strErrWhereCampi))
                    {
                        MsgError = clsErrori.GetErrorDescription(enumErrore.eNonSonoPresentiDatiClassificazione, classificazione, strErrWhereCampi);
                        return false;
                    }
                }
                
                return true;
            }
            catch (Exception exc)
            {
                // The full exception text, including the stack, is appended after a space to any
                // message already set.
                MsgError += " " + exc.ToString();
            }
            return bResult;
        }

        /// <summary>
        /// Aggiorna gli streams dei file archiviati automaticamente in sede di aggiornamento
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <returns></returns>
        public bool SDKAggiornaPrecedenteArchiviazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, int codiceCategoria, Dictionary< int,string> IdDocumentiFiles, out string MsgError)
        {
            // bResult starts true; it turns false only after a failed mapping check or a failed
            // login.
            MsgError = string.Empty;
            bool bResult = true;
            try
            {
                // The PrintDebugTime markers 5.1.1 to 5.1.8 trace the progress of this method in
                // order; keep them in sequence if steps are moved.
                PrintDebugTime("5.1.1");
                string User = busSalvataggioSDK.UtenteBUS;
                string IdPostazione = busSalvataggioSDK.DittaBUS;
                ClsDocumento objClsDoc = new ClsDocumento(this);
                PrintDebugTime("5.1.2");
                if (Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
                {
                    PrintDebugTime("5.1.3");
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    objClsDoc.BusSalvataggio = busSalvataggio;
                    PrintDebugTime("5.1.4");
                    // Uses the single-flag overload of the mapping check, as most methods here do.
                    bResult = objClsDoc.ControllaMappatura(objClsDoc.BusSalvataggio,false, out MsgError);
                    if (bResult)
                    {
                        PrintDebugTime("5.1.5");
                        // With more than one file the category is loaded and rejected if it uses
                        // versioning. For example, two files for a versioned category return false
                        // with eProbabileInconsistenzaDatiCategoria, while a single file skips
                        // this check.
                        if(IdDocumentiFiles.Count > 1)
                        {
                            ClsCategoria myClsCategoria = new ClsCategoria(this);
                            myClsCategoria.ValorizzaClasseCategoriaByCodice(codiceCategoria);
                            if(myClsCategoria.TestataCAT.Versioning)
                            {
                                MsgError = clsErrori.GetErrorDescription(enumErrore.eProbabileInconsistenzaDatiCategoria);
                                return false;
                            }
                        }
                    }
                    PrintDebugTime("5.1.6");
                    // When the mapping check failed, this block is skipped and the method returns
                    // false with the mapping message in MsgError.
                    if (bResult)
                    {
                        objClsDoc.BusSalvataggio = busSalvataggio;
                        // These initial values are overwritten by the out parameters of
                        // GetCategorieArchiviazione; only the series and register it outputs are
                        // kept, and its category list is not stored.
                        string strSerie = busSalvataggio.Serie;
                        string strRegistro = busSalvataggio.Registro;
                        bool bIsDocFiscale = false;
                        bool bIsTrasferimentoFiegAfam = false;
                        // Provenance arcGestFI sets the fiscal flag and TrasferimentoFiegAfam sets
                        // the transfer flag; any other provenance leaves both false. The same
                        // mapping appears in the other methods that resolve categories.
                        if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.arcGestFI)
                        {
                            bIsDocFiscale = true;
                        }
                        else if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.TrasferimentoFiegAfam)
                        {
                            bIsTrasferimentoFiegAfam = true;
                        }

                        objClsDoc.BusSalvataggio.GetCategorieArchiviazione(out strSerie, out strRegistro, bIsDocFiscale, bIsTrasferimentoFiegAfam, false);
                        busSalvataggio.Serie = strSerie;
                        busSalvataggio.Registro = strRegistro;
                        // The save entries are rebuilt with fields from the principal entry before
                        // the bus is attached to any document, so each updated document gets the
                        // expanded list.
                        busSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(busSalvataggio.ListaInfoSalvataggio);
                        PrintDebugTime("5.1.7");

                        // Each key is a document id within codiceCategoria and each value is the
                        // path of the file whose content replaces the stored stream.
                        foreach (var item in IdDocumentiFiles)
                        {
                            ClsDocumento selFile = ClsDocumento.GetDocumentoById(codiceCategoria,item.Key, false);
                            // A document that is not found or is not the active version is skipped
                            // silently.
                            if (!((Object)selFile == null) && selFile.VersioneAttiva)
                            {
                                selFile.BusSalvataggio = busSalvataggio;
                                // MantieniFileOriginale is cleared before the stream is loaded
                                // from the given path.
                                selFile.MantieniFileOriginale = false;
                                selFile.LoadStreamFromfile(item.Value.ToString(), true);
                                // The stored file name and the download path are both taken from
                                // the new file path, so they match the replaced content.
                                string strNomeFile = ClsGestoreFiles.GetNomeFilesFromPath(item.Value.ToString());
                                selFile.SetNomeFile(strNomeFile);
                                selFile.PathCompletoFileDowload = item.Value.ToString();
                                // Each failure wraps the inner message in a specific error code
                                // and stops the loop; documents already saved are not rolled back.
                                if (!selFile.AggiornaAtributiDaMappatura(out MsgError))
                                {
                                    MsgError = clsErrori.GetErrorDescription(enumErrore.eErroreAggiornamentoAtributiArchiviazione,MsgError);
                                    return false;
                                }
                                if (!selFile.SalvaDocumento(out MsgError))
                                {
                                    MsgError = clsErrori.GetErrorDescription(enumErrore.eErroreSalvataggiFileArchiviazione,MsgError);
                                    return false;
                                }
                            }
                        }
                    }
                }
                else
                {
                    bResult = false;
                }
                PrintDebugTime("5.1.8");
                return bResult;
            }
            catch (Exception exc)
            {
                // Unlike most other methods here, only the exception message is appended, not the
                // full ToString text.
                MsgError += " " + exc.Message;
                return false;
            }
        }



        /// <summary>
        /// Effettuo l'archiviazione automatica di un file in base alla lettura di un BarCode
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="sError"></param>
        /// <returns></returns>
        public bool SDKArchiviazioneTramiteBarcodeGenerici(ClsBusSalvataggio busSalvataggioSDK, string Barcode,bool bMantieniFile, out string sError)
        {

            sError = string.Empty;
            bool bResult = true;
            // An empty value means no extra stations, which changes how a barcode with no match is
            // handled below.
            string sIdPostazioneBarcode = string.Empty;
            bool bAggiornameAltrecategorieBarcode = false;
            try
            {
                string User = busSalvataggioSDK.UtenteBUS;
                string IdPostazione = busSalvataggioSDK.DittaBUS;

                //Postazioni Aggiuntive in caso di codice classificazione uguale
                string sIdPostazioneBarcodeVar;
                // These customisation parameters are read before this method's own Login call,
                // using the company code and login already held by ClsFramework.
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.IdPostazioniArchSostitutivaBarCode, ClsFramework.CodiceDitta, ClsFramework.Login, out sIdPostazioneBarcodeVar);
                if (!string.IsNullOrEmpty(sIdPostazioneBarcodeVar))
                {
                    
                    sIdPostazioneBarcode = sIdPostazioneBarcodeVar;
                }

                //Aggiornamento delle categorie per le quali è valorizzato il campo barcode
                string bAggiornaBarcodeAltreCategorie;
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.AggiornaBarcodeAltreCategorie, ClsFramework.CodiceDitta, ClsFramework.Login, out bAggiornaBarcodeAltreCategorie);
                // Only the value S, compared after trimming and ignoring case, turns the flag on;
                // for example " s " enables it and "SI" does not.
                if (!string.IsNullOrEmpty(bAggiornaBarcodeAltreCategorie) && bAggiornaBarcodeAltreCategorie != null && bAggiornaBarcodeAltreCategorie.Trim().Length > 0 && bAggiornaBarcodeAltreCategorie.Trim().ToUpper() == "S")
                {
                    bAggiornameAltrecategorieBarcode = true;
                }




                // The using block disposes objClsDoc on every exit, including the early returns
                // inside it.
                using (ClsDocumento objClsDoc = new ClsDocumento(this))
                {
                    if (Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
                    {
                      
                        ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                        
                        objClsDoc.BusSalvataggio = busSalvataggio;
                        // If the mapping check fails, the block below is skipped and the method
                        // returns false with the mapping message in sError.
                        bResult = objClsDoc.ControllaMappatura(objClsDoc.BusSalvataggio, false, out sError);
                        if (bResult)
                        {
                            //Recupero la cartella base da dove va a leggere i documenti da archiviare
                            string sPathEsitoarchiviazione = string.Empty;
                            // Each helper lookup that fails returns false with the message the
                            // helper wrote into sError.
                            if (!GetCartellaBaseFileIndicizzati(out sPathEsitoarchiviazione, out sError))
                            {
                                return false;
                            }

                            //Recupero la cartella base dove vengono incollati i documenti appena archiviati
                            string sCartellaFilesArchiviati = string.Empty;
                            // Folder for this user where copies of the archived files are placed;
                            // the copies made below go here.
                            if (!GetCartellaBaseFileReIndicizzati(User, out sCartellaFilesArchiviati, out sError))
                            {
                                return false;
                            }

                            int iIdCategoriagenericaLetturaBarCode = -1;
                            string sNomeCategoriagenericaLetturaBarCode = "";
                            // The generic barcode category is where documents carrying the barcode
                            // are searched and where the original documents are loaded from.
                            if (!GetCategoriaGenericaBarcode(out iIdCategoriagenericaLetturaBarCode, out sNomeCategoriagenericaLetturaBarCode, out sError))
                            {
                                sError += clsErrori.GetErrorDescription(enumErrore.eImpossibileLeggereParametroArchSostitutivaBarcode);
                                return false;
                            }

                            //Verifico se la licenza è attiva per questa funzionalità
                            if (!this.GestisciBarcodeGenerici)
                            {
                                sError += clsErrori.GetErrorDescription(enumErrore.eNonHaiLaLicenzaPerQuestaFunzionalita);
                                return false;
                            }

                            string Serie = "" ;
                            string Registro = "";
                            objClsDoc.BusSalvataggio = busSalvataggio;
                            // Exactly one destination category must result: none gives one error,
                            // more than one gives another, and only a single category is used as
                            // the destination.
                            List<int> Categorie = objClsDoc.BusSalvataggio.GetCategorieArchiviazione(out Serie, out Registro,false,true,false);
                            int idCategoriaDestinazione;
                            if (Categorie == null || Categorie.Count < 1)
                            {
                                sError += clsErrori.GetErrorDescription(enumErrore.eImpossiileLeggereDatiCategoriaxBarcodeGenerici);
                                return false;
                            }
                            else if (Categorie.Count > 1)
                            {
                                sError += clsErrori.GetErrorDescription(enumErrore.eCategoriaxBarcodeGenericiFissataPiuVolte);
                                return false;
                            }
                            else
                            {
                                idCategoriaDestinazione = Categorie[0];
                            }
                      
                            //Cerco un documento che ha il barcode soprascritto!!!!!
                            Dictionary<int, string> dictDocumenti2Aggiornare = ClsDocumento.GetListaIdDocumentiNomeFileByBarcode(iIdCategoriagenericaLetturaBarCode, Barcode, this);

                            // More than one match is an error unless AggiornaBarcodeAltreCategorie
                            // is set, in which case every match is processed in the loop below.
                            if (dictDocumenti2Aggiornare?.Count > 1 && !bAggiornameAltrecategorieBarcode)
                            {
                                //Segnalo che esiste piu di un documento con questo barcode!
                                sError += clsErrori.GetErrorDescription(enumErrore.eErroreEsistonopiudocumenticonlostessobarcode, Barcode);
                                return false;
                            }

                            else if (dictDocumenti2Aggiornare == null || dictDocumenti2Aggiornare?.Count == 0)
                            {

                                //Senza postazioni aggiuntive il barcode non può essere archiviato
                                if (string.IsNullOrEmpty(sIdPostazioneBarcode))
                                {
                                    //Annullo operazione, dovuto al fatto che il Barcode intercettato non è previsto dal sistema.
                                    sError += clsErrori.GetErrorDescription(enumErrore.eErroreFileRilevatoBarCodeNoCategoria, Barcode);
                                    return false;
                                }
                                else
                                {
                                    //Se il barcode letto non è qeullo della cat generica, va effettuato anche l'inderimento in tutte le categorie es correlate, 
                                    //cosi da avere comunque il riferimento delle eventuali docvie

                                    string msgErr;
                                    if(SalvaDocumentoBarcodeAltreCategorie(objClsDoc.BusSalvataggio, Barcode, sIdPostazioneBarcode, out msgErr))
                                    {
                                         return true;
                                    }
                                    else
                                    {
                                        sError += clsErrori.GetErrorDescription(enumErrore.eErroreFileRilevatoBarCodeNoCategoria, Barcode);
                                        return false;
                                    }                               
                                }
                            }

                            else
                            {
                                // For each match, the original file is copied to the user's folder
                                // and a document is filled in the destination category with the
                                // mapped attributes, the copied stream and the barcode. That
                                // document is saved, and the original may then be deleted.
                                foreach (KeyValuePair<int, string> dictDocumento in dictDocumenti2Aggiornare.AsEnumerable())
                                {
                                    int IdDocumentoEsistente = dictDocumento.Key;
                                    ClsDocumento DocumentoOriginale = ClsDocumento.GetDocumentoById(iIdCategoriagenericaLetturaBarCode, IdDocumentoEsistente, false, false);
                                    // The original's stored file path is the source of the copy.
                                    string pathCompletoFileArchiviato = DocumentoOriginale.PathCompletoFile;

                                    //Copio i documenti appena letti nella cartella base che vado a recuperare
                                    string newPathCompletoFileReIndicizzato = string.Empty;
                                    // The path returned through the out parameter is the copy that
                                    // the new document loads and points to.
                                    ClsGestoreFiles.CopiaFile(pathCompletoFileArchiviato, sCartellaFilesArchiviati, out newPathCompletoFileReIndicizzato, TipoImpersonator.Tutto);

                                    string sError1 = string.Empty;
                                    // The document is requested with id 0 in the destination
                                    // category, then filled and saved below.
                                    ClsDocumento DocumentoAggiornato = ClsDocumento.GetDocumentoById(idCategoriaDestinazione, 0, false);
                                    DocumentoAggiornato.BusSalvataggio = objClsDoc.BusSalvataggio;
                                    // The attribute message goes only into sError1, so on this
                                    // failure sError keeps its earlier content.
                                    if (!DocumentoAggiornato.AggiornaAtributiDaMappatura(out sError1))
                                    {
                                        return false;
                                    }
                                    DocumentoAggiornato.LoadStreamFromfile(newPathCompletoFileReIndicizzato, false);
                                    DocumentoAggiornato.PathCompletoFile = newPathCompletoFileReIndicizzato;
                                    DocumentoAggiornato.PathCompletoFileDowload = newPathCompletoFileReIndicizzato;
                                    string sNewNomeFile = ClsGestoreFiles.GetNomeFilesFromPath(newPathCompletoFileReIndicizzato);
                                    DocumentoAggiornato.SetNomeFile(sNewNomeFile);
                                    DocumentoAggiornato.MantieniFileOriginale = false;

                                    //Valorizzo anche il campo BarcodeNTSp della categoria destinazione
                                    DocumentoAggiornato.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("BarcodeNTSP")).Valore = Barcode;
                            

                                    // A failed save returns false and leaves the original document
                                    // in place.
                                    if (!DocumentoAggiornato.SalvaDocumento())
                                    {
                                        return false;
                                    }

                                    //Se tolgo il file originale ho un problema nella verifica in documentscript      
                                    if (!bMantieniFile)
                                    {
                                        DocumentoOriginale.CancellaDocumento();
                                    }
                                }

                                //Devo aggiornare il barcode anche sulle altre categorie per le quali e prevista la registrazione!!
                                if (!string.IsNullOrEmpty(sIdPostazioneBarcode))
                                {
                                    string msgErr;
                                    SalvaDocumentoBarcodeAltreCategorie(objClsDoc.BusSalvataggio, Barcode, sIdPostazioneBarcode, out msgErr);
                                }
                            
                            }


                        }
                    }
                }

                return bResult;
            }
            catch (Exception exc)
            {
                // sError is replaced rather than appended, so any message gathered before the
                // exception is lost.
                sError = exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Verifica di vecchi files archiviati automaticamente: va a verificare di esistenza di files firmati
        /// Se ce ne sono restituisce un messaggio all'utente per decidere come procedere con la nuova archiviazione
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <returns></returns>
        public bool SDKCheckVecchiFilesArchiviatiAutomaticamente(ClsBusSalvataggio busSalvataggioSDK, int CodiceCategoria, out List<int> ListaIdDocumenti, out bool bEsistonoFileFirmati, out bool bEsistonoFileAssociatiALottiAperti, out bool bEsistonoFileAssociatiALottiNonAperti, out string MsgError)
        {
            // All out values are set first, so they are defined on every exit, including the
            // catch.
            bEsistonoFileFirmati = false;
            bEsistonoFileAssociatiALottiAperti = false;
            bEsistonoFileAssociatiALottiNonAperti = false;
            ListaIdDocumenti = new List<int>();
            MsgError = string.Empty;
            try
            {
                bool bResult = true;
                string User = busSalvataggioSDK.UtenteBUS;
                string IdPostazione = busSalvataggioSDK.DittaBUS;
                ClsDocumento objClsDoc = new ClsDocumento(this);
                if (Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
                {
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    objClsDoc.BusSalvataggio = busSalvataggio;
                    // Same check as in the other methods; on failure the lists stay empty and
                    // MsgError holds the mapping message.
                    bResult = objClsDoc.ControllaMappatura(objClsDoc.BusSalvataggio, false, out MsgError);
                    if (bResult)
                    {
                        // The resolved series and register are copied back so the search below
                        // uses them.
                        busSalvataggio.Serie = objClsDoc.BusSalvataggio.Serie;
                        busSalvataggio.Registro = objClsDoc.BusSalvataggio.Registro;
                        objClsDoc.BusSalvataggio = busSalvataggio;
                        bool bIsDocFiscale = false;
                        bool bIsTrasferimentoFiegAfam = false;
                        // The fiscal and transfer flags follow the same provenance mapping used
                        // elsewhere in this file.
                        if (busSalvataggio.Provenienza == enumTipoProvenienza.arcGestFI)
                        {
                            bIsDocFiscale = true;
                        }
                        else if (busSalvataggio.Provenienza == enumTipoProvenienza.TrasferimentoFiegAfam)
                        {
                            bIsTrasferimentoFiegAfam = true;
                        }

                        // The search is restricted to CodiceCategoria and filtered through
                        // GetVersioneAttiva. A null result leaves every flag false and the list
                        // empty, and the method returns true.
                        Dictionary<int, List<int>> dicDocsCategorie = ClsDocumento.GetVersioneAttiva(objClsDoc.BusSalvataggio.GetRicercaDocumenti(true, bIsDocFiscale, bIsTrasferimentoFiegAfam, CodiceCategoria));
                        if (dicDocsCategorie != null)
                        {
                            foreach (KeyValuePair<int, List<int>> document in dicDocsCategorie)
                            {
                                // The flag becomes true if any category has signed documents; the
                                // loop does not stop at the first hit.
                                if (ClsDocumento.chkFirmati(document.Value, document.Key))
                                {
                                    bEsistonoFileFirmati = true;
                                }
                            }

                            foreach (KeyValuePair<int, List<int>> document in dicDocsCategorie)
                            {
                                // The flag is set when chkIsInlotto reports documents in a lot for
                                // any category.
                                if (ClsDocumento.chkIsInlotto(document.Value, document.Key))
                                {
                                    bEsistonoFileAssociatiALottiAperti = true;
                                }
                            }

                            // Ids are flattened across categories, so the category of each id is
                            // lost and an id found in two categories appears twice.
                            foreach (KeyValuePair<int, List<int>> document in dicDocsCategorie)
                            {
                                foreach (int documentCode in document.Value)
                                {
                                    ListaIdDocumenti.Add(documentCode);
                                }
                            }
                        }
                    }
                }
                else
                {
                    bResult = false;
                }
                // A failed login returns false with empty lists and all flags false.
                return bResult;
            }
            catch (Exception exc)
            {
                // The full exception text is appended after a space; the out values keep the state
                // they had reached when the exception was thrown.
                MsgError += " " + exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Restituisce le categoria associate ad una ditta ed una azienda
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie, out string MsgError)
        {
            // Every overload ends in the seven-argument one. This one passes false for mass
            // archiving and for the series and register bypass, and the login is done.
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, false, out categorie,  out MsgError);
        }

        /// <summary>
        /// Questo metodo è stato realizzato per permettere di valutare quale è la prima nota 
        /// nel momento in cui si effettua una archiviazione massiva di documenti
        /// (come i flussi provenineti da conservazione digitale)
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie, bool bArchiviazioneMassiva, out string MsgError)
        {
            // Keeps the series and register checks of the first entry (bypass false).
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, out categorie, bArchiviazioneMassiva, false, out MsgError);
        }

        /// <summary>
        /// Restituisce le categorie associate permettendo di bypassare le verifiche
        /// su serie e registri della prima nota
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="b_BypassSerieRegistroPrimaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, bool b_BypassSerieRegistroPrimaNota, out List<int> categorie, out string MsgError)
        {
            // Mass archiving is false here; only the bypass flag comes from the caller.
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, out categorie, false, b_BypassSerieRegistroPrimaNota, out MsgError);
        }

        /// <summary>
        /// Questo metodo è stato realizzato per permettere di valutare quale è la prima nota 
        /// nel momento in cui si effettua una archiviazione massiva di documenti
        /// (come i flussi provenineti da conservazione digitale) e per permettere di bypassare le verifiche
        /// su serie e registri nella file DB
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="b_BypassSerieRegistroPrimaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota, out string MsgError)
        {
            // The login is done by default; only the full overload lets the caller skip it.
            bool bLoginSdk = true;
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, out categorie, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota, bLoginSdk, out MsgError);
        }
        /// <summary>
        /// Full overload: it resolves the archiving categories for the bus and then drops those the
        /// company cannot write to. bLoginSdk false reuses the current session.
        /// </summary>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie,
                                                bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota, bool bLoginSdk, out string MsgError)
        {
            MsgError = string.Empty;
            bool bResult = true;
            // categorie is always non-null on return, empty after any failure.
            categorie = new List<int>();
            try
            {
                // A null list on the caller's bus is replaced in place with an empty one, so the
                // caller's object is changed.
                if (busSalvataggioSDK.ListaInfoSalvataggio == null)
                {
                    busSalvataggioSDK.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                }

                ClsDocumento objClsDoc = new ClsDocumento(this);
                string User = busSalvataggioSDK.UtenteBUS;
                string IdPostazione = busSalvataggioSDK.DittaBUS;
                objClsDoc = new ClsDocumento(this);
                // Without login, bResult stays true and the current session is used as it is.
                if (bLoginSdk)
                {
                    bResult = Login(User, busSalvataggioSDK.AziendaBus, IdPostazione);
                }
                if (bResult)
                {
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    objClsDoc.BusSalvataggio = busSalvataggio;
                    busSalvataggio.Serie = objClsDoc.BusSalvataggio.Serie;
                    busSalvataggio.Registro = objClsDoc.BusSalvataggio.Registro;
                    objClsDoc.BusSalvataggio = busSalvataggio;
                    // Principal fields are added to the other entries before the categories are
                    // resolved, so the search sees them.
                    objClsDoc.BusSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(busSalvataggio.ListaInfoSalvataggio);
                    string strSerie = string.Empty;
                    string strRegistro = string.Empty;
                    bool bIsDocFiscale = false;
                    bool bIsTrasferimentoFiegAfam = false;
                    if (busSalvataggio.Provenienza == enumTipoProvenienza.arcGestFI)
                    {
                        bIsDocFiscale = true;
                    }
                    else if (busSalvataggio.Provenienza == enumTipoProvenienza.TrasferimentoFiegAfam)
                    {
                        bIsTrasferimentoFiegAfam = true;
                    }

                    // Only the category list is used; the series and register outputs are not read
                    // afterwards.
                    categorie = objClsDoc.BusSalvataggio.GetCategorieArchiviazione(
                                                                out strSerie, out strRegistro, 
                                                                bIsDocFiscale, bIsTrasferimentoFiegAfam, primaNota, 
                                                                bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);

                    //CONTROLLO SUI DIRITTI: rimuovo se non ho il diritto di scrittura
                    if(categorie.Count > 1)
                    {
                        ClsDirittiDitta dirittiDitta = new ClsDirittiDitta();
                        // The loop runs backwards so that removing an item does not shift the
                        // indexes still to be visited.
                        for (int i = categorie.Count - 1; i >= 0; i--)
                        {
                            int codCat = categorie[i];
                            var dir = dirittiDitta.GetByPK(ClsFramework.CodiceDitta, codCat, "C");
                            if(dir != null && !dir.Scrittura)
                            {
                                categorie.Remove(codCat);
                            }
                        }
                    }

                }
                else
                {
                    return false;
                }
                return bResult;
            }
            catch (Exception exc)
            {
                // The exception text is appended with no separating space.
                MsgError += exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Cambio le chiavi di un'associazione attuale
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <returns></returns>
        public bool SDKCambiaChiaviAssociazioni(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // bResult reflects the mapping check; a failed save below returns false directly with
            // no message.
            bool bResult = true;
            MsgError = string.Empty;
            string User = busSalvataggioSDK.UtenteBUS;
            string IdPostazione = busSalvataggioSDK.DittaBUS;
            ClsDocumento objClsDoc = new ClsDocumento(this);

            if (Login(User, busSalvataggioSDK.AziendaBus, IdPostazione))
            {
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                objClsDoc.BusSalvataggio = busSalvataggio;
                // No error is reported if the mapping check fails: the method just returns false
                // with the mapping message.
                bResult = objClsDoc.ControllaMappatura(objClsDoc.BusSalvataggio, false, out MsgError);
                
                if (bResult)
                {
                    // The principal entry holds the keys being replaced. For example, with
                    // principal {A:1}, another entry {A:2,B:3} and a stored entry {A:1,B:0}, the
                    // stored entry is first cleared to {A:"",B:0} and then becomes {A:2,B:3}.
                    int index = busSalvataggio.GetIndexPrincipale();
                    Dictionary<string, string> newList = busSalvataggio.ListaInfoSalvataggio[index].ListCampiValore;
                    busSalvataggio.Serie = objClsDoc.BusSalvataggio.Serie;
                    busSalvataggio.Registro = objClsDoc.BusSalvataggio.Registro;
                    objClsDoc.BusSalvataggio = busSalvataggio;

                    // Search with false, as in the first method of this file, giving category id
                    // to document ids.
                    Dictionary<int, List<int>> dicDocsCategorie = objClsDoc.BusSalvataggio.GetRicercaDocumenti(false);

                    string ListFilesNonTrovati = "", sValoreLetto = "";

                    foreach (KeyValuePair<int, List<int>> document in dicDocsCategorie)
                    {
                        foreach (int documentCode in document.Value)
                        {
                            // Each document is loaded with its own bus, whose save entries are
                            // changed in place below.
                            ClsDocumento selFile = ClsDocumento.GetDocumentoById(document.Key, documentCode, false);

                            // Only the stored entries whose id matches the principal search are
                            // rewritten; the others are left as they are.
                            foreach (int id in objClsDoc.BusSalvataggio.GetIdRicercaPrincipali(false,document.Key,documentCode))
                            {
                                foreach (ClsInfoSalvataggio info in selFile.BusSalvataggio.ListaInfoSalvataggio)
                                {
                                    if(info.ID == id)
                                    {
                                        foreach (var campi in newList)
                                        {
                                            // Only keys already present in the stored entry are
                                            // changed; no new keys are added.
                                            if (info.ListCampiValore.TryGetValue(campi.Key, out sValoreLetto))
                                            {
                                                info.ListCampiValore[campi.Key] = "";
                                            }
                                        }
                                        // Non-principal entries are applied in list order, so when
                                        // two entries share a key, the later one's value is kept.
                                        for (int i = 0; i < busSalvataggio.ListaInfoSalvataggio.Count; i++)
                                        {
                                            if(i != index)
                                                foreach (var campi in busSalvataggio.ListaInfoSalvataggio[i].ListCampiValore)
                                                {
                                                    if (info.ListCampiValore.TryGetValue(campi.Key, out sValoreLetto))
                                                    {
                                                        info.ListCampiValore[campi.Key] = campi.Value;
                                                    }
                                                }
                                        }
                                    }
                                }
                            }
                      
                            // Saves each document's bus under its document and category ids.
                            // ListFilesNonTrovati is overwritten on each call, and the first
                            // failure returns false with MsgError unchanged.
                            if (!selFile.BusSalvataggio.salva(selFile.IdDocumento.Value, selFile.IdCategoria.Value, out ListFilesNonTrovati))
                                return false;
                        }
                    }
                }
                return bResult;
            }
            else
            {
                // A failed login returns false with MsgError empty.
                return bResult = false;
            }
        }
    }
}
