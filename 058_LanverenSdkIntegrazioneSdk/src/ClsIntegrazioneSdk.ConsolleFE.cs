/*
 * Exposes entry points that let an outside caller work with the electronic-invoice console:
 * download archived documents to a folder, extract the original from signed files, sign records,
 * remove signatures, send records to the exchange service, show them in a viewer, and read or
 * update console rows. Most console methods first call InitBf06 with the company, firm and
 * operator codes and return false if it fails. They then resolve each console ID through GetByPk
 * to a category code plus record key, which together identify the archived document. Signing paths
 * check that the user may use the Digital_Sign module, and they set the console state to "FIR"
 * after signing or "ARC" after a signature is removed. Results come back as a bool, with messages
 * written into ref or out strings, and exceptions are turned into messages rather than thrown.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;

using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using System.Windows.Forms;
using System.IO;
using System.Data;


namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region FUNZIONI SDK

        /// <summary>
        /// Logs in through a separate instance, validates the save mapping, picks the attachment
        /// category, searches the archive and downloads each match into PathDoc. A file that is
        /// found on disk after download adds its path to ListaNomeFile and a matching Documento to
        /// listaFileDocument. A missing file or record only adds a line to MsgError, so the method
        /// can return true while some files failed. If the mapping check fails, the download loop
        /// is skipped and execution still reaches return true, with MsgError as the check left it.
        /// </summary>
        public bool SDKDownloadDocumentiArchiviati(ClsBusSalvataggio busSalvataggioSDK, string PathDoc, bool bAutofatture, out List<Documento> listaFileDocument, out List<string> ListaNomeFile, out string MsgError)
        {
            // The out parameters are assigned before the try block so that every return path,
            // including the catch, hands back initialised lists and a non-null message.
            ListaNomeFile = new List<string>();
            listaFileDocument = new List<Documento>();
            MsgError = string.Empty;
            try
            {
                string utente = busSalvataggioSDK.UtenteBUS;
                string password = busSalvataggioSDK.DittaBUS;
                ClsDocumento oDoc = new ClsDocumento();
                ClsIntegrazioneSdk _sdk = new ClsIntegrazioneSdk();
                if (_sdk.Login(utente, busSalvataggioSDK.AziendaBus, password))
                {
                    // Builds the save-information object from the caller's settings.
                    // ControllaMappatura may then fill in Serie and Registro on the instance held
                    // by oDoc.
                    ClsInfoBus busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    oDoc.BusSalvataggio = busInfoSalvataggio;
                    if (oDoc.ControllaMappatura(oDoc.BusSalvataggio, false, out MsgError))
                    {
                        // Copies the Serie and Registro resolved by the mapping check back onto
                        // the object before reassigning it, so that the search below uses those
                        // resolved values.
                        busInfoSalvataggio.Serie = oDoc.BusSalvataggio.Serie;
                        busInfoSalvataggio.Registro = oDoc.BusSalvataggio.Registro;
                        oDoc.BusSalvataggio = busInfoSalvataggio;

                        ClsParametri oParam = ClsParametri.GetRecordParametri();
                        int idCategoria = 0;
                        // Ordinary documents need idCategoriaAllegati and self-invoices
                        // (bAutofatture true) need idCategoriaAllegatiAutofatture. A missing value
                        // for the chosen kind stops the method with the same error code in both
                        // cases.
                        if (!oParam.idCategoriaAllegati.HasValue && !bAutofatture)
                        {
                            MsgError = clsErrori.GetErrorDescription(enumErrore.Err_NO_ID_CATEGORIA_ALLEGATI);
                            return false;
                        }
                        else if (!oParam.idCategoriaAllegatiAutofatture.HasValue && bAutofatture)
                        {
                            MsgError = clsErrori.GetErrorDescription(enumErrore.Err_NO_ID_CATEGORIA_ALLEGATI);
                            return false;
                        }
                        if (!bAutofatture)
                            idCategoria = oParam.idCategoriaAllegati.Value;
                        else
                            idCategoria = oParam.idCategoriaAllegatiAutofatture.Value;

                        // Each key is a category and each value lists record IDs in that category.
                        // For example {12:[5,9]} leads to two GetDocumentoById calls, (12,5) and
                        // (12,9).
                        Dictionary<int, List<int>> listaDocumenti = oDoc.BusSalvataggio.GetRicercaDocumenti(true, false, false, idCategoria);//{categoria:[u,u,u]}
                        foreach (KeyValuePair<int, List<int>> elemento in listaDocumenti)
                        {
                            int chiaveCategoria = elemento.Key;
                            List<int> listaIdRecord = elemento.Value;
                            foreach (int idRecord in listaIdRecord)
                            {
                                ClsDocumento docSel = ClsDocumento.GetDocumentoById(chiaveCategoria, idRecord, false);
                                if (docSel != null)
                                {
                                    string pathFileArchiviato = "";
                                    // Success is judged by File.Exists on the returned path rather
                                    // than by a return value. An empty or wrong path therefore
                                    // counts as a file that is not present.
                                    docSel.DowloadFileInPath(PathDoc, out pathFileArchiviato, false);
                                    if (File.Exists(pathFileArchiviato))
                                    {
                                        ListaNomeFile.Add(pathFileArchiviato);
                                        Documento doc = new Documento();
                                        doc.idCategoria = chiaveCategoria;
                                        doc.idDocumento = idRecord;
                                        // The firm code comes from the global framework state, not
                                        // from busSalvataggioSDK.
                                        doc.CodDitta = ClsFramework.CodiceDitta;
                                        doc.PathFile = pathFileArchiviato;
                                        listaFileDocument.Add(doc);
                                    }
                                    else
                                        MsgError = MsgError + "Non è stato possibile allegare il file '" + docSel.GetNomeFileOriginale() + "' in quanto non presente nel file system." + Environment.NewLine;
                                }
                                else
                                    MsgError = MsgError + "Non è stato possibile allegare uno dei file collegati" + Environment.NewLine;

                            }
                        }
                    }
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ERR_LOGIN);
                    return false;
                }
                return true;
            }
            catch (Exception err)
            {
                MsgError = err.Message;
                return false;
            }
        }
        /// <summary>
        /// Only .p7m and .tsd files are unwrapped. Any other extension returns true and leaves
        /// pathFileDaArchiviareAbs as the caller passed it, so the caller archives its own path
        /// unchanged.
        /// </summary>
        public bool SDK_EstraiFileOriginarioDaFileFirmato(string pathFileFirmatoAbs, ref string pathFileDaArchiviareAbs, ref string errore)
        {
            try
            {
                string estensione = "";
                ClsGestoreFiles.TrovaEstensione(pathFileFirmatoAbs, out estensione);
                estensione = estensione.ToLower();

                if (estensione.Equals(".p7m", StringComparison.CurrentCultureIgnoreCase) ||
                    estensione.Equals(".tsd", StringComparison.CurrentCultureIgnoreCase))
                {
                    // The helper writes the extracted file's path into pathFileDaArchiviareAbs. A
                    // false result is reported as ERR_2321.
                    if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFileFirmatoAbs, out pathFileDaArchiviareAbs, estensione, true, false))
                    {
                        errore = clsErrori.GetErrorDescription(enumErrore.ERR_2321);
                        return false;
                    }
                    // The helper can report success and still produce no path. That case is
                    // treated as a separate failure, ERR_1519.
                    if (string.IsNullOrEmpty(pathFileDaArchiviareAbs))
                    {
                        errore = clsErrori.GetErrorDescription(enumErrore.ERR_1519);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, including the stack trace from ToString, goes into the
                // error description.
                errore = clsErrori.GetErrorDescription(enumErrore.ERR_2915, ex.ToString());
                return false;
            }
        }
        /// <summary>
        /// Uses the older layout by passing newLayout as false to the same notification helper as
        /// the two-argument overload.
        /// </summary>
        public static string GetPathXSLT(string pathFileXml)
        {
            return Cls_FE_GestioneNotifiche.GetPathXslt(pathFileXml, false);
        }
        public static string GetPathXSLT(string pathFileXml, bool newLayout)
        {
            return Cls_FE_GestioneNotifiche.GetPathXslt(pathFileXml, newLayout);
        }
        /// <summary>
        /// Reads a customisation parameter scoped to the current firm code and login. The boolean
        /// result of GetValore is not checked, so the caller gets whatever text it placed in the
        /// out value.
        /// </summary>
        public static string TipiDocPerConsoleFattElettrSemplificata()
        {
            string valMittenteNTS = string.Empty;
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.TIPIDOC_CONSOLE_FATT_ELETTR_SEMPL, ClsFramework.CodiceDitta, ClsFramework.Login, out valMittenteNTS);
            return valMittenteNTS;
        }
        /// <summary>
        /// Same lookup pattern as TipiDocPerConsoleFattElettrSemplificata, for a different
        /// parameter key; the raw string is returned without parsing.
        /// </summary>
        public static string RangeDateModMassStatiFattElettrDoceasy()
        {
            string valMittenteNTS = string.Empty;
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_RANGE_DATE_MOD_MASS_STATI_FE_DOCEASY, ClsFramework.CodiceDitta, ClsFramework.Login, out valMittenteNTS);
            return valMittenteNTS;
        }
        /// <summary>
        /// Groups the given console records by category into listaDocumentiSDK and, only if
        /// bVisualizzaVisualizzatoreBF is true, opens the viewer on them. For example, console IDs
        /// 1, 2 and 3 mapping to (10,100), (10,101) and (20,5) give {10:[100,101], 20:[5]}. IDs
        /// with no console row are skipped silently. The method fails with ERR_812 only when none
        /// of them resolve.
        /// </summary>
        public bool SDK_FE_Visualizza(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref Dictionary<int, List<int>> listaDocumentiSDK, bool bVisualizzaVisualizzatoreBF, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                int codCat = 0;
                int idrecord = 0;
                // Whatever dictionary the caller passed in is replaced, so results never mix with
                // earlier contents.
                listaDocumentiSDK = new Dictionary<int, List<int>>();
                foreach (int idConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle cls = new ClsFE_Consolle();
                    cls = cls.GetByPk(idConsolle);
                    if(cls!=null)
                    {
                        // Value on a null category code or record key throws
                        // InvalidOperationException. The catch below turns that into a message
                        // appended to strErrori.
                        codCat = cls.CodiceCategoria.Value;
                        idrecord = cls.ChiaveRecordCategoria.Value;
                        if (!listaDocumentiSDK.Keys.Contains(codCat))
                        {
                            listaDocumentiSDK.Add(codCat, new List<int>());
                        }

                        // Appends to the list stored for codCat, which the previous step
                        // guarantees exists. Record IDs keep input order, and duplicates are kept.
                        listaDocumentiSDK.Where(x => x.Key == codCat).Single().Value.Add(idrecord);
                    }
                }
                if (listaDocumentiSDK.Count > 0)
                {
                    if (bVisualizzaVisualizzatoreBF)
                    {
                        TelerikWinFormGriglie.frm_Visualizzatore frm = new TelerikWinFormGriglie.frm_Visualizzatore(listaDocumentiSDK, true);
                        // The delete hook is set before the form is shown so the viewer can call
                        // back into this instance while it is modal.
                        frm.CC_Elimina = this.SDK_EliminaModuliLicenzaImpegnatiVisualizzatore;
                        frm.WindowState = FormWindowState.Normal;
                        frm.ShowDialog();
                        // A form shown with ShowDialog is not disposed when it closes, so it is
                        // disposed explicitly once the dialog returns.
                        frm.Dispose();
                    }
                }
                else
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_812);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Changes the state of one console record by delegating to CambioStato, which reports its
        /// own messages through msgErrore.
        /// </summary>
        public bool SDK_FE_CambioStato(string aziendaBus, string dittaBus, string operatoreBus, int idConsolle, string Stato, ref string msgErrore)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore))
                {
                    return false;
                }
                ClsFE_Consolle cls = new ClsFE_Consolle();
                cls = cls.GetByPk(idConsolle);
                return cls.CambioStato(Stato, ref msgErrore);
            }
            catch
            {
                // Unlike the other entry points, an exception here is passed to the framework's
                // exception handler with ERR_1123 instead of being written into msgErrore.
                ClsException.GestException(enumErrore.ERR_1123, enumErrorType.BF);
                return false;
            }
        }
        /// <summary>
        /// Reads the owner, tax code, nationality and organisation from the signing device. The
        /// object has to be initialised, then instantiated, and the owner read succeed before the
        /// other three fields are read. Any failing step returns false, with strErrori filled by
        /// that step or by the module check.
        /// </summary>
        public bool SDK_FE_Firma_Get_ValoriByDigitalSign(string aziendaBus, string dittaBus, string operatoreBus, ref string Proprietario, ref string CodiceFiscale, ref string Nazionalita, ref string Organizzazione, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsSecurity oSecurity = new ClsSecurity();
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Digital_Sign, false))
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_134, oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Digital_Sign));
                    oSecurity = null;
                    return false;
                }

                ClsFramework.ObjDigitalSignPersistente = null;//azzero l'oggetto di firma per non usarne uno con Login diverso

                ClsDigitalSign objFirma = new ClsDigitalSign(this);
                if (!objFirma.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                if (!objFirma.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                bool bAndOn = false;
                // bAndOn reports a failure while reading the owner. When it is set, the other
                // fields are left untouched and the method returns false.
                Proprietario = objFirma.GetProprietario(false, ref strErrori, out bAndOn);
                if (bAndOn)
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }
                CodiceFiscale = objFirma.GetCodiceFiscale();
                Nazionalita = objFirma.GetNazionalita();
                Organizzazione = objFirma.GetOrganizzazione();


                oSecurity = null;
                objFirma = null;
                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Logs in to the signing device with pwdSC after the usual initialisation and module
        /// check. This method does not clear ClsFramework.ObjDigitalSignPersistente before creating
        /// the signing object.
        /// </summary>
        public bool SDK_FE_LoginFirma(string aziendaBus, string dittaBus, string operatoreBus, string pwdSC, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsSecurity oSecurity = new ClsSecurity();
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Digital_Sign, false))
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_134, oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Digital_Sign));
                    oSecurity = null;
                    return false;
                }

                ClsDigitalSign objFirma = new ClsDigitalSign(this);
                if (!objFirma.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                if (!objFirma.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;

                }

                // Any existing session is closed first, so the login below always uses the
                // password supplied in this call.
                if (objFirma.IsLogon())
                    objFirma.Logoff();

                if (!objFirma.Login(pwdSC, 0, false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Signs the documents behind the given console records without showing a dialog. It
        /// requires the device to be already logged on, for example by SDK_FE_LoginFirma, and fails
        /// with a fixed message otherwise. Every document that comes back in the signed list has
        /// its console record set to "FIR", even when FirmaElencoFile reports an overall failure.
        /// </summary>
        public bool SDK_FE_Firma_ElencoFile(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }


                ClsSecurity oSecurity = new ClsSecurity();
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Digital_Sign, false))
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_134, oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Digital_Sign));
                    oSecurity = null;
                    return false;
                }

                ClsDigitalSign objFirma = new ClsDigitalSign(this);

                if (!objFirma.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                if (!objFirma.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    oSecurity = null;
                    objFirma = null;
                    return false;
                }

                if (!objFirma.IsLogon())
                {
                    oSecurity = null;
                    objFirma = null;
                    strErrori = "Non è stato effettuato il login al dispositivo";
                    return false;
                }




                List<Documento> selectedFiles = new List<Documento>();
                int idcategoria = 0;
                int idrecord = 0;
                // Each console ID that exists becomes a Documento with its category and record
                // key. IDs with no console row are skipped.
                foreach (int idConsolle in ListIdConsolle)
                {

                    ClsFE_Consolle cls = new ClsFE_Consolle();
                    cls = cls.GetByPk(idConsolle);
                    if(cls!=null)
                    {
                        idcategoria = cls.CodiceCategoria.Value;
                        idrecord = cls.ChiaveRecordCategoria.Value;
                        selectedFiles.Add(new Documento(idcategoria, idrecord));
                    }
                }



                bool firmaOk = true;
                List<Documento> lDocsFirmati = new List<Documento>();
               

                // When no console IDs resolved, the else branch returns firmaOk, which at that
                // point is still true.
                if (selectedFiles.Count > 0)
                {
                    ClsDocumento clsDoc = new ClsDocumento();
                    int idErrore = 0;
                    int numRecord = 0;
                    // strErrori is an out argument here, so any text it held before is replaced by
                    // what FirmaElencoFile writes. Documents signed before a failure still come
                    // back in lDocsFirmati.
                    if (!clsDoc.FirmaElencoFile(false, false, true, true, true, ref selectedFiles, ref lDocsFirmati, ref objFirma, out strErrori, out idErrore, out numRecord))
                    {
                        firmaOk = false;

                    }
                }
                else
                {
                    clsErrori.GetErrorDescription(enumErrore.ERR_812);
                    return firmaOk;
                }

                if (lDocsFirmati != null && lDocsFirmati.Count > 0)
                {
                    string msgErrore = "";
                    foreach (Documento file in lDocsFirmati)
                    {
                        ClsFE_Consolle clscons = new ClsFE_Consolle();
                        // The console row is looked up again by category and document key, because
                        // the signed list carries those keys and not the console ID.
                        ClsFE_Consolle recCons = clscons.GetByPkDocumento(file.idCategoria, file.idDocumento);
                        recCons.StatoCodice = "FIR";
                        recCons.Update(ref msgErrore);
                    }
                }

                oSecurity = null;
                objFirma = null;

                return firmaOk;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Interactive variant: the login-and-sign dialog does the device login and the signing.
        /// After it closes, each document in its signed list has its console record set to "FIR".
        /// Once the dialog has run, the method returns true however many documents were signed.
        /// </summary>
        public bool SDK_FE_Firma(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }


                ClsSecurity oSecurity = new ClsSecurity();
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Digital_Sign, false))
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_134, oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Digital_Sign));
                    return false;
                }

                List<Documento> selectedFiles = new List<Documento>();
                int idcategoria = 0;
                int idrecord = 0;
                foreach (int idConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle cls = new ClsFE_Consolle();
                    cls = cls.GetByPk(idConsolle);
                    if (cls != null)
                    {
                        idcategoria = cls.CodiceCategoria.Value;
                        idrecord = cls.ChiaveRecordCategoria.Value;
                        selectedFiles.Add(new Documento(idcategoria, idrecord));
                    }
                }

                if (selectedFiles.Count > 0)
                {
                    TelerikWinFormGriglie.frm_DigitaSignLogin frm = new TelerikWinFormGriglie.frm_DigitaSignLogin(selectedFiles, false);
                    frm.ShowDialog();
                    // The signed list is read after ShowDialog returns and before Dispose, while
                    // the form's state is still available.
                    List<Documento> lDocsFirmati = frm.lDocsFirmati;
                    if (lDocsFirmati != null && lDocsFirmati.Count > 0)
                    {
                        string msgErrore = "";
                        foreach (Documento file in lDocsFirmati)
                        {
                            ClsFE_Consolle clscons = new ClsFE_Consolle();
                            ClsFE_Consolle recCons = clscons.GetByPkDocumento(file.idCategoria, file.idDocumento);
                            recCons.StatoCodice = "FIR";
                            recCons.Update(ref msgErrore);
                        }
                    }
                    frm.Dispose();
                }
                else
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_812);
                    return false;
                }



                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds a DocumentoFE for each existing console record from its category, record key,
        /// provider firm code, original file name and console record ID. It then delegates the
        /// sending to Cls_FE_GestioneNotifiche.InvioSdi.
        /// </summary>
        public bool SDK_FE_InvioSDI(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref int inumFattInviate, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                List<DocumentoFE> selectedFiles = new List<DocumentoFE>();
                int idcategoria = 0;
                int idrecord = 0;
                string idSdiProviderAssociato = "";
                string nomefileOriginale = "";
                foreach (int idConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle cls = new ClsFE_Consolle();
                    cls = cls.GetByPk(idConsolle);
                    if (cls != null)
                    {
                        idcategoria = cls.CodiceCategoria.Value;
                        idrecord = cls.ChiaveRecordCategoria.Value;
                        idSdiProviderAssociato = cls.CodiceDittaZalveNixormatica;
                        nomefileOriginale = cls.NomeFileOriginale;
                        selectedFiles.Add(new DocumentoFE(idcategoria, idrecord, idSdiProviderAssociato, nomefileOriginale, cls.ID_Record.Value));
                    }
                }

               // The counter is reset so it counts only the invoices sent by this call, whatever
               // value the caller passed in.
               inumFattInviate = 0;
                return Cls_FE_GestioneNotifiche.InvioSdi(selectedFiles, ref inumFattInviate, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Removes the signed copy of each listed document and returns its console record to "ARC".
        /// The loop keeps going after a failure, so one bad record does not stop the others. Any
        /// failure sets the result to false and appends a line naming the category, document and
        /// console ID.
        /// </summary>
        public bool SDK_FE_EliminaFirmato(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                bool esito = true;
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsSecurity oSecurity = new ClsSecurity();
                if (!oSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Digital_Sign, false))
                {
                    strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_134, oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Digital_Sign));
                    return false;
                }

                int idcategoria = 0;
                int idrecord = 0;
                foreach (int idConsolle in ListIdConsolle)
                {

                    ClsFE_Consolle cls = new ClsFE_Consolle();
                    cls = cls.GetByPk(idConsolle);
                    if(cls!=null)
                    {
                        idcategoria = cls.CodiceCategoria.Value;
                        idrecord = cls.ChiaveRecordCategoria.Value;
                        ClsDocumento cld = new ClsDocumento();
                        // The ClsDocumento created on the previous line is replaced by the record
                        // that is loaded here.
                        cld = ClsDocumento.GetDocumentoById(idcategoria, idrecord, false);
                        // A document that is not signed is counted as a failure and is not
                        // changed.
                        if (!cld.IsFirmato)
                        {
                            esito = false;
                            strErrori = strErrori + "Attenzione il file non è firmato. Categoria: " + idcategoria + " Documento: " + idrecord + " Record Consolle: " + idConsolle + Environment.NewLine;
                        }
                        else
                        {
                            // The console state changes only after the signature has been deleted,
                            // so a failed deletion leaves the record in its current state.
                            if (!cld.DeleteFirmatoByFE())
                            {
                                esito = false;
                                strErrori = strErrori + "Attenzione errore nella cancellazione della firma del  file . Categoria: " + idcategoria + " Documento: " + idrecord + " Record Consolle: " + idConsolle + Environment.NewLine;
                            }
                            else
                            { 
                                //aggiorno stato in consolle
                                ClsFE_Consolle clscons = new ClsFE_Consolle();
                                ClsFE_Consolle recCons = clscons.GetByPkDocumento(idcategoria, idrecord);
                                recCons.StatoCodice = "ARC";
                                string msgErrore = "";
                                if (!recCons.Update(ref msgErrore))
                                {
                                    esito = false;
                                    strErrori = strErrori + "Attenzione errore nel' aggiornamento stato in consolle. Categoria: " + idcategoria + " Documento: " + idrecord + " Record Consolle: " + idConsolle + Environment.NewLine;
                                }
                            }
                        }
                    }
            
                }

                return esito;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
       }

        /// <summary>
        /// Returns true only when the parameter can be read for the current firm and login and,
        /// trimmed and lower-cased, equals "s". For example " S " gives true, while "Si", an empty
        /// value or a failed read give false.
        /// </summary>
        public bool bRinominaFEImport()
        {
            string rinomina = string.Empty;
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_RINOMINA_NOMEFILE_XML_IMPORT, ClsFramework.CodiceDitta, ClsFramework.Login, out rinomina)
                    && rinomina.Trim().ToLower() == "S".ToLower())
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// After initialisation, fills dtElencoConsolle with the rows for the given console IDs by
        /// delegating to GetAllCollectionConsolle, whose result is returned as is.
        /// </summary>
        public bool SDK_FE_GetConsolleBF(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle,ref DataTable dtElencoConsolle, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

               return ClsFE_Consolle.GetAllCollectionConsolle(ListIdConsolle, ref dtElencoConsolle, ref strErrori);
              
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Passes numreg 0 and a null date, which fails the manual-registration test in the full
        /// overload, so only Note is saved.
        /// </summary>
        public bool SDK_FE_Update_Dati_Consolle(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, string Note, ref string strErrori)
        {
            return this.SDK_FE_Update_Dati_Consolle(aziendaBus, dittaBus, operatoreBus, IdConsolle, Note, 0, null,ref strErrori);
        }
        /// <summary>
        /// Saves the note on one console record and, when a positive registration number and a real
        /// date are given, also stores them and links the document to that accounting entry. The
        /// previous number and date are captured first so the link is only requested when either
        /// one actually changes. A missing console record returns false without a message.
        /// </summary>
        public bool SDK_FE_Update_Dati_Consolle(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, string Note, int numreg, DateTime? datareg, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsFE_Consolle clscons = new ClsFE_Consolle();
                clscons = clscons.GetByPk(IdConsolle);
                if (clscons == null)
                {
                    return false;
                }
                // The stored number and date are copied before they can be overwritten, because
                // the association check below compares against the old values and also passes them
                // on.
                int? numregi = null;
                if (clscons.numeroregistrazione != null)
                {
                    numregi = clscons.numeroregistrazione.Value;
                }
                DateTime? dtRegi = null;
                if (clscons.dataregistrazione != null)
                {
                    dtRegi = clscons.dataregistrazione.Value;
                }

                clscons.Note = Note;
                bool bAssociaRegManuale = false;
                // The manual-registration branch needs all three: numreg above zero, a non-null
                // date and a date other than DateTime.MinValue. Otherwise the registration fields
                // keep their stored values.
                if (numreg > 0 && datareg != null && datareg.Value != DateTime.MinValue)
                {
                    numregi = clscons.numeroregistrazione;
                    clscons.numeroregistrazione = numreg;
                    clscons.dataregistrazione = datareg.Value;
                    bAssociaRegManuale = true;
                }
                // One Update writes the note together with any new registration fields. The
                // association step runs only if this save succeeded.
                bool esito = clscons.Update(ref strErrori);
                if (esito && (bAssociaRegManuale))
                {
                    // The association is requested only when the number or the date differs from
                    // the stored one. For example, a stored number 15 with numreg 15 and the same
                    // date skips the call, and the method returns the Update result.
                    if (((numreg != 0 && !String.IsNullOrEmpty(numreg.ToString()) && numreg != numregi)
                        || (!String.IsNullOrEmpty(datareg.ToString()) && datareg != DateTime.MinValue && datareg != dtRegi)))
                    {
                        // Passes the new date and number followed by the previous date and number.
                        // A false result returns false after the console row has already been
                        // saved.
                        if (!clsKeyBusSalvataggio.Chek_AssociaRegistrazionePrimaNotaManualmente(aziendaBus, dittaBus, clscons.CodiceCategoria.Value, clscons.ChiaveRecordCategoria.Value, clscons.dataregistrazione.Value, clscons.numeroregistrazione.Value, dtRegi, numregi, ref strErrori))
                        {
                            return false;
                        }
                    }
                }
                return esito;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        #endregion FUNZIONI SDK
    }
}
