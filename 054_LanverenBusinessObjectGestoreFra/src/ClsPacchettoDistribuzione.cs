/*
 * Builds a signed, zipped distribution package (PdD) from documents chosen out of conserved lots,
 * and queries filtered conservation metadata. For each distinct lot among the selected documents,
 * CreaPacchettoDistribuzione copies the lot's index file, its XSD files and the chosen documents
 * into the temporary folder App\PdD_tmp under the application path. While copying, it reads signer
 * data and hashes from the copies and, for conserved lots, checks each document hash against the
 * clear index. It fills a PdD object, serializes it to IPdD.xml, signs it, stores the signed index
 * in the database and compresses the temporary folder into the target file. RawString is an
 * XML-serializable wrapper that writes its text unescaped.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Linq;
using System.Xml.Schema;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Wraps an XML fragment so that XmlSerializer writes it as markup rather than as escaped text.
    /// ReadXml keeps the element's inner XML and WriteXml writes Value back unchanged, so the
    /// content must already be well-formed XML.
    /// </summary>
    public class RawString : IXmlSerializable
    {
        public string Value { get; set; }
        /// <summary>
        /// Returning null here is what IXmlSerializable allows when no schema is provided.
        /// </summary>
        public System.Xml.Schema.XmlSchema GetSchema()
        {
            return (null);
        }
        public void ReadXml(System.Xml.XmlReader reader)
        {
            Value = reader.ReadInnerXml();
        }
        public void WriteXml(System.Xml.XmlWriter writer)
        {
            writer.WriteRaw(Value);
        }
    }
    /// <summary>
    /// Distribution-package logic built on the conservation-package helpers it inherits (index
    /// loading, file info extraction, PIndex identifiers).
    /// </summary>
    public class ClsPacchettoDistribuzione : ClsPacchettoConservazione
    {
        /// <summary>
        /// Returns filtered metadata rows for a document type into dtValoriFiltrati. The result is
        /// true on success and false with a message in Errore on failure or exception.
        /// </summary>
        public static bool GetMetadatiFiltrati(int CodiceTipoDocumento,List<ClsFiltroGenerico> _filtri, int numRecTop, ref DataTable dtValoriFiltrati, ref string Errore)
        {
            try
            {
                // The structure of the conservation index table is brought up to date for this
                // document type before querying it; if that fails, nothing is queried.
                if (!AggiornaStruturaTabellaIndiciConservazione(CodiceTipoDocumento, ref Errore))
                {
                    return false;
                }

                // Set to true only for a user who is not a conservator but is a verifier; it is
                // passed to the query as its last flag.
                bool bSoloConservatore = false;
                if(!ClsASLottiTestata.IsUtenteConservatore())
                {
                    if(ClsASLottiTestata.IsUtenteVerificatore(out Errore))
                    {
                        bSoloConservatore = true;
                    }
                }
                // IsUtenteVerificatore may write a message into Errore through its out parameter,
                // so Errore is cleared before the query fills it.
                Errore = "";

                dtValoriFiltrati = Model.DB.AS_IndiciConser.GetMetadatiFiltrati(CodiceTipoDocumento, ClsFramework.CodiceDitta, _filtri, numRecTop, bSoloConservatore, ref Errore);
                // Failure needs both a null table and a message. A null table with an empty Errore
                // still returns true and leaves dtValoriFiltrati null.
                if(dtValoriFiltrati == null && Errore != string.Empty)
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Builds the package file at PathFilePdD from the selected documents, signing the index
        /// with certificate idCertificatoFirma and adding a timestamp when bApplicaMarcheTemporali
        /// is set. Returns false with a message in Errore on the handled failures.
        /// </summary>
        public static bool CreaPacchettoDistribuzione(List<DocumentoConservazione> lstDcoumentiSelezionati, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, string PathFilePdD, string Motivazione,ref string Errore)
        {
            string strPathTemp = "";
            try
            {
                var gruppiLotti = from i in lstDcoumentiSelezionati
                    group i by i.IdLotto
                    into gruppo
                    select gruppo.First();
                
                //Traccia il LOG 
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_RichiestaCreazione, RisultatoOperazione.Richiesta,
                       "", clsErrori.GetErrorDescription((int)enumErrore.ErroreCreazionePdD), "");


                var groupLotti = gruppiLotti.Select(x => x.IdLotto);
                string PerccorsoLocalImprontaTemp = ClsFramework.PATH_APPLICAZIONE + "\\App";

                // If the App folder is missing, the message is stored in Errore but processing
                // goes on.
                if (!ClsGestoreFiles.EsistenzaCartella(PerccorsoLocalImprontaTemp, false))
                {
                    Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreNonDefinituCartellaTemporanea, PerccorsoLocalImprontaTemp);
                }
                string nomeCartellaTempPdD = "PdD_tmp";

                // A PdD_tmp left by an earlier run is removed first, so the package holds only the
                // files copied by this call.
                if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(PerccorsoLocalImprontaTemp, nomeCartellaTempPdD), false))
                {
                    ClsGestoreFiles.DeleteDirectory(Path.Combine(PerccorsoLocalImprontaTemp, nomeCartellaTempPdD), false);
                }

                if (!ClsGestoreFiles.CreaCartellaSeInesistente(PerccorsoLocalImprontaTemp, nomeCartellaTempPdD, false))
                {
                    Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreCreazioneDirectory, nomeCartellaTempPdD);
                    #region Log
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato,
                    "", Errore, "");
                    #endregion
                    return false;
                }
                // strPathTemp stays empty until the folder exists; the cleanup code tests it
                // before deleting.
                strPathTemp = Path.Combine(PerccorsoLocalImprontaTemp, nomeCartellaTempPdD);

                #region Recupera configurazione parametri PdD
                ClsASFDParametri objParam = new ClsASFDParametri();
                // The record returned by GetRecordParametri replaces the instance created on the
                // line above.
                objParam = ClsASFDParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(objParam.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreNonDefinitaDestinazionePdD);
                    #region Log
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato,
                    "", Errore, "");
                    #endregion
                    if (strPathTemp != string.Empty)
                    {
                        ClsGestoreFiles.DeleteDirectory(strPathTemp, false);
                    }
                    return false;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(objParam.PathPacchettiVersamento, true))
                {
                    Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreCartellaPdDNonEsistenteSenzaEccezione, objParam.PathPacchettiVersamento);
                    #region Log
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato,
                    "", Errore, "");
                    #endregion
                    if (strPathTemp != string.Empty)
                    {
                        ClsGestoreFiles.DeleteDirectory(strPathTemp, false);
                    }
                    return false;
                }
                #endregion
                // Root of the lot folders. A lot from year 2023 with Codice 42 is looked up in
                // <root>\2023_PDA\2023_PDA_000000042.
                String strPerccorsoLocalImpronta = objParam.PathPacchettiVersamento;                   
                //Istanziamento di tutte le classi che mi servono da passare poi alla funzione serializzatrice
                PdD OPdD = new PdD();
                // The package header records the current time, the signer's name taken from the
                // signing object, and the reason passed in by the caller.
                OPdD.DataDistribuzione = DateTime.Now;
                OPdD.UtenteRichiedenteDistribuzione = new UtenteRichiedenteDistribuzione();
                bool bProvieneDaSmart = false;
                OPdD.UtenteRichiedenteDistribuzione.NomeCognome = _objDigitalSign.GetProprietario(out bProvieneDaSmart);
                // The tax code is uppercased and stripped of "CF:" and "IT:" before the "TINIT-"
                // prefix is added: "cf:ABC123" becomes "TINIT-ABC123". The same conversion is
                // applied below to the signers of the lot files.
                OPdD.UtenteRichiedenteDistribuzione.CodiceFiscale = "TINIT-" + _objDigitalSign.GetCodiceFiscale().ToUpper().Replace("CF:", "").Replace("IT:", "");
                OPdD.MotivoDistribuzione = Motivazione;


                List<PdDPdA> lstPdda = new List<PdDPdA>();

                
                // One PdDPdA entry is built per lot. Each lot gets its own subfolder in the
                // temporary folder, named like the lot's leaf folder (for example
                // 2023_PDA_000000042).
                foreach (int LottoCode in groupLotti)
                {
                    PdDPdA OPdDPdA = new PdDPdA();
                    ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(LottoCode);

                    // A lot with a blank or missing PDA_Stato is treated as pre-conservation. It
                    // has no archived PdA, so its files come from the signed-lot folder and most
                    // hash checks below are skipped.
                    bool bLottoPreConservazione = false;
                    if (string.IsNullOrEmpty(objLotto.PDA_Stato) || string.IsNullOrEmpty(objLotto.PDA_Stato.Trim()))
                    {
                        bLottoPreConservazione = true;
                    }

                    // Builds the parent folder name first (2023_PDA), then reuses
                    // PathLocalImpronte for the leaf name with the code padded to nine digits
                    // (2023_PDA_000000042).
                    string PathLocalImpronte = objLotto.AnnoImpostaZalveNix.ToString() + "_PDA";
                    string PathLottoFiglio = Path.Combine(strPerccorsoLocalImpronta, PathLocalImpronte);
                    PathLocalImpronte = objLotto.AnnoImpostaZalveNix.ToString() + "_PDA_" + (string.Format("{0:000000000}", objLotto.Codice));
                    PathLottoFiglio = Path.Combine(PathLottoFiglio, PathLocalImpronte);

                    // The company record linked to the lot supplies the Ditta text and, for v2
                    // lots, the data for the PIndex identifier.
                    ClsASZalveNixAnagrafiDitte objAnagImpronteInf = ClsASZalveNixAnagrafiDitte.GetByPk(objLotto.CodiceAnagraficaDittaZalveNix);

                    OPdDPdA.Ditta = objAnagImpronteInf.Descrizione;

                    if (!ClsGestoreFiles.CreaCartellaSeInesistente(strPathTemp, PathLocalImpronte, false))
                    {
                        Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreCreazioneDirectory, nomeCartellaTempPdD);
                        #region Log
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato,
                        "", Errore, "");
                        #endregion
                        return false;
                    }
                    string PathLocalImprontaFiglio = Path.Combine(strPathTemp, PathLocalImpronte);
                    OPdDPdA.CodicePdA = objLotto.PDA_Codice;

                    // Version "v2" lots (compared trimmed and case-insensitively) replace the PdA
                    // code with the identifier from GetID_PIndex.
                    if (objLotto.PDA_Versione.Trim().ToLower() == "v2")
                    {
                        string strErrore = "";
                        OPdDPdA.CodicePdA = ClsPacchettoConservazione.GetID_PIndex(objAnagImpronteInf, objLotto, strErrore);                      
                    }
                  

                    OPdDPdA.FileIPdA = new PdDPdAFileIPdA();


                    // For conserved lots, the index file name is the .tsd name from
                    // GetNomeIndicePdA, or for v2 lots the first file matching Pindex*.* in the
                    // lot folder.
                    if (!bLottoPreConservazione)
                    {
                        if (objLotto.PDA_Versione.Trim().ToLower() != "v2")
                        {
                            OPdDPdA.FileIPdA.PathFile = GetNomeIndicePdA(objLotto.Codice.Value) + ".tsd";
                        }
                        else
                        {
                            string[] PIndexFilePath = ClsGestoreFiles.GetFilesDirectories(PathLottoFiglio, "Pindex*.*", System.IO.SearchOption.TopDirectoryOnly, true);
                            if (PIndexFilePath != null && PIndexFilePath.Length > 0)
                            {
                                OPdDPdA.FileIPdA.PathFile = System.IO.Path.GetFileName(PIndexFilePath[0]);                              
                            }
                        }                       

                    }
                    else
                    {
                        //Controllo se è un impronta Lotto; Lista ZIP Documenti Legali o Sostitutivi o Sostituiti
                        string PathFileIpdaTemp = "";
                        // A pre-conservation lot uses its own code as the PdA code.
                        OPdDPdA.CodicePdA = objLotto.Codice.ToString();


                        string strPathLottoFirmatoConservazioneComune = ClsASFDParametri.getCartellaBaseLottiFirmati(out PathFileIpdaTemp);

                        // Only when getCartellaBaseLottiFirmati gives back an empty out path is
                        // Lotto_<CodDescrittivo> searched for FileImpronte.xml.p7m.tsd. In that
                        // case PathLottoFiglio is redirected there, so the documents below are
                        // read from that folder too.
                        if (PathFileIpdaTemp == string.Empty)
                        {
                            string PathLottoFirmatoConservazione = "Lotto_" + objLotto.CodDescrittivo;

                            PathLottoFirmatoConservazione = Path.Combine(strPathLottoFirmatoConservazioneComune, PathLottoFirmatoConservazione);


                            if (ClsGestoreFiles.EsistenzaFile((PathLottoFirmatoConservazione + "\\FileImpronte.xml.p7m.tsd"), true))
                            {
                                OPdDPdA.FileIPdA.PathFile = "FileImpronte.xml.p7m.tsd";
                            }

                            PathLottoFiglio = PathLottoFirmatoConservazione;


                        }
                      

                    }

                    // The lot's index file must exist at its source; otherwise the method stops
                    // with the full path in Errore.
                    string SourceIpdaPath = Path.Combine(PathLottoFiglio, OPdDPdA.FileIPdA.PathFile);
                    if (!ClsGestoreFiles.EsistenzaFile(SourceIpdaPath, true))
                    {

                        Errore = "File indice di versamento non trovato. File : '"+ Path.Combine(PathLottoFiglio, OPdDPdA.FileIPdA.PathFile) + "'";
                        return false;
                    }
                    string DestFilePath = Path.Combine(PathLocalImprontaFiglio, OPdDPdA.FileIPdA.PathFile);

                    
                    // Pre-conservation index files get the nine-digit lot code as a prefix
                    // (000000042_FileImpronte.xml.p7m.tsd), both in the copy name and in PathFile.
                    if(bLottoPreConservazione)
                    {
                        DestFilePath = Path.Combine(PathLocalImprontaFiglio, string.Format("{0:000000000}", objLotto.Codice) + "_" + OPdDPdA.FileIPdA.PathFile);
                        OPdDPdA.FileIPdA.PathFile = string.Format("{0:000000000}", objLotto.Codice) + "_" + OPdDPdA.FileIPdA.PathFile;
                    }
                    ClsGestoreFiles.CopiaFile(SourceIpdaPath, DestFilePath, TipoImpersonator.Tutto);
                    OPdDPdA.FileIPdA.PathFile = Path.Combine(PathLocalImpronte, Path.GetFileName(OPdDPdA.FileIPdA.PathFile));
                    OPdDPdA.FileIPdA.PathFile = "file://" + NormalizePath(OPdDPdA.FileIPdA.PathFile);
                    string hashIPdA = "";
             
                    string estesione = Path.GetExtension(DestFilePath);
                    // For conserved lots, the content inside the signed copy is extracted. The out
                    // value hashIPdA is what the XSD step later passes to load the clear index.
                    if(!bLottoPreConservazione)
                    {
                        if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(DestFilePath, out hashIPdA, estesione, true, false))
                        {
                            Errore += "Errore in fase di estrazione file in chiaro da file firmato.";
                            return false;
                        }                      
                    }

                    string hash = null;

                    string Identificativo_Lotto = ""; string CommonOrig = ""; string CommonOU = "";
                    string CommonSerialNumber = ""; DateTime DataChiusura = DateTime.MinValue;
                    // Reads signer tax code, organisational unit, serial, lot id, closing date and
                    // hash from the copied index. The same ref variables are reused for the
                    // original index and for every document below.
                    if (!ClsPacchettoConservazione.EstraiInfoFile(DestFilePath, false, ref CommonOrig, ref CommonOU, ref CommonSerialNumber, ref Identificativo_Lotto, ref DataChiusura, ref hash, ref Errore))
                    {
                        return false;
                    }

                    OPdDPdA.FileIPdA.SoggettoProduttore = new PdDPdAFileIPdASoggettoProduttore();
                    OPdDPdA.FileIPdA.SoggettoProduttore.CodiceFiscale = "TINIT-" + CommonOrig.ToUpper().Replace("CF:", "").Replace("IT:", "");
                    OPdDPdA.FileIPdA.SoggettoProduttore.NomeCognome = CommonOU;
                    OPdDPdA.FileIPdA.DataChiusura = DataChiusura;
                    OPdDPdA.FileIPdA.Hash = new PdDPdAFileIPdAHash();
                    OPdDPdA.FileIPdA.Hash.Value = hash;
                    // The function label is a fixed string and is not derived from the hash value.
                    OPdDPdA.FileIPdA.Hash.function = "SHA-256";


                    // Name of the archived original signed index, with the lot code but no
                    // underscore: 000000042FileImpronte.xml.p7m.tsd. It is looked for only in
                    // conserved lots and is optional.
                    String sNomeFileIndiceFirmatoOriginale = string.Format("{0:000000000}", objLotto.Codice) + "FileImpronte.xml.p7m.tsd";
                    
                    if (!bLottoPreConservazione)
                    {
                        //Aggiunta per indice firmato archiviato
                        String FileIndiceFirmatoPath = Path.Combine(PathLottoFiglio, sNomeFileIndiceFirmatoOriginale);
                        if (ClsGestoreFiles.EsistenzaFile(FileIndiceFirmatoPath, true))
                        {
                            OPdDPdA.FileIndiceLottoOriginale = new PdDPdAFileIndiceLottoOriginale();
                            OPdDPdA.FileIndiceLottoOriginale.PathFile = Path.Combine(PathLocalImpronte, Path.GetFileName(FileIndiceFirmatoPath));


                            string DestFilePathIndOriginale = Path.Combine(PathLocalImprontaFiglio, sNomeFileIndiceFirmatoOriginale);
                            ClsGestoreFiles.CopiaFile(FileIndiceFirmatoPath, DestFilePathIndOriginale,TipoImpersonator.Tutto);


                            // Returns if Errore holds any message at this point, including one
                            // stored earlier in this call.
                            if (Errore != string.Empty)
                            {
                                return false;
                            }

                            // Signer data and hash are read from the source file in the lot
                            // folder, not from the copy just made.
                            if (!ClsPacchettoConservazione.EstraiInfoFile(FileIndiceFirmatoPath, true, ref CommonOrig, ref CommonOU, ref CommonSerialNumber, ref Identificativo_Lotto, ref DataChiusura, ref hash, ref Errore))
                            {
                                return false;
                            }
                            OPdDPdA.FileIndiceLottoOriginale.SoggettoProduttore = new PdDPdAFileIndiceLottoOriginaleSoggettoProduttore();
                            OPdDPdA.FileIndiceLottoOriginale.SoggettoProduttore.CodiceFiscale = "TINIT-" + CommonOrig.ToUpper().Replace("CF:", "").Replace("IT:", "");
                            OPdDPdA.FileIndiceLottoOriginale.SoggettoProduttore.NomeCognome = CommonOU;
                            OPdDPdA.FileIndiceLottoOriginale.DataChiusura = DataChiusura;
                            OPdDPdA.FileIndiceLottoOriginale.Hash = hash;
                        }
                    }
                    #region XSD

                    // These stay null for pre-conservation lots, which is why the per-document
                    // lookup in the clear index is skipped for them.
                    System.Xml.Linq.XElement PDVDataElements = null;
                    System.Xml.Linq.XNamespace ns = null;
                    if (!bLottoPreConservazione)
                    {
                        // Every .xsd in the lot folder is copied into the package unless a file
                        // with that name is already there, then hashed and listed.
                        List<String> ListXsd = ClsGestoreFiles.GetFilesFromPathImpersonate(PathLottoFiglio, ".xsd", true);
                        List<PdDPdAXsdFiles> ListXsdcopy = new List<PdDPdAXsdFiles>();

                        if (objLotto.PDA_Versione.Trim().ToLower() != "v2")
                        {
                            // The loader for the clear index depends on the lot version: non-v2
                            // uses LoadIndiceChiaroPDV, v2 uses LoadIndiceChiaroPDV2022. Both
                            // return the namespace and the root element for the document lookup.
                            ClsPacchettoConservazione.LoadIndiceChiaroPDV(hashIPdA, out ns, out PDVDataElements);
                        }
                        else
                        {
                            ClsPacchettoConservazione.LoadIndiceChiaroPDV2022(hashIPdA, out ns, out PDVDataElements);
                        }

                       
                        foreach (String FileNameXsd in ListXsd)
                        {
                            String PathXsdFatturaPA = Path.Combine(PathLocalImprontaFiglio, Path.GetFileName(FileNameXsd));
                            if (!ClsGestoreFiles.EsistenzaFile(PathXsdFatturaPA, false))
                            {
                                ClsGestoreFiles.CopiaFile(FileNameXsd, PathXsdFatturaPA, TipoImpersonator.Tutto);
                            }

                            PdDPdAXsdFiles objPdDPdAXsdFiles = new PdDPdAXsdFiles();

                            objPdDPdAXsdFiles.xsdFile = "file://" + Path.Combine(PathLocalImpronte, Path.GetFileName(PathXsdFatturaPA));
                            objPdDPdAXsdFiles.Hash = new PdDPdAXsdFilesHash();
                            objPdDPdAXsdFiles.Hash.function = "SHA-256";
                            ClsDocumento objDoc = new ClsDocumento();
                            // The digest from TrovaImprontaFile is cast to byte[]; any message in
                            // Errore stops the build.
                            object impronta = objDoc.TrovaImprontaFile(PathXsdFatturaPA, out Errore);
                            if (Errore != string.Empty)
                            {
                                return false;
                            }
                            // BitConverter gives uppercase hex joined by dashes, which are
                            // removed: bytes 0xAB, 0x01 become "AB-01" and then "AB01".
                            string strImpronta = BitConverter.ToString((byte[])impronta).Replace("-", "").Replace(" ", "");
                            objPdDPdAXsdFiles.Hash.Value = strImpronta;
                            ListXsdcopy.Add(objPdDPdAXsdFiles);
                        }
                        OPdDPdA.xsdFiles = ListXsdcopy.ToArray();
                    }
                    #endregion
                 #region  ELENCO DEI FILE

                    // Only the selected documents whose IdLotto equals this lot's code go into
                    // this lot's file list.
                    var lstFiles = lstDcoumentiSelezionati.Where(y => y.IdLotto == objLotto.Codice);

                    List<PdDPdAFilePdD> lstFilePdd = new List<PdDPdAFilePdD>();
                    foreach(DocumentoConservazione docConservaz in  lstFiles)
                    {
                        string SourceFilePath = docConservaz.nomeFile;
                        string DestFileDocPath = Path.Combine(PathLocalImprontaFiglio, SourceFilePath);
                        string directorydoc = Path.GetDirectoryName(SourceFilePath);
                        // nomeFile may include subfolders (such as "Fatture\a.pdf"); they are
                        // recreated under the lot's temporary folder before copying.
                        if (directorydoc.Trim() != string.Empty)
                        {                            
                            if (!ClsGestoreFiles.CreaCartellaSeInesistente(PathLocalImprontaFiglio, directorydoc, false))
                            {
                                Errore = clsErrori.GetErrorDescription((int)enumErrore.ErroreCreazioneDirectory, nomeCartellaTempPdD);
                                #region Log
                                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato,
                                "", Errore, "");
                                #endregion
                                return false;
                            }

                        }
                        string filePathsource = Path.GetFullPath(Path.Combine(PathLottoFiglio, docConservaz.nomeFile));
                        // For pre-conservation lots, a document missing from the lot folder is
                        // taken from its VersFirmataFiles subfolder.
                        if(bLottoPreConservazione && !ClsGestoreFiles.EsistenzaFile(filePathsource, true))
                        {
                            filePathsource = Path.Combine(Path.Combine(PathLottoFiglio, "VersFirmataFiles"),docConservaz.nomeFile);
                        }
                        ClsGestoreFiles.CopiaFile(filePathsource, Path.GetFullPath(DestFileDocPath), TipoImpersonator.Tutto);

                        // Cleared so each document's hash comes only from its own EstraiInfoFile
                        // call. For pre-conservation lots a failed extraction does not stop the
                        // build.
                        hash = null;
                        if (!ClsPacchettoConservazione.EstraiInfoFile(Path.GetFullPath(Path.Combine(PathLocalImprontaFiglio, docConservaz.nomeFile)), true, ref CommonOrig, ref CommonOU, ref CommonSerialNumber, ref Identificativo_Lotto, ref DataChiusura, ref hash, ref Errore) && !bLottoPreConservazione)
                        {
                            return false;
                        }

                        PdDPdAFilePdD obj = new PdDPdAFilePdD();
                        obj.PathFile = "file://" + NormalizePath(Path.Combine(PathLocalImpronte, docConservaz.nomeFile));
                        if (!bLottoPreConservazione)
                        {
                            System.Xml.Linq.XElement del = null;
                            // The document is found in the clear index by the key
                            // CodiceDitta_idCategoria_idDocumento, for example "01_3_120".
                            if (!ClsPacchettoConservazione.GetElementFile(PDVDataElements, docConservaz.CodiceDitta+"_"+docConservaz.idCategoria.ToString()+"_"+ docConservaz.idDocumento.ToString(), ns, out del, ref Errore))
                            {
                                return false;
                            }

                            XElement hashArchiviato = del.Element(ns + "Hash"); 
                            // The archived and computed hashes are compared case-insensitively
                            // through ToUpper; a mismatch stops the whole package.
                            if (hashArchiviato.Value.ToString().ToUpper() != hash.ToString().ToUpper())
                            {
                                Errore = "Attenzione nel file: '" + obj.PathFile + "' hash calcolato non coincide con l'hash del file IPdA. Hash calcolato:" + hash.ToString().ToUpper() + "' hash archiviato: '" + hashArchiviato.Value.ToString().ToUpper() + "'.";
                                return false;
                            }
                        }
                        obj.Hash = new PdDPdAFilePdDHash();
                        obj.Hash.Value = hash;
                        obj.Hash.function = "SHA-256";

                        lstFilePdd.Add(obj);
                    }
                   


                    #endregion
                    OPdDPdA.ElencoFilePdA = lstFilePdd.ToArray();

                    lstPdda.Add(OPdDPdA);




                }

                // All lots collected in the loop become the package's PdA array, in lot order.
                OPdD.PdA = lstPdda.ToArray();

                // The index is written to IPdD.xml at the root of the temporary folder, next to
                // the lot subfolders.
                string PathFileIPdD = Path.Combine(strPathTemp, "IPdD.xml");
            
                System.Xml.Serialization.XmlSerializer SerIPdD = new System.Xml.Serialization.XmlSerializer(typeof(PdD));

                ClsGestoreFiles.SerializeStreamWrite(PathFileIPdD, OPdD, SerIPdD, false);
                // Signing writes IPdD.xml.p7m, or IPdD.xml.p7m.tsd when timestamps are requested.
                string PathFileIPdDFirmato = PathFileIPdD + ".p7m";

                if (bApplicaMarcheTemporali)
                {
                    PathFileIPdDFirmato += ".tsd";
                }
                if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, PathFileIPdD, PathFileIPdDFirmato, bApplicaMarcheTemporali, false))
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }
             
                // The unsigned XML is deleted so that the archive holds only the signed index.
                ClsGestoreFiles.DeleteFile(PathFileIPdD);
                //Salvo anche su DB l'indice.
                ClsAS_IndiciPacchetti objIndPdd = new ClsAS_IndiciPacchetti();

            
                // The signed index is also stored in the database as an IPdD record before the
                // folder is compressed.
                if (!ClsAS_IndiciPacchetti.InsertIndice(PathFileIPdDFirmato, null, ClsAS_IndiciPacchetti.TipoDoc.IPdD, ref objIndPdd, ref Errore))
                {
                    return false;
                }


                //Comprimo Cartella
                if (!ClsZip.ComprimiPath(strPathTemp, PathFilePdD, 0, ref Errore))
                {
                    return false;
                }
                // The temporary folder is removed only after compression has succeeded.
                ClsGestoreFiles.DeleteDirectory(strPathTemp, false);

                return true;

            }
            catch (Exception ex)
            {
                // Unexpected exceptions are logged, the full text goes into Errore, and the
                // temporary folder is removed if it was created.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                  "CreaPacchettoVersamento", ex.ToString(), "");
                Errore = ex.ToString();
                if (strPathTemp != string.Empty)
                {
                    ClsGestoreFiles.DeleteDirectory(strPathTemp, false);
                }
                return false;
            }
        }
        public static string NormalizePath(String path)
        {
            return path.Replace(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
        }
    }
}
