/*
 * Represents an archived document: its category and id, file paths, signature and e-invoice flags,
 * a lazily opened file stream, and batch operations for searching, validating and signing
 * documents. The batch signing method loads each document by id, checks its extraction lock and
 * permission, and downloads the file. It then calls FirmaFile, which first runs CheckFirma to pick
 * and validate the smart-card certificate and then signs into a ".p7m" path. A newly signed result
 * is stored back through AggiornaFirmato. chekEstensioneMagicNumber separately checks a file's
 * leading bytes against the signatures stored for its extension, first extracting the content of
 * ".p7m"/".tsd" files. The static settings of ClsException are switched off or into stack mode
 * around batch work and switched back afterwards, so callers see one combined outcome.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Newtonsoft.Json;
using System.Linq.Expressions;
using System.IO.Compression;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Transactions;
using ZalvoLia;

using Lanveren.Model.DB;
using System.Xml.XPath;
using System.Security.Cryptography.X509Certificates;
using System.Xml.Serialization;
using System.Xml.Linq;
using System.Collections.Concurrent;
using System.Security.Cryptography;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        private bool disposed = false;
        /// <summary>
        /// Shared by every instance; when set, the StreamFile getter copies it into
        /// ClsGestoreFiles.senderStatico before opening a file.
        /// </summary>
        public static object senderStatico;
        private bool isFirmato;
        private bool isFromDuplicazione;
        private bool _IsXmlFirmato;
        private bool isFE;
        private bool isPecFE_Passiva;
        private bool isFEPassiva;
        private bool isFE_Arc_Manuale;
        private bool isFE_Stato_Modificabile;
        private bool isStoricizzato;
        private string _codBAkUP = "";
        private string utenteFileEstratto;
        private string pathCartellaEstratti;
        private string pathCartellaLocaleUtente;
        private DateTime dataFileEstratto;
        private bool isLockFileEstratto;
        private bool creaThumb = true;
        private bool gestisciRevisioni;
        private string _TipoProtocollo = "";
        private string _SerieProtocollo = "";
        private bool ammettiCambioProtocollo;
        /// <summary>
        /// Defaults to true, so a newly built instance is set to replace the current document
        /// unless a caller clears it.
        /// </summary>
        public bool SostituisciDocumentoCorrente
        {
            get;
            set;
        } = true;
        /// <summary>
        /// These two dates start at DateTime.MinValue and are exposed only through read-only
        /// properties, so MinValue means "not assigned on this instance".
        /// </summary>
        private DateTime _DataCreazioneCompleto = DateTime.MinValue; 
        private DateTime _DataUltimaModificaCompleto = DateTime.MinValue;
        private int? idCategoria;
        private int? idDocumento;
        /// <summary>
        /// Cache for the file content. The StreamFile getter fills it on first read, and Dispose
        /// releases it.
        /// </summary>
        private System.IO.Stream streamFile;
        private string pathCompletoFile;
        private string pathCompletoFileDowload = string.Empty;
        private string pathCompletoFileDowloadFirmato = string.Empty;
        private string pathRelativoFile;
        private List<ValoriCorpoDocumento> _valoriCorpo;
        private ClsStrutture.enumPermessi permessoDoc;
        private ClsInfoBus _BusSalvataggio;
        private bool isFileModificato;
        private bool _aggiornaBusSalvataggioDoc = true;
        private CorpoFascicoli_Collection _fascicolo = new CorpoFascicoli_Collection();
        private bool _mantieniFileOriginale;
        private ClsMultiFile_Associazione_Collection _associazioneMultifile;
        private string nomeOrigineFile;
        private bool _isCategoriaCriptata;
        private ClsDocumentiVisione_Collection _objUtentiDocumentiVisione;
        List<string> _watermarkParametriAvanzati = new List<string>();

        /// <summary>
        /// The sender goes both to the base class and to this instance's senderPerGestore, which is
        /// later handed to the ClsDigitalSign objects built in chekEstensioneMagicNumber.
        /// </summary>
        public ClsDocumento(object senderPerGestore = null) : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        /// <summary>
        /// Pure pass-through to EntityDinamica, so the meaning of the keys and values comes from
        /// that call and not from this class.
        /// </summary>
        public static Dictionary<int, List<int>> GetVersioneAttiva(Dictionary<int, List<int>> listaDocumentiCompleta)
        {
            return EntityDinamica.GetVersioneAttiva(listaDocumentiCompleta);
        }
        /// <summary>
        /// This and chkIsInlotto below are pass-throughs to EntityDinamica for a list of document
        /// ids within one category.
        /// </summary>
        public static bool chkFirmati(List<int> listaDocumenti, int codcategoria)
        {
             return EntityDinamica.chkFirmati(listaDocumenti, codcategoria);
        }
        public static bool chkIsInlotto(List<int> listaDocumenti, int codcategoria)
        {
            return EntityDinamica.chkIsInlotto(listaDocumenti, codcategoria);
        }

        /// <summary>
        /// Returns the ids of documents in the category that are the latest revision, belong to the
        /// current company and carry the given barcode. The three filters are ANDed together. On
        /// any exception, the error is reported and the list built so far (normally empty) is
        /// returned.
        /// </summary>
        public static List<int> FiltroBarcode(int CodiceCategoria, string _barcode)
        {
            List<int> listaDocumenti = new List<int>();
            try
            {

                List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> arrFiltri = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
                ClsCategoria _objCategoria = new ClsCategoria(null);
                _objCategoria.ValorizzaClasseCategoriaByCodice(CodiceCategoria);



                List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> chkListaFiltri = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();

                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                // The company filter uses ClsFramework.CodiceDitta, so results are always limited
                // to the company currently set in the framework.
                chkFiltri.NomeFiltro = "CodiceDitta";
                chkFiltri.Operatore = "=";
                chkFiltri.Valore = ClsFramework.CodiceDitta;
                chkFiltri.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                arrFiltri.Add(chkFiltri);

                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri1 = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                // Restricting to "Ultima Revisione" = "S" keeps older revisions of the same
                // document out of the result.
                chkFiltri1.NomeFiltro = "Ultima Revisione";
                chkFiltri1.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                chkFiltri1.Operatore = "=";
                chkFiltri1.Valore = "S";
                arrFiltri.Add(chkFiltri1);

                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri2 = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                chkFiltri2.NomeFiltro = "BarcodeNTSP";
                chkFiltri2.Operatore = "=";
                chkFiltri2.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                chkFiltri2.Valore = _barcode;
                arrFiltri.Add(chkFiltri2);

                
                // Message display is turned off only for the duration of the query so that a
                // failed lookup does not show its own popup; it is turned back on right after.
                ClsException.VisualizzaMessaggio = false;
                listaDocumenti = GetListaDocumenti(CodiceCategoria, arrFiltri, " AND ");
                ClsException.VisualizzaMessaggio = true;
            }
            catch (Exception)
            {
                // Any failure while building filters or querying ends up here and is reported as a
                // service-object opening error, whatever its real cause.
                ClsException.GestException(enumErrore.errAperturaOggettoServizio, enumErrorType.ERRORE);
            }

            return listaDocumenti;
        }
        /// <summary>
        /// Same search as FiltroBarcode but matches the "ID email" field. It finds the
        /// latest-revision documents of the current company in the category that came from the same
        /// mail.
        /// </summary>
        public static List<int> FiltroStessaEmailCategoria(int CodiceCategoria, string valoreIdMail)
        {
            List<int> listaDocumenti = new List<int>();
            try
            {

                List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> arrFiltri = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();
                ClsCategoria _objCategoria = new ClsCategoria(null);
                _objCategoria.ValorizzaClasseCategoriaByCodice(CodiceCategoria);



                List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico> chkListaFiltri = new List<Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico>();

                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                chkFiltri.NomeFiltro = "CodiceDitta";
                chkFiltri.Operatore = "=";
                chkFiltri.Valore = ClsFramework.CodiceDitta;
                chkFiltri.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                arrFiltri.Add(chkFiltri);

                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri1 = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                chkFiltri1.NomeFiltro = "Ultima Revisione";
                chkFiltri1.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                chkFiltri1.Operatore = "=";
                chkFiltri1.Valore = "S";
                arrFiltri.Add(chkFiltri1);



                Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico chkFiltri2 = new Lanveren.BusinessObject.Utilities.Utility.ClsFiltroGenerico();
                // Only this filter differs from FiltroBarcode: the mail identifier replaces the
                // barcode.
                chkFiltri2.NomeFiltro = "ID email";
                chkFiltri2.Operatore = "=";
                chkFiltri2.Tipo = Lanveren.BusinessObject.Utilities.Utility.Tipo.GetTipoGenericByLettera("A");
                chkFiltri2.Valore = valoreIdMail;
                arrFiltri.Add(chkFiltri2);


                ClsException.VisualizzaMessaggio = false;
                listaDocumenti = GetListaDocumenti(CodiceCategoria, arrFiltri, " AND ");
                ClsException.VisualizzaMessaggio = true;
            }
            catch (Exception)
            {
                ClsException.GestException(enumErrore.errAperturaOggettoServizio, enumErrorType.ERRORE);
            }

            return listaDocumenti;
        }

        public bool IsFirmato
        {
            get
            {
                return isFirmato;
            }
            set
            {
                isFirmato = value;
            }
        }
        public bool IsFromDuplicazione
        {
            get
            {
                return isFromDuplicazione;
            }
            set
            {
                isFromDuplicazione = value;
            }
        }
        public bool IsXmlFirmato
        {
            get
            {
                return _IsXmlFirmato;
            }
            set
            {
                _IsXmlFirmato = value;
            }
        }
        public bool IsFE
        {
            get
            {
                return isFE;
            }
            set
            {
                isFE = value;
            }
        }
        public bool IsPecFE_Passiva
        {
            get
            {
                return isPecFE_Passiva;
            }
            set
            {
                isPecFE_Passiva = value;
            }
        }
        public bool IsFEPassiva
        {
            get
            {
                return isFEPassiva;
            }
            set
            {
                isFEPassiva = value;
            }
        }
        /// <summary>
        /// Computed rather than stored. A missing or non-positive category id yields false without
        /// calling getIsFEBus, thanks to &amp;&amp; short-circuiting.
        /// </summary>
        public bool IsFEBus
        {
            get
            {
                return idCategoria.HasValue && idCategoria.Value > 0 && ClsBUSLinkOggettiCategorie.getIsFEBus(idCategoria.Value);
            }
        }
        public bool IsFE_Arc_Manuale
        {
            get
            {
                return isFE_Arc_Manuale;
            }
            set
            {
                isFE_Arc_Manuale = value;
            }
        }
        public bool IsFE_Stato_Modificabile
        {
            get
            {
                return isFE_Stato_Modificabile;
            }
            set
            {
                isFE_Stato_Modificabile = value;
            }
        }
        public bool IsStoricizzato
        {
            get
            {
                return isStoricizzato;
            }
            set
            {
                isStoricizzato = value;
            }
        }
        public string codBAkUP
        {
            get
            {
                return _codBAkUP;
            }
            set
            {
                _codBAkUP = value;
            }
        }
        public string UtenteFileEstratto
        {
            get
            {
                return utenteFileEstratto;
            }
            set
            {
                utenteFileEstratto = value;
            }
        }
        public string PathCartellaEstratti
        {
            get
            {
                return pathCartellaEstratti;
            }
            set
            {
                pathCartellaEstratti = value;
            }
        }
        public string PathCartellaLocaleUtente
        {
            get
            {
                return pathCartellaLocaleUtente;
            }
            set
            {
                pathCartellaLocaleUtente = value;
            }
        }
        public DateTime DataFileEstratto
        {
            get
            {
                return dataFileEstratto;
            }
            set
            {
                dataFileEstratto = value;
            }
        }
        public bool IsLockFileEstratto
        {
            get
            {
                return isLockFileEstratto;
            }
            set
            {
                isLockFileEstratto = value;
            }
        }
        public bool CreaThumb
        {
            get
            {
                return creaThumb;
            }
            set
            {
                creaThumb = value;
            }
        }
        public bool GestisciRevisioni
        {
            get
            {
                return gestisciRevisioni;
            }
            set
            {
                gestisciRevisioni = value;
            }
        }
        public string TipoProtocollo
        {
            get
            {
                return _TipoProtocollo;
            }
            set
            {
                _TipoProtocollo = value;
            }
        }
        public string SerieProtocollo
        {
            get
            {
                return _SerieProtocollo;
            }
            set
            {
                _SerieProtocollo = value;
            }
        }
        public bool AmmettiCambioProtocollo
        {
            get
            {
                return ammettiCambioProtocollo;
            }
            set
            {
                ammettiCambioProtocollo = value;
            }
        }
        public int? IdCategoria
        {
            get
            {
                return idCategoria;
            }
            set
            {
                idCategoria = value;
            }
        }
        public int? IdDocumento
        {
            get
            {
                return idDocumento;
            }
            set
            {
                idDocumento = value;
            }
        }

        /// <summary>
        /// Lazy getter: the first read with no cached stream opens the file named by the "PathFile"
        /// body value and also sets PathCompletoFile. Later reads return the same cached stream
        /// until the setter replaces it.
        /// </summary>
        public System.IO.Stream StreamFile
        {
            get
            {
                if (streamFile == null && this != null)
                {
                    // Requires ValoriCorpo to contain an entry whose category name is exactly
                    // "PathFile". With no such entry, Find returns null and the getter throws.
                    string percorso = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore.ToString();

                    // The static sender is pushed into the file manager before the call, so file
                    // access runs with the sender configured for documents.
                    if (senderStatico != null)
                        Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.senderStatico = senderStatico;

                    streamFile = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetStreamByPathRelativo(percorso, false, true);
                    // The absolute path is resolved from the same relative path, which keeps
                    // PathCompletoFile consistent with the stream just opened.
                    PathCompletoFile = Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GetPathAssoluto(percorso, false);

                }

                return streamFile;
            }
            set
            {
                streamFile = value;
            }
        }

        public DateTime DataCreazioneCompleto
        {
            get
            {
                return _DataCreazioneCompleto;
            }
        }
        public DateTime DataUltimaModificaCompleto
        {
            get
            {
                return _DataUltimaModificaCompleto;
            }
        }
        #region Controlli
        /// <summary>
        /// Returns true when the file's leading bytes match one of the signatures stored for its
        /// extension. It also returns true when the extension is unknown but all extensions are
        /// allowed. On refusal, it sets errore and returns false. Signed containers (".p7m",
        /// ".tsd") are first unwrapped, and the inner file is checked instead. When the signing
        /// module is off, these containers are accepted without any check.
        /// </summary>
        public bool chekEstensioneMagicNumber(string pathFile, bool bImpersonat, bool bModuloBf4Attivo, bool bDecrip, ref string errore)
        {

            String _pathFile = pathFile;
            try
            {
                string tipo = Path.GetExtension(pathFile).ToLower();
                bool estrattofile = false;
                // The comparison is case-insensitive on the last extension only, so "doc.pdf.P7M"
                // enters this branch.
                if (Path.GetExtension(pathFile).ToUpper() == ".p7m".ToUpper() || Path.GetExtension(pathFile).ToUpper() == ".tsd".ToUpper())
                {
                    if (bModuloBf4Attivo)
                    {
                        ClsDigitalSign objDigitalSign = new ClsDigitalSign(senderPerGestore);
                        objDigitalSign.senderPerGestore = senderPerGestore;
                        objDigitalSign.InizializzaOggettoFirmaDigitale();

                        if (objDigitalSign.IstanziaOggettoFirmaDigitale() == true)
                        {
                            // Strips up to two signature extensions. For "fattura.pdf.p7m.tsd",
                            // the first strip gives "fattura.pdf.p7m", the second gives
                            // "fattura.pdf", and the inner extension checked is ".pdf".
                            string destinazioneNome = Path.GetFileNameWithoutExtension(pathFile);

                            if (Path.GetExtension(destinazioneNome).ToUpper() == ".p7m".ToUpper() || Path.GetExtension(destinazioneNome).ToUpper() == ".tsd".ToUpper())
                            {
                                destinazioneNome = Path.GetFileNameWithoutExtension(destinazioneNome);
                            }

                            // The extracted content is written to the application's "App" folder
                            // under the inner file name. Any old copy with that name is deleted
                            // first so the extraction starts from a clean slate.
                            string destinazione = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + Path.GetFileName(destinazioneNome);
                            if(ClsGestoreFiles.EsistenzaFile(destinazione, false))
                            {
                                ClsGestoreFiles.DeleteFile(destinazione, false);
                            }

                            // The inner extension is checked before extraction, so an unknown
                            // inner type is decided without unpacking the file. The error text
                            // still quotes the outer extension held in tipo.
                            ClsDecodificaMagicNumber_Collection _objmagicNumb = ClsDecodificaMagicNumber.GetByTipo(Path.GetExtension(destinazione).ToLower());

                            if (_objmagicNumb == null || _objmagicNumb.Count == 0)
                            {
                                if (!ClsASFDParametri.getAmmettiTutteLeEsten())
                                {
                                    errore = "Estensione non ammessa: '" + tipo + "'";
                                    return false;
                                }
                                else
                                    return true;
                            }

                            // The extraction call overwrites destinazione through its out
                            // parameter; the path actually produced is the one checked from here
                            // on.
                            ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFile, out destinazione, tipo, true, true);

                            pathFile = destinazione;
                            estrattofile = true;
                            // The extracted copy is a local file, so it is read without
                            // impersonation, and tipo switches to the inner extension for the
                            // lookup below.
                            bImpersonat = false;
                            tipo = Path.GetExtension(pathFile).ToLower();
                        }
                        else
                        {
                            errore = "Errore nell'inizializzazione della Digital Sign" + Environment.NewLine + errore;

                            return false;
                        }
                    }
                    else
                    {
                        // With the signing module disabled, signed containers are accepted as they
                        // are, with no content check at all.
                        return true;
                    }
                }

                // An extension can have several stored signatures; the file passes if any one of
                // them matches.
                ClsDecodificaMagicNumber_Collection objmagicNumb = ClsDecodificaMagicNumber.GetByTipo(tipo);

                if (objmagicNumb == null || objmagicNumb.Count == 0)
                {
                    if (!ClsASFDParametri.getAmmettiTutteLeEsten())
                    {
                        errore = "Estensione non ammessa: '" + tipo + "'";
                        return false;
                    }
                    else
                        return true;
                }

                // The whole file is loaded, but only the first lunghezza bytes of each signature
                // are compared.
                byte[] magicNumberDocumento = new ClsGestoreFiles().LoadStreamFromfile(pathFile, bImpersonat);

                bool funz = false;

                foreach (ClsDecodificaMagicNumber magicNumb in objmagicNumb)
                {
                    // If the file is shorter than a signature's length, BlockCopy throws, and the
                    // catch below turns that into a false result with an error message.
                    byte[] currentMagicNumberDocumento = new byte[magicNumb.lunghezza];
                    Buffer.BlockCopy(magicNumberDocumento, 0, currentMagicNumberDocumento, 0, magicNumb.lunghezza);

                    // Both sides are normalized to uppercase hex without separators. For example,
                    // the bytes 0x25,0x50 become "25-50" from BitConverter and then "2550", which
                    // must equal the stored hex after the same "-" and space removal.
                    if (BitConverter.ToString(currentMagicNumberDocumento).ToString().ToUpper().Replace("-", string.Empty).Replace(" ", string.Empty) == magicNumb.MagicNumberHex.ToUpper().Replace("-", string.Empty).Replace(" ", string.Empty))
                    {
                        funz = true;
                    }
                }

                // The loop does not stop at the first match; funz only records whether any entry
                // matched.
                if (!funz)
                {
                    errore = "Formato non coerente tra contenuto ed estensione.";
                

                }

                // The temporary extracted copy is removed before returning, whatever the
                // comparison result.
                if (estrattofile)
                {
                    ClsGestoreFiles.DeleteFile(pathFile, false);
                }

                return funz;
                  
                   
            }
            catch
            {
                // The failing path is appended to whatever errore already holds, so earlier
                // messages are kept.
                errore = errore + " Errore nel file: '" + _pathFile + "'";
                return false;
            }            
        }
        /// <summary>
        /// Reads the certificate from the smart card into idCertificatoFirma. When the installation
        /// parameter asks for it, the method also checks the certificate's validity dates and,
        /// optionally, its revocation status. It returns false on the first failed step. It must
        /// run before any signing, since FirmaFile relies on the id it fills.
        /// </summary>
        public bool CheckFirma(ref int idCertificatoFirma, ref ClsDigitalSign objDigitalSign)
        {
            try
            {
                // BUSINESS INIZIALIZZAZIONE DIGITAL SIGN
                int hash = 0;

                // The hash returned here is not used further; the validity checks work on a
                // separate hash obtained by loading the certificate from the database.
                if (!objDigitalSign.GetSmartCardCertificate(out idCertificatoFirma, out hash))
                {
                    return false;
                }

                ClsASFDParametri objASFDParametri = ClsASFDParametri.GetRecordParametri();
                // When ControlloValiditaCertificatoFirmaDigitale is off, the card certificate is
                // accepted without any date or CRL check.
                if (objASFDParametri.ControlloValiditaCertificatoFirmaDigitale)
                {
                    //Nel caso di flusso operativo sostitutivo si effettua il controllo validita del certificato FD, 
                    //di tutti gli step di firma e verifica, e non delle date delle firme antecedenti le MT (il TSA potrebbe essere scaduto)

                    int hashCertificate = 0;

                    // The certificate is reloaded from the database by the id just read from the
                    // card, and the handle it returns is used for every check below.
                    if (!objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, out hashCertificate))
                    {
                        return false;
                    }
                    else
                    {
                        string dataBase64 = string.Empty;
                        //Controllo validita scadenza certificato
                        if (!objDigitalSign.x509GetInfo(true, hashCertificate, out dataBase64))
                        {
                            return false;
                        }

                        // The info call returns the date as a string that is converted directly. A
                        // certificate whose valid-from is later than the current local time is
                        // refused.
                        DateTime dValidFrom = Convert.ToDateTime(dataBase64);
                        if (dValidFrom > DateTime.Now)
                        {
                            //Certificato non ancora valido
                            ClsException.GestException(enumErrore.errCertValidFrom, enumErrorType.ERRORE);
                            return false;
                        }

                        //Controllo validita scadenza certificato
                        if (!objDigitalSign.x509GetInfo(false, hashCertificate, out dataBase64))
                        {
                            return false;
                        }

                        DateTime dValidTo = Convert.ToDateTime(dataBase64);
                        // Dates are compared with DateTime.Now, so a certificate expiring later
                        // today still passes.
                        if (dValidTo < DateTime.Now)
                        {
                            //Certificato scaduto
                            ClsException.GestException(enumErrore.errDataCertificatoScaduta, enumErrorType.ERRORE);
                            return false;
                        }

                        //la verifica della CRL è un'operazione onerosa, e quindi ipotizzabile 
                        //come controllo opzionabile, da parametro in installazione
                        if (objASFDParametri.VerificaCRL)
                        {
                            // Revocation is checked only when VerificaCRL is set, since it is the
                            // costly step.
                            if (!objDigitalSign.x509CRLStatus(hashCertificate))
                            {
                                return false;
                            }
                        }

                        //Liberazione certificato recuperato!!!
                        if (!objDigitalSign.LiberaHandleCertificato(hashCertificate))
                        {
                            return false;
                        }
                    }
                }
                return true;


            }
            catch
            {
                // Any exception during the checks is reported as a signing error, and the
                // certificate is treated as unusable.
                ClsException.GestException(enumErrore.errFirmaFileErrata, enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Signs pathFileDaFirmare into pathFile with the certificate chosen by CheckFirma and
        /// reports success through bFirmaEffettuata. With impersonation, the source is moved to a
        /// local copy in the App folder and signed there. The copy, plus any ".p7m" and ".p7m.tsd"
        /// files named after it, are then moved back next to the original path. Because the paths
        /// are ref parameters, the caller sees the changed values.
        /// </summary>
        public void FirmaFile(bool bImpersonator, bool bApplicaMarcheTemporali, bool bFileFirmatiRifirma, ref bool bFileFirmatoPrecedentemente, ref bool bFirmaEffettuata, ref string pathFile, ref string pathFileDaFirmare, ref ClsDigitalSign objDigitalSign)
        {
            try
            {
                //BusinessInizalizzazioneDigitalSign
                bFirmaEffettuata = false;


                int idCertificatoFirma = 0;

                // A failed certificate check leaves bFirmaEffettuata false and skips all file
                // handling.
                if (!CheckFirma(ref idCertificatoFirma, ref objDigitalSign)) {
                    return;
                }

                //Proseguo Business Firma Digitale
               
                string fileEsteso = "";
                string fileBak = "";
                //Impersonalizzato solo se richiesto
                if (bImpersonator)
                {
                    // The local copy takes the source's file name inside the App folder. Any
                    // leftover copy with that name is removed first.
                    fileEsteso = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare);
                    if (ClsGestoreFiles.EsistenzaFile(fileEsteso, false))
                    {
                        ClsGestoreFiles.DeleteFile(fileEsteso, false);
                    }
                    // The copy is made with impersonation on the source side, and then the
                    // original is deleted from the impersonated location, so from here on only the
                    // local copy holds the content.
                    ClsGestoreFiles.CopiaFile(pathFileDaFirmare, fileEsteso, TipoImpersonator.Origine);

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, true))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, true);
                    }

                    // fileBak remembers the original location so results can be moved back there
                    // below.
                    fileBak = pathFileDaFirmare;
                    pathFileDaFirmare = fileEsteso;
                }

                //Firmo il file
                if (!bFileFirmatoPrecedentemente)
                {
                    // A file not yet signed gets a first signature, with time stamping applied if
                    // requested.
                    bFirmaEffettuata = objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathFileDaFirmare, pathFile, bApplicaMarcheTemporali, false);
                }
                else if (bFileFirmatiRifirma)
                {
                    // An already signed file is signed again only if the caller allows re-signing.
                    bFirmaEffettuata = objDigitalSign.FirmaFileFirmato(idCertificatoFirma, pathFileDaFirmare, pathFile, bApplicaMarcheTemporali);
                }
                else
                {
                    // When re-signing is not allowed, the error is logged and fileEsteso is
                    // cleared, so the move-back block below is skipped.
                    ClsException.GestException("File precedentemente firmato", enumErrorType.ERRORE, "FirmaFile");
                    bFirmaEffettuata = false;
                    fileEsteso = "";
                }

                //Ri-impesonifico
                if (!string.IsNullOrEmpty(fileEsteso))
                {
                    // The local copy goes back to the original's place unless the signed output
                    // already took that place (a signed file signed again); then it is dropped.
                    if (ClsGestoreFiles.EsistenzaFile(fileBak, true))
                    {
                        ClsGestoreFiles.DeleteFile(fileEsteso, false);
                    }

                    // The local source copy is returned to the original location with
                    // impersonation on the destination side and then removed locally.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, fileBak, TipoImpersonator.Destinazione);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
                    }

                    // Suffixes are stacked. For fileBak "doc.pdf", the next move targets
                    // "doc.pdf.p7m", and the one after targets "doc.pdf.p7m.tsd", each taken from
                    // the local file with the same suffix.
                    pathFileDaFirmare = pathFileDaFirmare + ".p7m";
                    fileBak = fileBak + ".p7m";

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, fileBak, TipoImpersonator.Destinazione);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
                    }

                    pathFileDaFirmare = pathFileDaFirmare + ".tsd";
                    fileBak = fileBak + ".tsd";

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, false))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, fileBak, TipoImpersonator.Destinazione);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, false);
                    }
                }
            }
            catch
            {
                // Failures inside the copy and sign steps are reported as a signing error.
                // bFirmaEffettuata keeps whatever value it had when the exception occurred.
                ClsException.GestException(enumErrore.errFirmaFileErrata, enumErrorType.ERRORE);
            }

        }

        /// <summary>
        /// Same as the full overload, with the e-invoice console status update turned off.
        /// </summary>
        public bool FirmaElencoFile(bool bImpersonator, bool bApplicaMarcheTemporali, bool bRiFirmafileFirmati, bool bContinuainpresenzaErrori, ref List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocsFirmare, ref List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocsFirmati, ref ClsDigitalSign objDigitalSign, out string Errore, out int iDocFirmati, out int iDocNonFirmati)
        {
            return FirmaElencoFile(bImpersonator, bApplicaMarcheTemporali, bRiFirmafileFirmati, bContinuainpresenzaErrori, false, ref  lDocsFirmare, ref lDocsFirmati, ref objDigitalSign, out Errore, out iDocFirmati, out iDocNonFirmati);
        }
        /// <summary>
        /// Signs each listed document and counts it once, in either iDocFirmati or iDocNonFirmati.
        /// Errors are collected instead of shown one by one. The method returns true only when no
        /// error message was collected. If any error was collected, it returns false even when some
        /// documents were signed. lDocsFirmati is replaced with a new list holding the documents
        /// signed in this run.
        /// </summary>
        public bool FirmaElencoFile(bool bImpersonator, bool bApplicaMarcheTemporali, bool bRiFirmafileFirmati, bool bContinuainpresenzaErrori, bool bAggiornaConsolle, ref List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocsFirmare, ref List<Lanveren.BusinessObject.Utilities.Utility.Documento> lDocsFirmati, ref ClsDigitalSign objDigitalSign, out string Errore, out int iDocFirmati, out int iDocNonFirmati)
        {
            Errore = "";
            iDocFirmati = 0;
            iDocNonFirmati = 0;
            // The caller's list reference is replaced rather than cleared, so entries from an
            // earlier run never mix with this one.
            lDocsFirmati = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();

            // Errors are switched to stack mode and the stack is emptied. Every GestException
            // raised during the loop, including those from CheckFirma and FirmaFile, then lands in
            // one list read at the end.
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.showInStack;
            ClsException.AzzeraListaMessaggiErrore();
            ClsException.VisualizzaMessaggio = false;
            ClsException.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.showInStack;

            foreach (Lanveren.BusinessObject.Utilities.Utility.Documento d in lDocsFirmare)
            {
                // A document that cannot be loaded is counted as not signed and produces no
                // message of its own here.
                ClsDocumento objDoc = GetDocumentoById(d.idCategoria, d.idDocumento, false);

                if (objDoc != null)
                {
                    // A document currently extracted by a user is refused with a message naming
                    // that user.
                    if (objDoc.IsLockFileEstratto)
                    {
                        ClsException.GestException(String.Format("Il documento '{0}' non può essere firmato perché estratto da utente '{1}'", objDoc.getNomeFile(), objDoc.UtenteFileEstratto), enumErrorType.ERRORE, "FirmaElencoFile");
                        iDocNonFirmati += 1;
                    }
                    else if (objDoc.PermessoDoc == ClsStrutture.enumPermessi.Execute)
                    {
                        // Documents only with Execute permission are signed; any other permission
                        // counts as not signed without a message.
                        bool bFileFirmatoPrecedentemente = objDoc.IsFirmato;
                        string pathFileDaFirmare = "";
                        string pathFile = "";

                        if (bFileFirmatoPrecedentemente)
                        {
                            pathFile = objDoc.PathCompletoFileFirmato;
                            // An already signed document uses its signed file as both source and
                            // destination, so re-signing happens in place.
                            pathFileDaFirmare = objDoc.PathCompletoFileFirmato;
                        }
                        else
                        {
                            //Effettuo Dowload File
                            objDoc.DowloadFile();
                            // For an unsigned document, the downloaded file is the source and the
                            // signed output goes to the same path plus ".p7m".
                            pathFile = objDoc.PathCompletoFileDowload;
                            pathFileDaFirmare = objDoc.PathCompletoFileDowload + ".p7m";
                        }

                        //Firmo il file
                        bool bFirmaEffettuata = false;
                        // The arguments are passed crosswise to match FirmaFile's parameter order.
                        // Its pathFile receives this method's pathFileDaFirmare (the ".p7m"
                        // target), and its pathFileDaFirmare receives the source.
                        FirmaFile(bImpersonator, bApplicaMarcheTemporali, bRiFirmafileFirmati, ref bFileFirmatoPrecedentemente, ref bFirmaEffettuata, ref pathFileDaFirmare, ref pathFile, ref objDigitalSign);

                        //Spostamento in archivio
                        if (bFirmaEffettuata)
                        {
                            string fileInArchivio = "";

                            if (!bFileFirmatoPrecedentemente)
                            {
                                // After a first signature, the unsigned download is deleted and
                                // the document is marked as signed.
                                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CancellaFile(objDoc.PathCompletoFileDowload, false);

                                objDoc.IsFirmato = true;
                                // The signed file is looked for as ".p7m", then ".p7m.tsd", then
                                // ".p7m.p7x" beside the download. An empty name means none was
                                // found, and the archive is left unchanged.
                                fileInArchivio = objDoc.PathCompletoFileDowload + ".p7m";

                                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileInArchivio, false))
                                {
                                    fileInArchivio = objDoc.PathCompletoFileDowload + ".p7m.tsd";

                                    if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileInArchivio, false))
                                    {
                                        fileInArchivio = objDoc.PathCompletoFileDowload + ".p7m.p7x";

                                        if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileInArchivio, false)) { 
                                            fileInArchivio = "";
                                        }
                                    }
                                }

                                if (fileInArchivio != string.Empty)
                                {
                                    // The first signed file found is stored into the archive for
                                    // this document.
                                    objDoc.AggiornaFirmato(fileInArchivio, false);
                                }

                                if (fileInArchivio != string.Empty)
                                {
                                    // After archiving, the local signed file is removed. A
                                    // re-signed document skips this whole block, since its file
                                    // was signed in place.
                                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CancellaFile(fileInArchivio, false);
                                }
                            }

                            // Counts a success and records the document's category and id in the
                            // output list.
                            iDocFirmati += 1;
                            lDocsFirmati.Add(new Lanveren.BusinessObject.Utilities.Utility.Documento(objDoc.IdCategoria.Value, objDoc.IdDocumento.Value));
                            if (bAggiornaConsolle)
                            {
                                try
                                {
                                    string erroreconsolle = "";
                                    // With bAggiornaConsolle set, the document's console record,
                                    // if any, moves to status "FIR".
                                    ClsFE_Consolle doc = new ClsFE_Consolle();
                                    doc = doc.GetByPkDocumento(objDoc.IdCategoria.Value, objDoc.IdDocumento.Value);
                                    if (doc != null)
                                    {
                                        doc.StatoCodice = "FIR";
                                        doc.Update(ref erroreconsolle);
                                    }
                                }
                                catch (Exception)
                                {
                                    // An exception from the console update propagates to the
                                    // caller, ending the loop at this document.
                                    throw;
                                }
                            }

                        }
                        else
                        {
                            iDocNonFirmati += 1;
                        }
                    }
                    else
                    {
                        iDocNonFirmati += 1;
                    }
                }
                else {
                    iDocNonFirmati += 1;
                }
            }
            // Message display and MessageBox mode are restored before errors are examined, so the
            // combined message below is shown as a MessageBox.
            ClsException.VisualizzaMessaggio = true;
            List<ClsErrore> errori = ClsException.GetListaMessaggiErrore();
            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
            ClsException.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.MessageBox;
            // Any collected error makes the method return false, including errors logged for
            // documents that were simply skipped.
            if (errori != null && errori.Count > 0)
            {
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                if (!bContinuainpresenzaErrori)
                {

                    // Without bContinuainpresenzaErrori, all collected descriptions are shown as
                    // one message, one per line.
                    ClsException.GestException(string.Join(Environment.NewLine, errori.Select(x => x.Descrizione.ToString()).ToArray()), enumErrorType.ERRORE, "FirmaElencoFile");
                }
                else
                {
                    // With bContinuainpresenzaErrori set, nothing is shown. The descriptions are
                    // returned in Errore, each followed by a newline.
                    Errore = "";
                    foreach (ClsErrore err in errori)
                    {
                        Errore += err.Descrizione + Environment.NewLine;

                    }


                }
                return false;
            }
            else
                return true;
        }
        #endregion

        #region Dispose
        /// <summary>
        /// SuppressFinalize prevents the finalizer from running again after an explicit Dispose.
        /// </summary>
        public void Dispose()
        {
            Dispose(disposed);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // The disposed flag makes every later call a no-op. The only resource released is the
            // cached file stream, if one was opened.
            if (this.disposed)
                return;
            if (streamFile != null)
                streamFile.Dispose();

            this.disposed = true;
        }
        /// <summary>
        /// The finalizer swallows any exception raised during cleanup, so cleanup errors never
        /// surface on the finalizer thread.
        /// </summary>
        ~ClsDocumento()
        {
            try
            {
                // Do not change this code. Put cleanup code in Dispose(bool disposing) above.
                Dispose(false);
            }
            catch (Exception) { }
        }
        #endregion
    }
}
