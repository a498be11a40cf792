using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.IO;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace PelvoVia
{
    /// <summary>
    /// Static-only class. The bool-returning entry points wrap their bodies in try/catch and report
    /// a failure through an error string or through ClsException instead of letting it propagate.
    /// </summary>
    public class ClsXml
    {
        /// <summary>
        /// Element names of the single-document descriptor and of the ListaDocumenti file used for
        /// PDF splitting. System.Xml.Linq matches these names exactly, case-sensitively and with no
        /// namespace, so a descriptor whose elements are in a namespace will not match any of them.
        /// </summary>
        const String TAG_LISTA_DOCUMENTI = "ListaDocumenti";
        const String TAG_DOCUMENTO = "Documento";
        const String TAG_DA_PAGINA = "DaPagina";
        const String TAG_A_PAGINA = "APagina";
        const String TAG_FILES = "Files";
        const String TAG_PATH = "Path";
        const String TAG_OGGETTO = "Oggetto";
        const String TAG_TIPODOC = "TipoDoc";
        const String TAG_DOCKEY = "DocKey";
        const String TAG_CHIAVE = "Chiave";
        const String TAG_ATTRIBUTI = "Attributi";

        /// <summary>
        /// Element names read by GetDatiFromXml_lotti for each Lotto of a ListaLotti batch file.
        /// </summary>
        const String TAG_LOTTI_LISTA_LOTTI = "ListaLotti";
        const String TAG_LOTTI_LOTTO = "Lotto";
        const String TAG_LOTTI_CODDESCRITTIVO = "CodDescrittivo";
        const String TAG_LOTTI_TIPOLOGIADOC = "TipologiaDocumento";
        const String TAG_LOTTI_CLASSERAGGR = "ClasseRaggruppamento";
        const String TAG_LOTTI_ANNOIMPRONTA = "AnnoImpostaZalveNix";
        const String TAG_LOTTI_CODANAGRAFICADITTAIMPRINF = "CodAnagraficaDittaImprInf";
        const String TAG_LOTTI_SALTACONTROLLOPROGR = "SaltaControlliProgrConAltriLotti";
        const String TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO = "SaltaControlliProgrInLotto";
        const String TAG_LOTTI_NOTE = "Note";

        /// <summary>
        /// Names under DocDaAggiungere. Each child of Filtri is one filter: the child's own element
        /// name is the field, and its lower-case operatore and valore children hold the comparison.
        /// </summary>
        const String TAG_LOTTI_DOCDAAGGIUNGERE = "DocDaAggiungere";
        const String TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA = "Categoria";
        const String TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA = "CodCategoria";
        const String TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI = "Filtri";
        const String TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE = "operatore";
        const String TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE = "valore";

        /// <summary>
        /// Runs ArchiviazioneAutomaticaFatturaElettronicaTramiteXml on each .xml file that
        /// GetFilesFromPath returns for the folder and writes one log line per file. A file that
        /// fails to archive does not stop the loop. The method returns false only when the folder
        /// is missing, no xml files are found, a log write fails or an exception escapes; files
        /// archived before that point stay archived.
        /// </summary>
        public static bool ArchiviazioneFatturazioneElettronicaTramiteXml(string pathCartella, bool bCancellaFileDaArchiviare,  String nomeFileAssolutoLog, string CodiceDittaImpInf, out String strMsgErrore,ref List<Object> FileArchiviatiCorrettamente,bool bSovrascrivi
            ,string PathFileFattureElettroniche)
        {
            try
            {
                strMsgErrore = "";
                // Precondition: the folder must exist and be reachable before the method touches
                // the log or any file.
                if (!ClsGestoreFiles.EsistenzaCartella(pathCartella, false))
                {
                    strMsgErrore = "La cartella  " + pathCartella + " non è esistente o raggiungibile";
                    return false;
                }
                // A null list is reported as "not found or unreachable", while an empty list is
                // reported as plain "not found", so a caller can tell the two cases apart from the
                // message.
                List<String> ListaFile = ClsGestoreFiles.GetFilesFromPath(pathCartella, ".xml", true);
                if (ListaFile == null)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella + " o non raggiungibile";
                    return false;
                }
                if (ListaFile.Count == 0)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella;
                    return false;
                }
                // Sets the static log path shared by every CustomLog call. The path stays set
                // after a successful run and is cleared only on a log failure. This first write
                // also checks that the log can be written before any file is processed.
                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog(" " + Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                String strSingleFileResult = "";
                // The caller's list is replaced here, not appended to. On the early returns above,
                // the caller keeps whatever list it passed in.
                FileArchiviatiCorrettamente = new List<Object>();
                foreach (String strXmlPathFileName in ListaFile)
                {

                    // Each file gets a new non-null list because the callee rejects a null list
                    // and replaces it on success. Merging the temporary list therefore adds only
                    // the current file's infoFile.
                    List<Object> FileArchiviatiCorrettamente_temp = new List<object>();
                    strSingleFileResult = "";
                    String log = "- File: " + strXmlPathFileName;

                    // Both message flags are passed as false; CodiceDittaImpInf, bSovrascrivi and
                    // PathFileFattureElettroniche are passed unchanged to every file.
                    if (ArchiviazioneAutomaticaFatturaElettronicaTramiteXml(strXmlPathFileName, bCancellaFileDaArchiviare, false, false, ref FileArchiviatiCorrettamente_temp, CodiceDittaImpInf,bSovrascrivi,PathFileFattureElettroniche,ref strSingleFileResult))
                    {
                        log += " correttamente archiviato ";
                        foreach (Object obj in FileArchiviatiCorrettamente_temp)
                        {
                            FileArchiviatiCorrettamente.Add(obj);
                        }
                    }
                    else
                    {
                        log = log + " non correttamente archiviato. Err: " + strSingleFileResult;
                    }
                    // Failing to log any single file aborts the whole run, even though that file
                    // may already be archived.
                    if (!ClsGestoreFiles.CustomLog(log + Environment.NewLine))
                    {
                        strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }
                   
                }
                return true;
            }
            catch (Exception ex)
            {
                // Only the exception message is kept. FileArchiviatiCorrettamente still holds the
                // files merged before the exception.
                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Fills obj from a single-document descriptor, and fills pathFileDaArchiviare from the one
        /// Path tag when a Files section exists. A format problem sets strMsgErrore and returns
        /// false. An exception goes to ClsException instead and leaves strMsgErrore as it was. The
        /// presence checks use Descendants and so match at any depth, but DocKey and Attributi are
        /// read only as direct children of the root.
        /// </summary>
        private static bool GetDatiFromXml(String pathXml, ref ClsBusSalvataggio obj, ref String pathFileDaArchiviare, ref String strMsgErrore)
        {
            try
            {
                // PreserveWhitespace keeps any spaces or line breaks around element text. The
                // Oggetto, TipoDoc, Path and Chiave field values below are used exactly as
                // written, with no trimming.
                XDocument doc = XDocument.Load(pathXml, LoadOptions.PreserveWhitespace);

                // ListaDocumenti marks the multi-document file handled by
                // CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf, so this reader refuses it.
                if (doc.Descendants(TAG_LISTA_DOCUMENTI).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " il file possiede il tag ListaDocumenti. File xml di formato non valido; questo tag può essere presente soltanto se viene richiamata la funzione di archiviazione massiva in presenza di un unico file pdf";
                    return false;
                }
                if (!(doc.Descendants(TAG_DOCUMENTO).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Documento mancante";
                    return false;
                }
                // Files is optional; without it, pathFileDaArchiviare keeps the caller's value.
                // Path is counted over the whole document, not only under Files, so two Path tags
                // anywhere are an error.
                if (doc.Descendants(TAG_FILES).Any())
                {
                    if (!(doc.Descendants(TAG_PATH).Any()))
                    {
                        strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Path mancante";
                        return false;
                    }
                    if (doc.Descendants(TAG_PATH).Count() > 1)
                    {
                        strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " sono presenti più tag Path";
                        return false;
                    }
                    pathFileDaArchiviare = doc.Descendants(TAG_PATH).First().Value.ToString();
                }

                if (!(doc.Descendants(TAG_OGGETTO).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Oggetto mancante";
                    return false;
                }
                // If several Oggetto tags exist, the first one in document order is used; the same
                // holds for TipoDoc.
                obj.CodiceOggetto = doc.Descendants(TAG_OGGETTO).First().Value.ToString();

                if (!(doc.Descendants(TAG_TIPODOC).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag TipoDoc mancante";
                    return false;
                }
                obj.TipoOggetto = doc.Descendants(TAG_TIPODOC).First().Value.ToString();
                if (!(doc.Descendants(TAG_DOCKEY).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag DocKey mancante";
                    return false;
                }
                // These checks only prove that DocKey and Chiave exist somewhere. The read below
                // still needs DocKey to be a direct child of the root.
                if (!(doc.Descendants(TAG_CHIAVE).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Chiave mancante";
                    return false;
                }

                // Azienda and ditta come from the current framework context, not from the XML.
                obj.AziendaBus = ClsFramework.AziendaBusiness;
                obj.DittaBUS = ClsFramework.DittaBusiness;
                
                // Reads only the Chiave elements directly under the root's DocKey. If DocKey sits
                // deeper, Element returns null, the call throws, and the outer catch turns that
                // into false.
                List<XElement> lista_chiavi = doc.Root.Element(TAG_DOCKEY).Elements(TAG_CHIAVE).ToList();

                obj.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                foreach (var item in lista_chiavi)
                {
                    ClsInfoSalvataggio info_salvataggio = new ClsInfoSalvataggio();
                    info_salvataggio.ListCampiValore = new Dictionary<string, string>();
                    // A key is non-principal unless its Principale attribute equals "S" in any
                    // letter case, so "s" also counts.
                    info_salvataggio.bPrincipale = false;
                    //leggo attributi
                    if (item.HasAttributes)
                    {
                        XAttribute attibute = item.Attribute("Principale");
                        if (attibute!=null)
                        {
                            if (attibute.Value.ToString().ToUpper()=="S")
                            {
                                info_salvataggio.bPrincipale = true;
                            }
                        }
                    }
                    //leggo gli elementi
                    if (item.HasElements)
                    {
                        // Each child of a Chiave becomes a field name and its text. For example,
                        // <Chiave Principale="S"><Numero>12</Numero></Chiave> gives Numero=12 plus
                        // codditt set to the current ditta, with bPrincipale true. codditt is
                        // added only when the Chiave has children. A repeated child name, or a
                        // child named codditt, makes Dictionary.Add throw, which ends in false.
                        foreach (var campo in item.Elements())
                        {
                            info_salvataggio.ListCampiValore.Add(campo.Name.LocalName, campo.Value);
                        }
                        //inserimento valori fissi
                        info_salvataggio.ListCampiValore.Add("codditt", ClsFramework.DittaBusiness);
                    }

                    // A Chiave with no child elements is still added, with an empty field
                    // dictionary and no codditt entry.
                    obj.ListaInfoSalvataggio.Add(info_salvataggio);
                }

                //estraggo i valori dalla sezione Attributi
                obj.ListCampiCategoriaValore = new Dictionary<string, string>();
                // Attributi is optional. If it is missing, Element returns null and the empty
                // catch leaves the dictionary empty. A duplicate child name stops the copy partway
                // and keeps the entries added before it.
                try
                {
                    List<XElement> ListAttributi = doc.Root.Element(TAG_ATTRIBUTI).Elements().ToList();
                    foreach (var item in ListAttributi)
                    {
                        obj.ListCampiCategoriaValore.Add(item.Name.LocalName, item.Value);
                    }
                }
                catch (Exception)
                {
                }

                return true;
            }
            catch (Exception ex)
            {
                // On an exception, strMsgErrore is not written; the text goes only to
                // ClsException.
                ClsException.GestException("Errore nella ricerca dei documenti. Err: " + ex.Message, enumErrorType.Custom, "GetDatiFromXml");
                return false;
            }

        }


        /// <summary>
        /// Each Lotto requires CodDescrittivo, a numeric TipologiaDocumento, AnnoImpostaZalveNix
        /// and CodAnagraficaDittaImprInf. Each Categoria requires a numeric CodCategoria, and each
        /// filter requires operatore and valore. The first missing or invalid value stops the read.
        /// </summary>
        private static bool GetDatiFromXml_lotti(string pathXml, ref ClsBusSalvataggio obj, ref String pathFileDaArchiviare,out List<infoLotto > listaLotto, ref String strMsgErrore)
        {
            // The out list is assigned before the try so that every return path, including an
            // early failure, gives the caller a non-null list.
            listaLotto = new List<infoLotto>();
            try
            {
                XDocument doc = null;
                try
                {
                    // Unlike GetDatiFromXml, this load does not preserve whitespace. Trimming
                    // below is applied field by field.
                    doc = XDocument.Load(pathXml);
                }
                catch
                {
                    // A file that cannot be loaded or parsed is reported to ClsException only, and
                    // strMsgErrore stays as it was.
                    ClsException.GestException("Errore in fase di lettura file xml per aggiunta file a lotti: " + pathXml, enumErrorType.Custom, "GetDatiFromXml_lotti");
                    return false;

                }
                

                if (!doc.Descendants(TAG_LOTTI_LISTA_LOTTI).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag ListaLottimancante";
                    return false;
                }
                if (!(doc.Descendants(TAG_LOTTI_LOTTO).Any()))
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Lotto mancante";
                    return false;
                }

                // Collects every Lotto at any depth, in document order. The first invalid Lotto
                // aborts the read, and the out list keeps the Lotto entries already added.
                List<XElement> listaLottixml = doc.Descendants(TAG_LOTTI_LOTTO).ToList();
                listaLotto = new List<infoLotto>();
                foreach (var itemLotto in listaLottixml)
                {
                    infoLotto infoLotto = new infoLotto();
                    ClsASLottiTestata lottoValue = new ClsASLottiTestata();

                    //codDescrittivo
                    if (!itemLotto.Descendants(TAG_LOTTI_CODDESCRITTIVO).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodDescrittivo mancante";
                        return false;
                    }
                    // The presence check uses Descendants, but the read uses Element, so
                    // CodDescrittivo must be a direct child of Lotto or the read throws. The value
                    // is stored untrimmed; ValidaDati trims it when checking.
                    lottoValue.CodDescrittivo = itemLotto.Element(TAG_LOTTI_CODDESCRITTIVO).Value.ToString();

                    //TipologiaDocumento
                    if (!itemLotto.Descendants(TAG_LOTTI_TIPOLOGIADOC).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag TipologiaDocumento mancante";
                        return false;
                    }
                    string TipologiaDocumento = itemLotto.Element(TAG_LOTTI_TIPOLOGIADOC).Value.ToString();
                    int TipologiaDocumentoInt = 0;
                    // int.TryParse with default styles accepts leading and trailing white space
                    // and a sign, so " 5 " gives 5, while "5a" or an empty value is rejected.
                    if (!int.TryParse(TipologiaDocumento, out TipologiaDocumentoInt))
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  TipologiaDocumento non numerico"; 
                        return false;
                    }
                    lottoValue.TipoDocumento = TipologiaDocumentoInt;

                    //ClasseRaggruppamento

                    if (itemLotto.Descendants(TAG_LOTTI_CLASSERAGGR).Any())
                    {
                        // ClasseRaggruppamento is optional, and an empty or blank value leaves the
                        // field unset. A value is checked as an int but stored as the trimmed
                        // text, so "07" stays "07".
                        String ClasseRaggruppamento = itemLotto.Element(TAG_LOTTI_CLASSERAGGR).Value.ToString().Trim() ;
                        int outValue = 0;
                        if (!String.IsNullOrEmpty(ClasseRaggruppamento))
                        {
                            if (!int.TryParse(ClasseRaggruppamento, out outValue))
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  ClasseRaggruppamento non numerico";
                                return false;
                            }
                            lottoValue.ClasseRaggruppamento = ClasseRaggruppamento;
                        }
                        
                    }

                    //AnnoImpostaZalveNix

                    if (!itemLotto.Descendants(TAG_LOTTI_ANNOIMPRONTA).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag AnnoImpostaZalveNix mancante";
                        return false;
                    }
                    // The tag is required but may be empty; empty text leaves AnnoImpostaZalveNix
                    // at its default. Values outside the short range, such as 40000, fail the
                    // parse and stop the read.
                    string AnnoImpostaImpronta = itemLotto.Element(TAG_LOTTI_ANNOIMPRONTA).Value.ToString().Trim(); ;
                    short AnnoImpostaImprontaInt = 0;
                    if (!String.IsNullOrEmpty(AnnoImpostaImpronta))
                    {
                        if (!short.TryParse(AnnoImpostaImpronta, out AnnoImpostaImprontaInt))
                        {
                            strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  AnnoImpostaZalveNix non numerico";
                            return false;
                        }
                        lottoValue.AnnoImpostaZalveNix = AnnoImpostaImprontaInt;
                    }
                    

                    //CodAnagraficaDittaImprInf

                    if (!itemLotto.Descendants(TAG_LOTTI_CODANAGRAFICADITTAIMPRINF).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodAnagraficaDittaImprInf mancante";
                        return false;
                    }
                    // Stored as written, without trimming.
                    lottoValue.CodiceAnagraficaDittaZalveNix = itemLotto.Element(TAG_LOTTI_CODANAGRAFICADITTAIMPRINF).Value.ToString();

                    //SaltaControlliProgrConAltriLotti
                    if (itemLotto.Descendants(TAG_LOTTI_SALTACONTROLLOPROGR).Any())
                    {
                        // Only an exact, upper-case "S" gives true; "s" or "Si" give false. A
                        // missing tag leaves the property at its default.
                        lottoValue.SaltaControlliProgrConAltriLotti = itemLotto.Element(TAG_LOTTI_SALTACONTROLLOPROGR).Value.ToString() == "S" ? true : false;

                    }
                    //SaltaControlliProgrInLotto
                    if (itemLotto.Descendants(TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO).Any())
                    {
                        lottoValue.SaltaControlliProgrInLotto = itemLotto.Element(TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO).Value.ToString() == "S" ? true : false;

                    }

                    //Note
                    if (itemLotto.Descendants(TAG_LOTTI_NOTE).Any())
                    {
                        lottoValue.Note = itemLotto.Element(TAG_LOTTI_NOTE).Value.ToString();
                    }

                    // The header is attached before the categories are read. Categories and
                    // filters are optional, so a Lotto can carry none.
                    infoLotto.Lotto = lottoValue;
                    //lista Categorie e filtri
                    if (itemLotto.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE).Any())
                    {
                        if (!itemLotto.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA).Any())
                        {
                            strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Categoria mancante";
                            return false;
                        }
                        // Descendants also picks up Categoria elements nested anywhere under this
                        // Lotto, not only those inside DocDaAggiungere.
                        var listaCategorie = itemLotto.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA).ToList();
                        List<infoCategoria> listaInfoCategoria = new List<infoCategoria>();
                        foreach (var itemCat in listaCategorie)
                        {
                            //CodCategoria
                            if (!itemCat.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA).Any())
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodCategoria mancante";
                                return false;
                            }
                            infoCategoria dettCategoria = new infoCategoria();
                            // CodCategoria is trimmed and must be an int, since
                            // GetDocumentiFromFiltroXml uses it to load the category and run the
                            // search.
                            String CodCategoria = itemCat.Element(TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA).Value.ToString().Trim();
                            int CodCategoriaInt = 0;
                            if (!int.TryParse(CodCategoria, out CodCategoriaInt))
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodCategoria non correttamente valorizzato.";
                                return false;
                            }
                            dettCategoria.codCategoria = CodCategoriaInt;

                            //Filtri
                            if (itemCat.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI).Any())
                            {
                                List<infoFiltro> listainfoFiltro = new List<infoFiltro>();
                                // Only the children of the first Filtri element are read. Each
                                // child is one filter, whatever its name.
                                var lisFiltri = itemCat.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI).Elements().ToList();
                                foreach (var itemfiltro in lisFiltri)
                                {
                                    //operatore e valore
                                    if (!itemfiltro.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE).Any())
                                    {
                                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " Filtro senza operatore impostato tag operatore mancante";
                                        return false;
                                    }
                                    if (!itemfiltro.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE).Any())
                                    {
                                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " Filtro senza operatore impostato tag valore mancante";
                                        return false;
                                    }
                                    infoFiltro dettFiltro = new infoFiltro();
                                    // For example,
                                    // <Filtri><NumeroDoc><operatore>=</operatore><valore>12</valore></NumeroDoc></Filtri>
                                    // gives field NumeroDoc, operator "=" and value "12". The
                                    // operator is checked later, in GetDocumentiFromFiltroXml.
                                    dettFiltro.campoFiltro = itemfiltro.Name.LocalName;
                                        dettFiltro.operatyoreFiltro = itemfiltro.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE).Value.ToString().Trim();
                                        dettFiltro.valoreFiltro = itemfiltro.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE).Value.ToString().Trim();
                                    


                                    listainfoFiltro.Add(dettFiltro);
                                }
                                // The filter list is set only when Filtri exists.
                                // GetDocumentiFromFiltroXml checks for null before it uses the
                                // list.
                                dettCategoria.ListainfoFiltri = listainfoFiltro;

                            }
                            listaInfoCategoria.Add(dettCategoria);
                        }
                        infoLotto.ListainfoCategoria = listaInfoCategoria;
                    }

                    listaLotto.Add(infoLotto);
                }

                return true;
            }
            catch (Exception ex)
            {
                // An exception goes to ClsException only, and strMsgErrore stays as it was.
                ClsException.GestException("Errore in fase di lettura file xml per aggiunta file a lotti. " + ex.Message, enumErrorType.Custom, "GetDatiFromXml_lotti");
                return false;
            }

        }




        /// <summary>
        /// Fills busSalvataggioSDK and pathFileDaArchiviare from a descriptor without archiving
        /// anything. Every problem goes to ClsException instead of a message parameter. It checks
        /// the descriptor with File.Exists and does not check the file named by Path.
        /// </summary>
        public static bool RicercaTramiteXml(string pathXml, ref ClsBusSalvataggio busSalvataggioSDK, ref String pathFileDaArchiviare)
        {
            try
            {
                if (!File.Exists(pathXml))
                {
                    ClsException.GestException("Il file " + pathXml + " non è esistente o raggiungibile", enumErrorType.Custom, "RicercaTramiteXml");
                    return false;
                }

                String strMsg = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref strMsg))
                {
                    ClsException.GestException(strMsg, enumErrorType.Custom, "RicercaTramiteXml");
                    return false;
                }
                // A non-empty message after a successful read is also treated as a failure.
                if (!String.IsNullOrEmpty(strMsg))
                {
                    ClsException.GestException(strMsg, enumErrorType.Custom, "RicercaTramiteXml");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Errore nella ricerca dei documenti. Err: " + ex.Message, enumErrorType.Custom, "RicercaTramiteXml");
                return false;
            }
        }
 


        /// <summary>
        /// Archives the FatturaElettronica file named by one descriptor. It reads the descriptor,
        /// locates the invoice, reads its version and TipoDocumento, maps these to a
        /// ClsFE_TipoDocumento and its category, then inserts a new document or, with bsovrascrivi,
        /// overwrites the single record already archived for the same keys. Only the insert path
        /// also updates ClsFE_Consolle. listaInfoFileArchiviati must not be null and is replaced by
        /// a one-item list on success.
        /// </summary>
        public static bool ArchiviazioneAutomaticaFatturaElettronicaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare,bool bVisMsgFileArchiviato, bool bVisMsgFileNonArchiviato, ref List<object> listaInfoFileArchiviati, string CodiceDittaImpInf, bool bsovrascrivi, string PathFileFattureElettroniche, ref string strMsgErrore)
        {
            try
            {
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }
                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                String pathFileDaArchiviare = "";
                String strMsg = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref strMsg))
                {
                    strMsgErrore = strMsg;
                    return false;
                }

                // A Path that does not exist is dropped, so the lookup falls back to the output
                // folder below.
                if (!String.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                    {
                        pathFileDaArchiviare = "";
                    }
                }

                // Fallback: looks in PathFileFattureElettroniche for a file named as
                // GetNomeFilesFromPath names the descriptor, so the descriptor and the invoice
                // must share that name. When the folder argument is empty, the path stays empty
                // and the existence check after this fails.
                if (String.IsNullOrEmpty(pathFileDaArchiviare))
                    {
                    if (!String.IsNullOrEmpty(PathFileFattureElettroniche))
                        {
                        //Provo a cercare nella cartella di Output delle fatture elettroniche
                        string NomeFattElettr = ClsGestoreFiles.GetNomeFilesFromPath(pathXml);
                        pathFileDaArchiviare = Path.Combine(PathFileFattureElettroniche,NomeFattElettr);
                        }
                            
                        }
                        if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                        {
                        strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                        return false;
                    }

                        string strTipoDoc = "";
                        Utility.ClsVersione.VersioneFatturaElettronica iVersioneFatturaElettronica;
                        // If the version cannot be determined, the method returns false and leaves
                        // strMsgErrore unchanged.
                        if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(pathFileDaArchiviare, out iVersioneFatturaElettronica))
                        {
                        return false;
                    }
                        String strMsgErroreValXml = "";
                        // Only versions 1.1 and 1.2.1 are handled. For any other version both
                        // branches are skipped, strTipoDoc stays empty, and the type lookups run
                        // with an empty type.
                        if (iVersioneFatturaElettronica == Utility.ClsVersione.VersioneFatturaElettronica.VersioneFatturaElettronica_1_1)
                        {
                        FattElettr_1_1.FatturaElettronicaType FattElettr11 = null;
                        // The file is deserialized before it is validated, so a file that cannot
                        // be deserialized throws here and reaches the outer catch.
                        FattElettr11 = (FattElettr_1_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(pathFileDaArchiviare, typeof(FattElettr_1_1.FatturaElettronicaType));
                        Lanveren.BusinessObject.GestoreFramework.ClsXml clsXml = new Lanveren.BusinessObject.GestoreFramework.ClsXml();
                        // Schema validation runs only when the ControllaValidazioneXml parameter
                        // is on. Otherwise any file that deserializes is accepted.
                        if (ClsParametri.getControllaValidazioneXml())
                        {
                            if (!clsXml.ValidazioneXml(pathFileDaArchiviare, clsXml.XsdFatturaElettronica_v1_1, ref strMsgErroreValXml))
                            {
                                strMsgErrore = "Attenzione file xml non validato. " + Environment.NewLine + strMsgErroreValXml;
                                return false;
                            }
                        }

                        //estraggo il tipdocumento
                        try
                        {
                            // Only the first FatturaElettronicaBody is used. A missing body, or a
                            // null anywhere along this chain, throws, and the catch returns the
                            // exception text.
                            strTipoDoc = FattElettr11.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                        }
                        catch(Exception expt)
                        {
                            strMsgErrore = "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + Environment.NewLine + expt.ToString();
                            return false;
                        }

                    }
                        else if (iVersioneFatturaElettronica == Utility.ClsVersione.VersioneFatturaElettronica.VersioneFatturaElettronica_1_2__1)
                        {
                        FattElettr_1_2_1.FatturaElettronicaType FattElettr121 = null;
                        FattElettr121 = (FattElettr_1_2_1.FatturaElettronicaType)Lanveren.BusinessObject.Utilities.Utility.ClsUtilityXml.DeSerializeFromFile(pathFileDaArchiviare, typeof(FattElettr_1_2_1.FatturaElettronicaType));

                        Lanveren.BusinessObject.GestoreFramework.ClsXml clsXml = new Lanveren.BusinessObject.GestoreFramework.ClsXml();
                        if (ClsParametri.getControllaValidazioneXml())
                        { 
                            if (!clsXml.ValidazioneXml(pathFileDaArchiviare, clsXml.XsdFatturaElettronica_v1_2_1, ref strMsgErroreValXml))
                            {
                                strMsgErrore = "Attenzione file xml non validato. " + Environment.NewLine + strMsgErroreValXml;
                                return false;
                            }
                        }

                        //estraggo il tipdocumento
                        try
                        {
                            // Same extraction as for 1.1, on the 1.2.1 type: first body only, and
                            // any null along the chain ends in the catch with the exception text.
                            strTipoDoc = FattElettr121.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                        }
                        catch (Exception expt)
                        {
                            strMsgErrore = "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + Environment.NewLine + expt.ToString();
                            return false;
                        }

                    }




                    String serie = "";

                   
                    ClsFE_TipoDocumento clsFETipoDocumento = null;
                        // Types that use a series look up the row for type plus the series
                        // extracted from the file. When that finds nothing, or the type uses no
                        // series, the row stored with "*" is used. For example, type X with series
                        // B and no (X,B) row falls back to (X,"*").
                        if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(strTipoDoc))
                        {
                            if (!ClsFE_TipoDocumento.EstraiSerie(pathFileDaArchiviare, true, out serie, out strMsgErroreValXml))
                            {
                                strMsgErrore = "Errore durante l'estrazione della serie. " + Environment.NewLine + strMsgErroreValXml;
                                return false;
                            }
                            clsFETipoDocumento = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(strTipoDoc, serie);
                        }
                        if (clsFETipoDocumento == null)
                        {
                            clsFETipoDocumento = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(strTipoDoc, "*");
                        }



                        if (clsFETipoDocumento == null)
                        {
                            strMsgErrore = "Il tipo documento con chiave gestinale " + strTipoDoc + " non è esistente.";
                        return false;
                    }


                    // The category comes from the ClsFE_TipoDocumento row, not from the
                    // descriptor. It must exist, and later it must also be among the categories
                    // mapped to the Oggetto.
                    TestaCategoria testaCategoria = TestaCategoria.GetByPk(clsFETipoDocumento.CodiceCategoria);
                    if (testaCategoria == null)
                    {
                        strMsgErrore = "Categoria associata al tipo documento " + strTipoDoc + " non è esistente.";
                        return false;
                    }
                    // When the caller gives no code, the preferred associated anagrafica ditta is
                    // used. The code is needed only for the ClsFE_Consolle update.
                    if (String.IsNullOrEmpty(CodiceDittaImpInf))
                    {
                        ClsASZalveNixAnagrafiDitte ClsASZalveNixAnagrafiDitte = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();
                        if (ClsASZalveNixAnagrafiDitte == null)
                        {
                            strMsgErrore = "Ditta impronta anagrafica non associata alla ditta corrente.";
                            return false;
                        }
                        CodiceDittaImpInf = ClsASZalveNixAnagrafiDitte.Codice;
                    }


                    // At least one archiving category must be configured for the
                    // Oggetto/TipoOggetto pair from the descriptor; otherwise nothing is looked up
                    // or saved.
                    if (Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto).Count == 0)
                    {
                        strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                        return false;
                    }


                    // A temporary document used only to check the mapping and to search for
                    // records already archived under the same keys.
                    ClsDocumento doc = new ClsDocumento(null);
                    ClsInfoBus clsBusSalvataggio = SetBusSalvataggio(busSalvataggioSDK); 

                    doc.BusSalvataggio = clsBusSalvataggio;
                    string strErrors = "";
                    // A failed mapping check returns a fixed message; the detail in strErrors is
                    // not included.
                    if (doc.ControllaMappatura(doc.BusSalvataggio, false, out strErrors))
                    {
                        doc.BusSalvataggio = clsBusSalvataggio;
                        // Judging by its use below, the result maps a category code (the key) to
                        // the document ids archived under the descriptor's keys.
                        var dati_ricerca = doc.BusSalvataggio.GetRicercaDocumenti(false);

                        // Decision table: no existing record, or bsovrascrivi false, gives a new
                        // insert; several records with overwrite gives a refusal; exactly one
                        // record with overwrite gives an update. For example, one existing record
                        // with bsovrascrivi false still creates a second document.
                        if (dati_ricerca.Count == 0 || !bsovrascrivi) //Questo se il campo sovrascrivi è a False ( ovvero il nostro standard normale )
                        {
                            Dictionary<int, string> DicCategorie = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(doc.BusSalvataggio.CodiceOggetto, doc.BusSalvataggio.TipoOggetto);

                            List<int> CodCategorie = new List<int>();
                            if (DicCategorie != null)
                            {
                                foreach (var item in DicCategorie)
                                {
                                    CodCategorie.Add(item.Key);
                                }
                            }
                            // The invoice type's category must be one of the categories mapped to
                            // the Oggetto. For example, with mapped categories {3,7} and the type
                            // mapped to 5, nothing is saved.
                            if (!CodCategorie.Contains(testaCategoria.Codice.Value))
                            {
                                strMsgErrore = "Attenzione la categoria " + testaCategoria.Descrizione + "  associata alla fattura elettronica " + pathFileDaArchiviare + " non risulta mappata";
                                return false;
                            }

                            if (CodCategorie.Count > 0)
                            {
                                // Document id 0 is passed for the new document in the invoice
                                // type's category. The descriptor's bus, XML origin and file are
                                // then attached to it.
                                ClsDocumento _documento = ClsDocumento.GetDocumentoById(testaCategoria.Codice.Value, 0, false);
                                _documento.BusSalvataggio = clsBusSalvataggio;
                                _documento.BusSalvataggio.FromXml = true;

                                _documento.BusSalvataggio.Provenienza = enumTipoProvenienza.XML;

                                // The file content is loaded before the name and paths are set.
                                // The thumbnail flag follows the CreaThumb parameter.
                                _documento.LoadStreamFromfile(pathFileDaArchiviare, false);
                                _documento.PathCompletoFile = pathFileDaArchiviare;
                                _documento.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime(); // se il Parametro CreaThumb è Si, in fase di archiviazione verrà 
                                //  creata la thumb - Nome ClsParametri.cs            ClsParametri.setControlloAbilitaCreazioneAnteprime

                                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);

                                _documento.SetNomeFile(nomeFile);
                                // The original file is kept unless the caller asked for it to be
                                // deleted.
                                _documento.MantieniFileOriginale = !bCancellaFileDaArchiviare;

                                string strErrori = string.Empty;
                                // Mapping or save failures return false here without setting
                                // strMsgErrore.
                                if (!_documento.AggiornaAtributiDaMappatura(out strErrori)) { return false; }
                                if (!_documento.SalvaDocumento()) { return false; }


                                // The operation is recorded as ARC, or as FIR when the saved
                                // document is signed.
                                int progrConsolla = 0;
                                string TipoOperazione = "ARC";
                                if (_documento.IsFirmato)
                                {
                                    TipoOperazione = "FIR";
                                }
                                string strMsgErrore1 = "";
                                // The document is already saved at this point, so a failed
                                // ClsFE_Consolle update returns false while the archived document
                                // remains.
                                if (!ClsFE_Consolle.AggiornaConsolle(ClsFramework.CodiceDitta, CodiceDittaImpInf, clsFETipoDocumento, _documento, true, TipoOperazione, ref progrConsolla, ref strMsgErrore1))
                                {
                                    strMsgErrore = "Elaborazione terminata in errore, " + strMsgErrore1;
                                    return false;
                                }

                                // The caller's list is replaced with one entry describing the
                                // saved document: signed flag, category, record key and relative
                                // path.
                                listaInfoFileArchiviati = new List<object>();

                                infoFile dett = new infoFile();
                                dett.bFirmato = _documento.IsFirmato;
                                dett.codCategoria = _documento.IdCategoria.Value;
                                dett.chiaveRecord = _documento.IdDocumento.Value;
                                dett.nomeFile_Relativo = _documento.PathRelativoFile;

                                listaInfoFileArchiviati.Add(dett);


                                return true;
                            }
                            else
                            {
                                strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Categoria associata non trovata.";
                                return false;
                            }
                        }
                        else if (dati_ricerca.Count > 1 & bsovrascrivi == true)
                        {
                            strMsgErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." +
                                            "Questo documento, in origine possedeva " + dati_ricerca.Count +
                                            " record archiviati in automatico. L'attuale configurazione multireport prevede solo l'archiviazione di 1 documento." +
                                            Environment.NewLine + "Procedere con l'archiviazione manuale.";

                            return false;
                        }
                        else if(dati_ricerca.Count==1 & bsovrascrivi==true)
                        {
                            //Questo è il caso in cui abbiamo solo un archiviato su 10 moduli, per cui potrebbe essere quello corretto
                            foreach (var KeyPair in dati_ricerca)
                            {
                                int CodiceTestata = KeyPair.Key;

                                // The single category entry must hold exactly one document id to
                                // be overwritten.
                                if (KeyPair.Value.Count != 1)
                                {
                                    //questo non dovrebbe mai accadere
                                    strMsgErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." +
                                           "Questo documento, in origine possedeva " + dati_ricerca.Count +
                                           " record archiviati in automatico. L'attuale configurazione multireport prevede solo l'archiviazione di 1 documento." +
                                           Environment.NewLine + "Procedere con l'archiviazione manuale.";

                                    return false;
                                }
                               
                                foreach (int CodDocumento in KeyPair.Value)
                                {
                                   ClsDocumento _documento = ClsDocumento.GetDocumentoById(CodiceTestata,CodDocumento, false, false);

                                    //controllo FirmatoDigitalmente
                                    if (_documento.IsFirmato)
                                    {
                                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file archiviato in modo automatico risulta firmato digitalmente";
                                        return false;
                                    }

                                    //Controllo non sia associato a lotti aperti, chiusi e firmati
                                    int IdLotto = 0;

                                    // A document that belongs to a Lotto in any state is never
                                    // overwritten.
                                    if (_documento.IsInLotto(out IdLotto))
                                    {
                                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file già archiviato in modo automatico risulta essere associato a lotti aperti, chiusi o firmati";
                                        return false;
                                    }

                                    _documento.BusSalvataggio = clsBusSalvataggio;
                                    _documento.BusSalvataggio.FromXml = true;

                                    _documento.BusSalvataggio.Provenienza = enumTipoProvenienza.XML;

                                        _documento.LoadStreamFromfile(pathFileDaArchiviare, false);

                                    string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);

                                    _documento.SetNomeFile(nomeFile);
                                    _documento.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                                        _documento.PathCompletoFile = pathFileDaArchiviare;
                                        // This update path also sets the download path, which the
                                        // insert paths do not set.
                                        _documento.PathCompletoFileDowload = pathFileDaArchiviare;
                                    _documento.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime(); // se il Parametro CreaThumb è Si, in fase di archiviazione verrà 
                                    //  creata la thumb - Nome ClsParametri.cs            ClsParametri.setControlloAbilitaCreazioneAnteprime



                                        //Qui deve effettuare l'aggiornamento
                                        if (!_documento.AggiornaAtributiDaMappatura(out strErrors))
                                    {
                                            strMsgErrore = "Aggiornamento non effettuato, errore nella mappatura degli attributi." + strErrors;
                                        return false;
                                    }

                                        // The overwrite is saved through SalvaDocumentoByFE, not
                                        // through SalvaDocumento as on the insert path.
                                        if (!_documento.SalvaDocumentoByFE())
                                        {

                                            strMsgErrore = "Aggiornamento non effettuato, errore nel salvataggio dei dati." + strErrors;
                                        return false;
                                    }

                                    listaInfoFileArchiviati = new List<object>();

                                    infoFile dett = new infoFile();
                                    dett.bFirmato = _documento.IsFirmato;
                                    dett.codCategoria = _documento.IdCategoria.Value;
                                    dett.chiaveRecord = _documento.IdDocumento.Value;
                                    dett.nomeFile_Relativo = _documento.PathRelativoFile;

                                    listaInfoFileArchiviati.Add(dett);


                                    return true;
                                    }
                            }
                        }




                    }
                    else
                    {
                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Mappatuira non corretta.";
                        return false;
                    }
                
              

                return false;
            }
            catch (Exception ex)
            {
                // The exception text is appended to any message already set during the run.
                strMsgErrore = strMsgErrore+" Error:" + ex.Message;
                return false;
            }

        }





        /// <summary>
        /// Archives the file named by the descriptor, or a same-named .pdf next to it, always as a
        /// new document in the first mapped category, with no search for records already archived.
        /// While it saves, ClsException collects messages in DatabaseError mode so that a save
        /// failure can be reported from the collected list.
        /// </summary>
        public static bool ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare,
           ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }
                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                String pathFileDaArchiviare = "";
                String strMsg = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref strMsg))
                {
                    strMsgErrore = strMsg;
                    return false;
                }

                if (!String.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                    {
                        pathFileDaArchiviare = "";
                    }
                }

                // Fallback: the folder and extension-less name that the ClsGestoreFiles helpers
                // give for the descriptor, plus ".pdf". This matches the pairs written by
                // CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf.
                if (String.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    string nomeFileSenzaEst = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);
                    string percorso = ClsGestoreFiles.GetPathFromFile(pathXml);
                    pathFileDaArchiviare = Path.Combine(percorso, nomeFileSenzaEst + ".pdf");
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                {
                    strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }




                if (Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto).Count == 0)
                {
                    strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                    return false;
                }

                // The current message type is saved so it can be restored after the save. The
                // error list is cleared so that only messages from this save are read back.
                ClsStrutture.enumMessaggeType prec = ClsException.TipoMessaggio;
              
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DatabaseError;

                ClsDocumento doc = new ClsDocumento(null);
                ClsInfoBus clsBusSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                doc.BusSalvataggio = clsBusSalvataggio;
                Dictionary<int, string> DicCategorie = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(doc.BusSalvataggio.CodiceOggetto, doc.BusSalvataggio.TipoOggetto);

                List<int> CodCategorie = new List<int>();
                if (DicCategorie != null)
                {
                    foreach (var item in DicCategorie)
                    {
                        CodCategorie.Add(item.Key);
                    }
                }
                if (CodCategorie.Count > 0)
                {
                    // CodCategorie[0] is the first key in the dictionary's enumeration order. With
                    // several mapped categories, only that one receives the document.
                    ClsDocumento _documento = ClsDocumento.GetDocumentoById(CodCategorie[0], 0, false);
                    _documento.BusSalvataggio = clsBusSalvataggio;
                    _documento.BusSalvataggio.FromXml = true;

                    _documento.BusSalvataggio.Provenienza = enumTipoProvenienza.XML;

                    _documento.LoadStreamFromfile(pathFileDaArchiviare, false);
                    _documento.PathCompletoFile = pathFileDaArchiviare;

                    string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);

                    _documento.SetNomeFile(nomeFile);
                    _documento.MantieniFileOriginale = !bCancellaFileDaArchiviare;

                    string strErrori = string.Empty;
                    // A mapping failure returns false without setting strMsgErrore.
                    if (!_documento.AggiornaAtributiDaMappatura(out strErrori)) { return false; }
                    // The bus is detached after the attributes have been mapped, so SalvaDocumento
                    // runs with no BusSalvataggio attached.
                    _documento.BusSalvataggio = null;
                    if (!_documento.SalvaDocumento())
                    {
                        // The messages ClsException collected during the save are appended to
                        // strMsgErrore.
                        String strMsgErr = Extension.GetDescrizioneErrore(ClsException.GetListaMessaggiErrore());
                        strMsgErrore = strMsgErrore + Environment.NewLine + strMsgErr;
                        ClsException.TipoMessaggio = prec;
                        return false;
                    }

                    listaInfoFileArchiviati = new List<object>();

                    infoFile dett = new infoFile();
                    dett.bFirmato = _documento.IsFirmato;
                    dett.codCategoria = _documento.IdCategoria.Value;
                    dett.chiaveRecord = _documento.IdDocumento.Value;
                    dett.nomeFile_Relativo = _documento.PathRelativoFile;

                    listaInfoFileArchiviati.Add(dett);
                    // The previous message type is restored on success and after a save failure.
                    ClsException.TipoMessaggio = prec;
                    return true;
                }
                else
                {
                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Categoria associata non trovata.";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strMsgErrore = strMsgErrore+" Error:" + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Same descriptor and file lookup as the four-argument overload, plus a search for records
        /// already archived under the same keys. No record gives a new document in the first mapped
        /// category; one record is overwritten when it is unsigned and in no Lotto; several records
        /// are refused. There is no overwrite flag, so an existing record is always replaced.
        /// </summary>
        public static bool ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare,
           bool bVisMsgFileArchiviato, bool bVisMsgFileNonArchiviato, ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }
                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                String pathFileDaArchiviare = "";
                String strMsg = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref strMsg))
                {
                    strMsgErrore = strMsg;
                    return false;
                }

                if (!String.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                    {
                        pathFileDaArchiviare = "";
                    }
                }

                if (String.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    string nomeFileSenzaEst = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);
                    string percorso = ClsGestoreFiles.GetPathFromFile(pathXml);
                    pathFileDaArchiviare = Path.Combine(percorso, nomeFileSenzaEst + ".pdf");
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                {
                    strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }




                if (Lanveren.Model.DB.XMLGest_LinkOggettiCategorie_Testa.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto).Count == 0)
                {
                    strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                    return false;
                }
                ClsDocumento doc = new ClsDocumento(null);
                ClsInfoBus clsBusSalvataggio = SetBusSalvataggio(busSalvataggioSDK);

                doc.BusSalvataggio = clsBusSalvataggio;
                string strErrors = "";
                if (doc.ControllaMappatura(doc.BusSalvataggio, false, out strErrors))
                {
                    doc.BusSalvataggio = clsBusSalvataggio;
                    var dati_ricerca = doc.BusSalvataggio.GetRicercaDocumenti(false);

                    // For example, a first run finds no record and inserts. A second run with the
                    // same keys finds exactly one record and updates it in place.
                    if (dati_ricerca.Count == 0)
                    {
                        Dictionary<int, string> DicCategorie = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(doc.BusSalvataggio.CodiceOggetto, doc.BusSalvataggio.TipoOggetto);

                        List<int> CodCategorie = new List<int>();
                        if (DicCategorie != null)
                        {
                            foreach (var item in DicCategorie)
                            {
                                CodCategorie.Add(item.Key);
                            }
                        }
                        if (CodCategorie.Count > 0)
                        {
                            // As in the other overload, the first key in the dictionary's
                            // enumeration order is the target category.
                            ClsDocumento _documento = ClsDocumento.GetDocumentoById(CodCategorie[0], 0, false);
                            _documento.BusSalvataggio = clsBusSalvataggio;
                            _documento.BusSalvataggio.FromXml = true;

                            _documento.BusSalvataggio.Provenienza = enumTipoProvenienza.XML;

                            _documento.LoadStreamFromfile(pathFileDaArchiviare, false);
                            _documento.PathCompletoFile = pathFileDaArchiviare;

                            string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);

                            _documento.SetNomeFile(nomeFile);
                            _documento.MantieniFileOriginale = !bCancellaFileDaArchiviare;

                            string strErrori = string.Empty;
                            if (!_documento.AggiornaAtributiDaMappatura(out strErrori)) { return false; }
                            if (!_documento.SalvaDocumento()) { return false; }

                            listaInfoFileArchiviati = new List<object>();

                            infoFile dett = new infoFile();
                            dett.bFirmato = _documento.IsFirmato;
                            dett.codCategoria = _documento.IdCategoria.Value;
                            dett.chiaveRecord = _documento.IdDocumento.Value;
                            dett.nomeFile_Relativo = _documento.PathRelativoFile;

                            listaInfoFileArchiviati.Add(dett);


                            return true;
                        }
                        else
                        {
                            strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Categoria associata non trovata.";
                            return false;
                        }
                    }
                    else if (dati_ricerca.Count > 1)
                    {
                        strMsgErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." +
                                        "Questo documento, in origine possedeva " + dati_ricerca.Count +
                                        " record archiviati in automatico. L'attuale configurazione multireport prevede solo l'archiviazione di 1 documento." +
                                        Environment.NewLine + "Procedere con l'archiviazione manuale.";

                        return false;
                    }
                    else if(dati_ricerca.Count==1)
                    {
                        //Questo è il caso in cui abbiamo solo un archiviato su 10 moduli, per cui potrebbe essere quello corretto
                        foreach (var KeyPair in dati_ricerca)
                        {
                            int CodiceTestata = KeyPair.Key;

                            if (KeyPair.Value.Count != 1)
                            {
                                //questo non dovrebbe mai accadere
                                strMsgErrore = "Impossibile effettuare l'archiviazione Automatica per il documento corrente." +
                                       "Questo documento, in origine possedeva " + dati_ricerca.Count +
                                       " record archiviati in automatico. L'attuale configurazione multireport prevede solo l'archiviazione di 1 documento." +
                                       Environment.NewLine + "Procedere con l'archiviazione manuale.";

                                return false;
                            }
                            // The loop returns on its first pass, so only the single id checked
                            // above is updated.
                            foreach (int CodDocumento in KeyPair.Value)
                            {
                                ClsDocumento _documento = ClsDocumento.GetDocumentoById(CodiceTestata, CodDocumento, false, false);

                                //controllo FirmatoDigitalmente
                                if (_documento.IsFirmato)
                                {
                                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file archiviato in modo automatico risulta firmato digitalmente";
                                    return false;
                                }

                                //Controllo non sia associato a lotti aperti, chiusi e firmati
                                int IdLotto = 0;

                                if (_documento.IsInLotto(out IdLotto))
                                {
                                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file già archiviato in modo automatico risulta essere associato a lotti aperti, chiusi o firmati";
                                    return false;
                                }

                                _documento.BusSalvataggio = clsBusSalvataggio;
                                _documento.BusSalvataggio.FromXml = true;

                                _documento.BusSalvataggio.Provenienza = enumTipoProvenienza.XML;

                                _documento.LoadStreamFromfile(pathFileDaArchiviare, false);

                                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);

                                _documento.SetNomeFile(nomeFile);
                                _documento.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                                _documento.PathCompletoFile = pathFileDaArchiviare;
                                //Qui deve effettuare l'aggiornamento
                                if (!_documento.AggiornaAtributiDaMappatura(out strErrors))
                                {
                                    strMsgErrore = "Aggiornamento non effettuato, errore nella mappatura degli attributi." + strErrors;
                                    return false;
                                }

                                // The update is saved through SalvaDocumento, unlike the
                                // FatturaElettronica path, which uses SalvaDocumentoByFE.
                                if (!_documento.SalvaDocumento())
                                {

                                    strMsgErrore = "Aggiornamento non effettuato, errore nel salvataggio dei dati." + strErrors;
                                    return false;
                                }

                                listaInfoFileArchiviati = new List<object>();

                                infoFile dett = new infoFile();
                                dett.bFirmato = _documento.IsFirmato;
                                dett.codCategoria = _documento.IdCategoria.Value;
                                dett.chiaveRecord = _documento.IdDocumento.Value;
                                dett.nomeFile_Relativo = _documento.PathRelativoFile;

                                listaInfoFileArchiviati.Add(dett);

                                return true;
                            }
                        }
                    }




                }
                else
                {
                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Mappatuira non corretta.";
                    return false;
                }



                return false;
            }
            catch (Exception ex)
            {
                strMsgErrore = strMsgErrore + " Error:" + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Folder loop of the generic path: each .xml file goes through the six-argument
        /// ArchiviazioneAutomaticaTramiteXml, with the same logging, merge and failure rules as the
        /// FatturaElettronica folder method.
        /// </summary>
        public static bool ArchiviazioneAutomaticaMassiva(string pathCartella, bool bCancellaFileDaArchiviare, String nomeFileAssolutoLog, out String strMsgErrore,ref List<Object> FileArchiviatiCorrettamente)
        {
            try
            {
                strMsgErrore = "";
                if (!ClsGestoreFiles.EsistenzaCartella(pathCartella, false))
                {
                    strMsgErrore = "La cartella  " + pathCartella + " non è esistente o raggiungibile";
                    return false;
                }
                List<String> ListaFile = ClsGestoreFiles.GetFilesFromPath(pathCartella, ".xml", true);
                if (ListaFile == null)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella + " o non raggiungibile";
                    return false;
                }
                if (ListaFile.Count == 0)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella;
                    return false;
                }
                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog(" " + Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                String strSingleFileResult = "";
                FileArchiviatiCorrettamente = new List<Object>();
                foreach (String strXmlPathFileName in ListaFile)
                {

                    List<Object> FileArchiviatiCorrettamente_temp = new List<object>();
                    strSingleFileResult = "";
                    String log = "- File: " + strXmlPathFileName;
                    // A failing file is only logged with its message, and the loop continues with
                    // the next file.
                    if (ArchiviazioneAutomaticaTramiteXml(strXmlPathFileName, bCancellaFileDaArchiviare, false, false, ref FileArchiviatiCorrettamente_temp, ref strSingleFileResult))
                    {
                        log += " correttamente archiviato ";
                        foreach (Object obj in FileArchiviatiCorrettamente_temp)
                        {
                            FileArchiviatiCorrettamente.Add(obj);
                        }
                    }
                    else
                    {
                        log = log + " non correttamente archiviato. Err: " + strSingleFileResult ;
                    }
                    if (!ClsGestoreFiles.CustomLog(log + Environment.NewLine))
                    {
                        strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }
                    
                }
                return true;
            }
            catch (Exception ex)
            {
                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Checks that the XML file, the PDF and the work folder exist, then delegates the split.
        /// Any exception from loading or writing becomes an error message here.
        /// </summary>
        public static bool PreparaziooneArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf( string pathXml, string pathPdf, string pathCartellaDiLavoro, out String strMsgErrore)
        {
            try
            {
                strMsgErrore = "";
                if (!ClsGestoreFiles.EsistenzaFile(pathXml, false))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile( pathPdf, false))
                {
                    strMsgErrore = "Il file " + pathPdf + " non è esistente o raggiungibile";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaCartella( pathCartellaDiLavoro, false))
                {
                    strMsgErrore = "La cartella  " + pathCartellaDiLavoro + " non è esistente o raggiungibile";
                    return false;
                }

                return CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf( pathXml, pathPdf, pathCartellaDiLavoro, ref strMsgErrore);
            }
            catch (Exception ex)
            {
                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }


        }
        /// <summary>
        /// For each Documento directly under ListaDocumenti, extracts pages DaPagina to APagina of
        /// pathPdf into &lt;name&gt;_NNNNNN.pdf and saves that Documento as &lt;name&gt;_NNNNNN.xml
        /// in the work folder. Numbering starts at 1 in document order. The first failure stops the
        /// split, and the pairs already written stay on disk.
        /// </summary>
        private static bool CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf(string pathXml, string pathPdf, string pathCartellaDiLavoro, ref string strMsgErrore)
        {
            string nomeFileSenzaEst =ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);
            // This load has no try of its own; load errors reach the catch of the caller.
            XDocument doc = XDocument.Load(pathXml);
            if (!doc.Descendants(TAG_LISTA_DOCUMENTI).Any())
            {
                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " il file non possiede il tag ListaDocumenti. File xml di formato non valido.";
                return false;
            }
            if (!(doc.Descendants(TAG_DOCUMENTO).Any()))
            {
                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Documento mancante";
                return true;
            }
            // Only Documento elements that are direct children of a ListaDocumenti are split.
            List<XElement> lista_documenti = doc.Descendants(TAG_LISTA_DOCUMENTI).Elements(TAG_DOCUMENTO).ToList();
            //preparo le pagine da estrarre e genero io un nuovo xml.
            int i = 1;
            foreach (XElement Elem_doc in lista_documenti)
            {
                if (Elem_doc.Descendants(TAG_FILES).Any())
                {
                    // Files is removed from the in-memory element so that the saved descriptor has
                    // no Path. Archiving then falls back to the PDF with the same name. The source
                    // XML file is not changed.
                    Elem_doc.Descendants(TAG_FILES).Remove();
                }
                if (!Elem_doc.Descendants(TAG_DA_PAGINA).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag DaPagina mancante";
                    return false;
                }
                // DaPagina is read as a direct child and must parse as an int.
                string daPag_S = Elem_doc.Element(TAG_DA_PAGINA).Value.ToString();
                int daPag_int = 0;
                if (!int.TryParse(daPag_S, out daPag_int))
                {

                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  DaPagina non numerico";
                    return false;
                }
                // APagina has no presence check; when it is missing, Element returns null and the
                // exception reaches the caller's catch.
                string APag_S = Elem_doc.Element(TAG_A_PAGINA).Value.ToString();
                int Apag_int = 0;
                if (!int.TryParse(APag_S, out Apag_int))
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  APagina non numerico";
                    return false;
                }
                // The number is zero-padded to six digits, so 1 gives "000001" and 12 gives
                // "000012". Numbers above 999999 simply get more digits.
                string suffix = FormattaNumerazioneDocumento(i);
                String singlePath = Path.Combine(pathCartellaDiLavoro, nomeFileSenzaEst + "_" + suffix + ".pdf");
                  
                ClsGestorePdf clsGestorePdf = new ClsGestorePdf();

                // Cuts the page range into singlePath, using the blank-page tolerance from the
                // barcode parameters. Failure text is written into strMsgErrore by CreaPdf.
                if (!clsGestorePdf.CreaPdf(pathPdf, daPag_int, Apag_int, true, singlePath,false,ClsParametriBarcode.GetPercentualeTolleranzaPaginaBianca(),ref strMsgErrore)) { return false; }

                //adesso costruisco il nuovo xml da mettere con il pdf.
                String singleXmlPath = Path.Combine(pathCartellaDiLavoro, nomeFileSenzaEst + "_" + suffix + ".xml");

                // XElement.Save writes the element as the document root. This lets GetDatiFromXml
                // find DocKey and Attributi as direct children of the root.
                Elem_doc.Save(singleXmlPath);
                i++;
            }
            return true;
        }

        /// <summary>
        /// The custom format "000000" pads with leading zeros to at least six digits.
        /// </summary>
        private static string FormattaNumerazioneDocumento(int i)
        {
            String suffix = "000000";
           return  i.ToString(suffix);
          
        }


        
        /// <summary>
        /// Runs a Lotto batch from one XML file. Each Lotto is found by CodDescrittivo or created,
        /// or reopened when closed. It is then filled with the visible documents found by its
        /// categories and filters, reloaded and closed. Problems with one Lotto are logged and the
        /// loop continues; a failed document search stops the whole run with false. strMsgErrore is
        /// reused as a running message, so on success it holds the text of the last step.
        /// </summary>
        public static bool AggiungiFileALottiTramiteXml(string pathXml,String nomeFileAssolutoLog, out String strMsgErrore)
        {
            strMsgErrore = "";
            try
            {

                // The log path is set and tested before the input is checked, so even a missing
                // input file gets logged.
                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog("ASSOCIAZIONE BATCH DOCUMENTI A LOTTI  " + Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stasto possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaFile(pathXml, false))
                {
                    strMsgErrore = "Il file per aggiunta documenti a lotti: " + pathXml + " non è esistente o raggiungibile";
                    ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                    return false;
                }
                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                String pathFileDaArchiviare = "";
                String strMsg = "";
                List<infoLotto> listaLotti = new List<infoLotto>(); 
                if (!GetDatiFromXml_lotti(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare,out listaLotti, ref strMsg))
                {
                    strMsgErrore = strMsg;
                    ClsGestoreFiles.CustomLog(strMsg + Environment.NewLine);
                    return false;
                }

                if(listaLotti.Count==0)
                {
                    strMsgErrore = "Non è stato possibile ottenere la struttura dati dei lotti da file xml";
                    ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                    return false;
                }

                //leggo la configurazione dei lotti
                string valoreRE = "";
                // A LOGCOMPLETOARCHIVIAZIONELOTTI value of "S", in any case, turns on full
                // tracing. Without it, only errors are written to the log.
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LOGCOMPLETOARCHIVIAZIONELOTTI, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreRE);
                bool strTraccia = false;
                if (!String.IsNullOrEmpty(valoreRE))
                {
                    if(valoreRE.ToString().ToUpper()== "S")
                    {
                        strTraccia = true ;
                    }
                }

                
                foreach (infoLotto itemLotto in listaLotti)
                {
                    // A foreach iteration variable cannot be passed by ref, so CreaLotto receives
                    // this local instead.
                    infoLotto LottoOrig = itemLotto;
                    if (!ClsGestoreFiles.CustomLog("LOTTO:I  " + itemLotto.Lotto.CodDescrittivo + Environment.NewLine))
                    {
                        strMsgErrore = "Non è stasto possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }
                    ClsASLottiTestata lottoAdesso = null;
                   // ValidaDati returns the existing Lotto with the same CodDescrittivo, or null
                   // when there is none.
                   if( ValidaDati(itemLotto,out lottoAdesso,out strMsgErrore))
                    { 
                        // A missing Lotto is created and a Lotto with Stato "C" is reopened; a
                        // Lotto in any other state is used as it is.
                        if (lottoAdesso==null)
                        {
                            //creo il lotto 
                            if( CreaLotto(ref LottoOrig, out strMsgErrore))
                            {
                                strMsgErrore = "Lotto creato. " + strMsgErrore + Environment.NewLine;
                                lottoAdesso = LottoOrig.Lotto;
                                if (strTraccia)
                                {
                                    ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                                }
                            }
                            else
                            {
                                // If creation fails, the failure is logged and this Lotto is
                                // skipped, with no search and no close.
                                lottoAdesso = null;
                                strMsgErrore = "Non è stasto possibile creare il lotto. Err " + strMsgErrore + Environment.NewLine;
                                ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                            }
                            
                        }
                        else if (lottoAdesso.Stato  =="C" )
                        {
                            //riapro il lotto
                            if(!lottoAdesso.ApriLotto(out strMsgErrore))
                            {
                                strMsgErrore = "Non è stasto possibile riaprire il  il lotto chiuso. " + strMsgErrore + Environment.NewLine;
                                ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                                // If it cannot be reopened, this Lotto is skipped.
                                lottoAdesso = null;
                            }
                            else
                            {
                                strMsgErrore = "Lotto riaperto. " + Environment.NewLine;
                                if (strTraccia)
                                {
                                    ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                                }

                            }
                            
                        }

                        if (lottoAdesso !=null)
                        {
                           //devo fare la ricerca e aggiungere i file ai lotti
                           string strMsgErroreRicerca = "";
                            bool bErrori = false;
                           // Collects the matching documents over all the categories of this
                           // Lotto; the search returns null on any error.
                           List<Lanveren.BusinessObject.Utilities.Utility.Documento> ListaDocumenti= GetDocumentiFromFiltroXml(itemLotto,out strMsgErroreRicerca,out bErrori);
                            // A non-empty search log is always written to the log, with a prefix
                            // only when it reports an error.
                            if (strMsgErroreRicerca!=String.Empty)
                            {
                                if (bErrori)
                                {
                                    strMsgErrore = "Errore nell'estrazione dei documenti:  " + strMsgErroreRicerca;
                                }
                                else
                                {
                                    strMsgErrore = strMsgErroreRicerca;
                                }
                                ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                            }
                            // A search error stops the whole batch. This Lotto stays open, and the
                            // Lotto entries already processed keep their changes.
                            if (bErrori)
                            {
                                ClsGestoreFiles.LogFilePath = "";
                                return false;
                            }

                            foreach (Lanveren.BusinessObject.Utilities.Utility.Documento  itemDocumento in ListaDocumenti)
                            {
                                // An id that no longer loads into a document is skipped without a
                                // log entry.
                                ClsDocumento documento = ClsDocumento.GetDocumentoById(itemDocumento.idCategoria, itemDocumento.idDocumento, false);
                                if(documento!=null)
                                { 
                                    //DOC NON VISIBILE ALL'UTENTE
                                    if (documento.PermessoDoc== ClsStrutture.enumPermessi.Nessuno)
                                    {
                                        strMsgErrore = strMsgErrore + Environment.NewLine;
                                        strMsgErrore = strMsgErrore + "Documento - id:" + documento.IdDocumento + " non visibile all'utente " + Environment.NewLine;
                                        ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                                    }
                                    else
                                   {
                                        bool bErroriInsert = false;
                                        string strErr = "";
                                        strMsgErrore = strMsgErrore + Environment.NewLine;
                                        strMsgErrore = strMsgErrore + "Documento -  id:" + documento.IdDocumento + Environment.NewLine;
                                        //provo a fare l'inserimento in lotto
                                        if (!documento.InsertIntoLotto(out strErr))
                                        {
                                            strMsgErrore = strMsgErrore + strErr + Environment.NewLine;
                                            bErroriInsert = true;
                                        }
                                        else
                                        {
                                            strMsgErrore = strMsgErrore+ "Inserimento in lotto effettuato.";
                                        }
                                        if (strTraccia || bErroriInsert)
                                        {
                                            ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                                        }
                                    }


                                }
                            }

                            // The Lotto is reloaded by its code before closing, so the close works
                            // on the saved state after the inserts.
                            lottoAdesso = ClsASLottiTestata.GetByPk(lottoAdesso.Codice);
                            List<Lanveren.BusinessObject.Utilities.Utility.Documento>  listaDocsNonFirmati = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                           string log = "";
                             // A close failure is only logged; the batch goes on to the next
                             // Lotto.
                             if(!lottoAdesso.ChiudiLotto(out listaDocsNonFirmati,ref log,out strMsgErrore)    )
                            {
                                ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                            }
                        }

                    }
                    else
                    {
                        // If validation fails, for example because CodDescrittivo is blank, the
                        // message is logged and the Lotto is skipped.
                        strMsgErrore = "Non è stasto possibile validare il lotto. " + strMsgErrore + Environment.NewLine;
                        ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine);
                    }

                    

                }
                // The shared log path is cleared only on this normal end and on the early returns
                // that clear it explicitly.
                ClsGestoreFiles.LogFilePath = "";
                return true;
            }
            catch (Exception ex)
            {
                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// For each category of the Lotto, builds a filter list, runs
        /// ClsDocumento.GetListaDocumenti, and collects the ids paired with their category. Any
        /// problem returns null with bErrori true and the reason in log, so one failing category
        /// discards the results of every other category.
        /// </summary>
        private static List<Lanveren.BusinessObject.Utilities.Utility.Documento> GetDocumentiFromFiltroXml(infoLotto _lotto, out string log,out  bool bErrori)
        {
            log = "";
            bErrori = false;
            try
            {
                List<Lanveren.BusinessObject.Utilities.Utility.Documento> ListaDocumenti = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                //comporrò le categorie ed i filtri
                foreach (infoCategoria itemCategoria in _lotto.ListainfoCategoria)
                {
                    List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> filtri = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
                    //devo caricare la classe categoria
                    Lanveren.BusinessObject.GestoreFramework.ClsCategoria categoria = new Lanveren.BusinessObject.GestoreFramework.ClsCategoria(null);
                    // A category code that does not load is reported as non-existent and stops the
                    // search.
                    if (categoria.ValorizzaClasseCategoriaByCodice(itemCategoria.codCategoria))
                    {
                        //agiungo di base il codice ditta
                        Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico FiltroGenericoDitta = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                        // Every search is limited to the current ditta. A category without a
                        // CodiceDitta column makes corpoDitta null, and the resulting exception
                        // ends in the catch.
                        Lanveren.BusinessObject.GestoreFramework.CorpoCategoria corpoDitta = categoria.GetCorpoByNomeColonna("CodiceDitta");
                        FiltroGenericoDitta.NomeFiltro = corpoDitta.Nome;
                        FiltroGenericoDitta.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(corpoDitta.Tipo);
                        FiltroGenericoDitta.Operatore = "=";
                        FiltroGenericoDitta.Valore = Lanveren.BusinessObject.GestoreFramework.ClsFramework.CodiceDitta;
                        filtri.Add(FiltroGenericoDitta);



                        //agiungo di base operatore revisione impostato a S
                        Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico FiltroUltimaRevisionePresente = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                        // When the category has an "Ultima Revisione" field, only documents with
                        // that field equal to "S" are searched.
                        Lanveren.BusinessObject.GestoreFramework.CorpoCategoria corpoRevisionePresente = categoria.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                        if (corpoRevisionePresente != null)
                        {
                            FiltroUltimaRevisionePresente.NomeFiltro = corpoRevisionePresente.Nome;
                            FiltroUltimaRevisionePresente.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(corpoRevisionePresente.Tipo);
                            FiltroUltimaRevisionePresente.Operatore = "=";
                            FiltroUltimaRevisionePresente.Valore ="S";
                            filtri.Add(FiltroUltimaRevisionePresente);
                        }



                        //compongo i filtri
                        if (itemCategoria.ListainfoFiltri != null)
                        {
                            foreach (infoFiltro itemFiltri in itemCategoria.ListainfoFiltri)
                            {
                                //controllo correttezza operatore
                                if (!Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico.checkopertoreFiltro(itemFiltri.operatyoreFiltro))
                                {
                                    log = log + " operatore filtro :" + itemFiltri.operatyoreFiltro + " non valido.";
                                    bErrori = true;
                                    return null;
                                }

                                //verifico se il filtro sia corretto
                                Lanveren.BusinessObject.GestoreFramework.ClsXMLGestMappaturaTagFiltriCampiCategorie campoCategoria = Lanveren.BusinessObject.GestoreFramework.ClsXMLGestMappaturaTagFiltriCampiCategorie.GetCorpo(itemCategoria.codCategoria, itemFiltri.campoFiltro);
                                if (campoCategoria != null)
                                {
                                    //il campo è corretto lo aggiungo ai filtri...
                                    Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico FiltroGenerico = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                                    Lanveren.BusinessObject.GestoreFramework.CorpoCategoria corpo = categoria.CorpoCAT.Find(c => c.NumCampo == campoCategoria.CodCampoCategoria);
                                    if (corpo != null)
                                    {
                                        FiltroGenerico.NomeFiltro = corpo.Nome;
                                        FiltroGenerico.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera(corpo.Tipo);
                                        FiltroGenerico.Operatore = itemFiltri.operatyoreFiltro;
                                        // For between, valore must contain a space and is
                                        // lowercased before the split. "10 20" gives Valore "10"
                                        // and Valore2 "20". With two spaces, as in "10  20", the
                                        // split yields "10" and "", because String.Split keeps
                                        // empty entries.
                                        if (FiltroGenerico.Operatore.Trim().ToLower() == "between")
                                        {
                                            if (itemFiltri.valoreFiltro.Trim().ToLower().Contains(" "))
                                            {

                                                string[] valori = itemFiltri.valoreFiltro.ToLower().Split(" ".ToCharArray());
                                                FiltroGenerico.Valore = valori[0].Trim();
                                                FiltroGenerico.Valore2 = valori[1].Trim();

                                            }
                                            else
                                            {
                                                log = log + " operatore filtro :" + itemFiltri.operatyoreFiltro + " non valido.";
                                                bErrori = true;
                                                return null;
                                            }
                                        }
                                        else
                                        {
                                            // All other operators use valore as read, already
                                            // trimmed when the XML was parsed.
                                            FiltroGenerico.Valore = itemFiltri.valoreFiltro;
                                        }
                                        filtri.Add(FiltroGenerico);
                                    }
                                    else
                                    {
                                        log = log + " Categoria con codice :" +
                                            itemCategoria.codCategoria + " tag xml:" +
                                            itemFiltri.campoFiltro + "  corrispondente a codice campo categoria : " +
                                            campoCategoria.CodCampoCategoria + " inesistente in categoria";
                                        bErrori = true;
                                        return null;
                                    }
                                }
                                else
                                {
                                    log = log + " Categoria con codice :" + itemCategoria.codCategoria + " tag xml:" +
                                        itemFiltri.campoFiltro + "  non presenti in mappatura xml";
                                    bErrori = true;
                                    return null;
                                }


                            }
                        }

                        //estarggo i documenti secondo i filtri impostati                  
                        List<Int32> ListaDoc = ClsDocumento.GetListaDocumenti(itemCategoria.codCategoria, filtri);

                        // A null or empty result for any one category is treated as an error and
                        // ends the whole search.
                        if (ListaDoc != null)
                        {
                            if (ListaDoc.Count > 0)
                            {
                                // The ids are appended in the order returned; ids already
                                // collected for other categories are not removed.
                                for (int i = 0; i < ListaDoc.Count; i++)
                                {
                                    Lanveren.BusinessObject.Utilities.Utility.Documento doc = new Lanveren.BusinessObject.Utilities.Utility.Documento();
                                    doc.idDocumento = ListaDoc[i];
                                    doc.idCategoria = itemCategoria.codCategoria;
                                    ListaDocumenti.Add(doc);
                                }
                            }
                            else
                            {
                                log = log + " Categoria con codice " + itemCategoria.codCategoria + " i filtri impostati non hanno prodotto risultati.";
                                bErrori = true;
                                return null;
                            }
                        }
                        else
                        {
                            log = log + " Categoria con codice " + itemCategoria.codCategoria + " i filtri impostati non hanno prodotto risultati.";
                            bErrori = true;
                            return null;
                        }


                    }
                    else
                    {
                        log = log + " Categoria con codice " + itemCategoria.codCategoria + " inesistente";
                        bErrori = true;
                        return null;
                    }

                }

                return ListaDocumenti;
            }
            catch (Exception ex)
            {
                log = log + " Errore nella ricerca dei documenti. Err: " + ex.Message;
                bErrori = true;
                return null;
            }
                 
        }
        /// <summary>
        /// Validates the Lotto header and inserts it; an Insert result of -1 means failure. The
        /// message type is switched to DatabaseError and the error list cleared so that the
        /// messages from Valida can be gathered into msgError. A failed Insert returns false with
        /// msgError empty.
        /// </summary>
        private static bool CreaLotto(ref infoLotto lotto , out string msgError)
        {
            msgError="";
            try
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType precMsg = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.DatabaseError;
                ClsException.AzzeraListaMessaggiErrore();
                if (lotto.Lotto.Valida())
                {
                    bool result = !(lotto.Lotto.Insert() == -1);
                    ClsException.TipoMessaggio = precMsg;
                    return result;

                }
                else
                {
                    msgError = "Errore nella validazione del lotto: ";
                    List<Lanveren.BusinessObject.Utilities.Utility.ClsErrore> messaggi = ClsException.GetListaMessaggiErrore();
                    if(messaggi!=null)
                    {
                        foreach(ClsErrore itemMSg in messaggi)
                        {
                            msgError = msgError + itemMSg.Descrizione + Environment.NewLine;
                        }
                    }
                    // The list is cleared and the previous message type restored, so later callers
                    // do not see these validation messages.
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = precMsg;
                    return false;

                }
              
            }
            catch (Exception ex)
            {
                msgError = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Checks only that CodDescrittivo is not blank, then looks for an existing Lotto with the
        /// trimmed code. The first match is returned; with no match the result is null, which the
        /// caller takes to mean the Lotto must be created.
        /// </summary>
        private static bool ValidaDati(infoLotto _Lotto,out ClsASLottiTestata lottoEsistente,out string strMsgErrore)
        {
            strMsgErrore = "";
            lottoEsistente = null;
            try
            {
                strMsgErrore = "";

      
                //controllo codice descrittivo
                if (String.IsNullOrEmpty(_Lotto.Lotto.CodDescrittivo.Trim()))
                {
                    strMsgErrore = "Il codice descrittivo lotto non è stato impostato";
                    return false;
                }

                //controllo se esisteva un lotto già presente
                ClsASLottiTestata_Collection  coll = ClsASLottiTestata.GetbyCodDescrittivo(_Lotto.Lotto.CodDescrittivo.Trim());

                if(coll!=null)
                { 
                    //estraggo il primo
                    if(coll.Count>0)
                    {
                        lottoEsistente = coll[0];
                    }
                        
                    
                }
        
                return true;
            }
            catch (Exception ex)
            {
                strMsgErrore = "Errore nella validazione dei dati. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds the ClsInfoBus that ClsDocumento works with by assigning thirteen members of the
        /// ClsBusSalvataggio one by one. The archiving methods then set FromXml and Provenienza
        /// through the document's BusSalvataggio.
        /// </summary>
        public static ClsInfoBus SetBusSalvataggio(ClsBusSalvataggio busSalvataggioSDK)
        {
            var obj = new ClsInfoBus();
            obj.ListaInfoSalvataggio = busSalvataggioSDK.ListaInfoSalvataggio;
            obj.DataRowMappatura = busSalvataggioSDK.DataRowMappatura;
            obj.AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua;
            obj.AziendaBus = busSalvataggioSDK.AziendaBus;
            obj.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
            obj.DittaBUS = busSalvataggioSDK.DittaBUS;
            obj.Provenienza = busSalvataggioSDK.Provenienza;
            obj.Registro = busSalvataggioSDK.Registro;
            obj.Serie = busSalvataggioSDK.Serie;
            obj.Tipo = busSalvataggioSDK.Tipo;
            obj.TipoOggetto = busSalvataggioSDK.TipoOggetto;
            obj.UtenteBUS = busSalvataggioSDK.UtenteBUS;
            obj.ListCampiCategoriaValore = busSalvataggioSDK.ListCampiCategoriaValore;
            return obj;
        }


    }
}
