#region Using directives

using System.IO;
using System.Runtime.Remoting;
using System.Web;
using System.Xml;
using System;
using System.Runtime.InteropServices;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Security.Cryptography.X509Certificates;
using Lanveren.BusinessObject.GestoreFiles;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Digital-signature facade built on Cls_Base. Its instance state is the shared COM reference
    /// and a one-shot debug message. Disposing it only clears the reference held by this instance.
    /// </summary>
    public class ClsDigitalSign : Cls_Base, IDisposable
    {

        private const string NomeClasse = "ClsDigitalSign";

        /// <summary>
        /// COM signature object. It stays null until ShowTsaAccounts or
        /// InizializzaOggettoFirmaDigitale assigns it. Once assigned it is the same instance as
        /// ClsFramework.ObjDigitalSignPersistente, so a login or an opened database done through
        /// one ClsDigitalSign is seen by all of them. Most methods dereference it without a null
        /// check, so they need one of those initialisers to have run first.
        /// </summary>
        public CCypher.Digest objDigitalSign;
        /// <summary>
        /// File name of the certificate store. IstanziaOggettoFirmaDigitale appends it to the
        /// qualified PathApplicazione and opens the result with OpenDb. If the file is missing,
        /// initialisation reports it but still succeeds.
        /// </summary>
        private const string NOME_FILE_DB_CERTIFICATI = "DbCertificati.DSCStore";

        /// <summary>
        /// Keeps the sender so that IsProcedureConOggettoFirmaPossibili can build a ClsSecurity for
        /// the same context when it checks the module licence.
        /// </summary>
        public ClsDigitalSign(object senderPerGestore) : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        public static object senderStatico;

        /// <summary>
        /// One-shot extra text. The next time VerificaPresenzaErroriDigitalSign detects an error,
        /// it appends this text to the returned error string and then sets it back to null.
        /// </summary>
        public string DebugMsg { get; set; }

        /// <summary>
        /// Shows the component's timestamp-authority accounts. If the COM object is missing it
        /// creates or adopts it the same way InizializzaOggettoFirmaDigitale does, but it sets no
        /// parameters. Any exception, including a failed COM creation, is swallowed.
        /// </summary>
        public void ShowTsaAccounts()
        {
            try
            {
                if (objDigitalSign == null)
                {
                    if (ClsFramework.ObjDigitalSignPersistente == null)
                    {
                        // Creates the COM class from its fixed CLSID and publishes it as the
                        // shared instance, so later ClsDigitalSign objects adopt it instead of
                        // creating another.
                        objDigitalSign = (CCypher.Digest)Activator.CreateInstance(Marshal.GetTypeFromCLSID(new Guid("CBBABF03-D183-11D2-819C-00001C011F1D")));
                        ClsFramework.ObjDigitalSignPersistente = objDigitalSign;
                    }
                    else
                        objDigitalSign = (CCypher.Digest)ClsFramework.ObjDigitalSignPersistente;
                }
                objDigitalSign.ShowTsaAccounts();
                // Shows any error the component recorded during the dialog to the user. The result
                // is not used, so a failure here still ends silently.
                VerificaPresenzaErroriDigitalSign(true, "", false, 0L);
            }
            catch
            {
                // ignored
            }
        }

        /// <summary>
        /// Procedura di ottenimento dell'impronta da un file
        /// </summary>
        public void ImprontaFile(string pathfile, out object impronta, bool bImpersonator)
        {
            // The file is hashed in place only when neither condition forces a local copy.
            // Requesting impersonation while ClsFramework.SicurezzaAbilitata is true forces a
            // copy, and so does an encrypted file. For example, bImpersonator=false on a plain
            // file hashes the original path, while bImpersonator=true with security disabled also
            // hashes the original. The result in impronta is whatever CalculateSHA256 returns, and
            // objDigitalSign must already be initialised.
            var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathfile);
            var bImpersonatePassato = true;
            if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
            if (filecriptato)
                bImpersonatePassato = false;

            if (bImpersonatePassato)
            {
                objDigitalSign.CalculateSHA256(pathfile, out impronta);
                return;
            }
            // The temporary copy keeps only the source file name, placed in PATH_APPLICAZIONE\App.
            // Two sources with the same name map to the same copy, which is why any leftover copy
            // is deleted first.
            string pathfileapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathfile);
            if (ClsGestoreFiles.EsistenzaFile(pathfileapp, false))
                ClsGestoreFiles.DeleteFile(pathfileapp, false);
            // Copying with TipoImpersonator.Tutto lets the source be read in the impersonated
            // context, and the COM component then reads only the local copy.
            ClsGestoreFiles.CopiaFile(pathfile, pathfileapp, TipoImpersonator.Tutto);
            objDigitalSign.CalculateSHA256(pathfileapp, out impronta);
            // The copy is removed only after a normal return from CalculateSHA256. An exception
            // leaves it in App until the next call with the same name deletes it.
            ClsGestoreFiles.DeleteFile(pathfileapp, false);

        }

        /// <summary>
        /// Procedura di estrazione di un file originario partire da un file firmato digitalmente
        /// </summary>
        public bool EstraiFileOriginarioDaFileFirmato_old(string pathFileFirmato_Assoluto, out string pathFileDaArchiviare_Assoluto,
            string estensioneFileOriginario, bool bBypassControlliModulo, bool bImpersonator)
        {
            // The out path is set to empty first, so every failure exit returns an empty path.
            pathFileDaArchiviare_Assoluto = string.Empty;
            try
            {
                var estensione = string.Empty;
                int handleP7k = 0;
                int handleP7x = 0;
                var operazione = "Si è verificata la seguente eccezione nella routine di estrazione file originario da file firmato:";
                // Checks the signature-module licence and prepares the COM object. A false result
                // means the reason has already been shown to the user.
                if (IsProcedureConOggettoFirmaPossibili(bBypassControlliModulo) == false)
                    return false;
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator) == false)
                {
                    ClsException.GestException("Il file da archiviare non è più presente! Fare il refresh della cartella d'origine", enumErrorType.ERRORE, "EstraiFileOriginarioDaFileFirmato_old");
                    return false;
                }
                // The extension returned by TrovaEstensione includes the leading dot and is
                // compared exactly against ".tsd" and ".p7m". Any other value ends in the "not a
                // signed file" message.
                if (ClsGestoreFiles.TrovaEstensione(pathFileFirmato_Assoluto, out estensione) == false)
                    return false;
                if (estensione.Equals(".tsd") == true)
                {
                    string pathtemp;
                    // Timestamped envelopes are handed to EstraiFileOriginarioDaFileMarcato. That
                    // method receives the P7x handle by ref and puts the extracted file in the App
                    // folder.
                    if (EstraiFileOriginarioDaFileMarcato(pathFileFirmato_Assoluto, bImpersonator, ref handleP7x, operazione, out pathtemp) == false)
                        return false;
                    else
                        pathFileDaArchiviare_Assoluto = pathtemp;

                    return true;
                }
                else if (estensione.Equals(".p7m") == true)
                {
                    // Removes the trailing ".p7m" only to learn the inner extension. For example
                    // "report.pdf.p7m" gives "report.pdf", whose extension ".pdf" names the output
                    // file.
                    string pathtemp = pathFileFirmato_Assoluto.Substring(0, pathFileFirmato_Assoluto.Length - ".p7m".Length);
                    CCypher.enumP7kType typeP7k;
                    string pathfileapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                    if (ClsGestoreFiles.EsistenzaFile(pathfileapp, false))
                        ClsGestoreFiles.DeleteFile(pathfileapp, false);
                    // This branch always works on a copy in App, whatever bImpersonator says, and
                    // deletes the copy as soon as the envelope has been loaded into the component.
                    ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathfileapp, TipoImpersonator.Tutto);
                    objDigitalSign.P7kLoadFromFile(pathfileapp, Convert.ToInt32(true), out handleP7k);
                    ClsGestoreFiles.DeleteFile(pathfileapp, false);
                    if (VerificaPresenzaErroriDigitalSign(true, operazione, false, 0L) == true)
                        return false;
                    objDigitalSign.P7kGetType(handleP7k, out typeP7k);
                    if (VerificaPresenzaErroriDigitalSign(true, operazione, false, 0L) == true)
                        return false;
                    // Enveloped (encrypted) types are verified before their content is read. Plain
                    // signed envelopes skip this step.
                    if ((typeP7k == CCypher.enumP7kType.P7kEnveloped || typeP7k == CCypher.enumP7kType.P7kSignedAndEnveloped))
                    {
                        objDigitalSign.P7kVerify(handleP7k);
                        if (VerificaPresenzaErroriDigitalSign(true, operazione, false, 0L) == true)
                            return false;
                    }
                    // The estensioneFileOriginario argument is overwritten here, so the value the
                    // caller passed in has no effect.
                    if (ClsGestoreFiles.TrovaEstensione(pathtemp, out estensioneFileOriginario) == false)
                        return false;
                    // The extracted file gets a new name: the formatted system date plus the
                    // original extension, inside PATH_APPLICAZIONE\App. The caller receives this
                    // path, not a name derived from the signed file.
                    pathFileDaArchiviare_Assoluto = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione)
                        + ClsGestoreFiles.QualifyPath("App")
                        + ClsFramework.GetDataSistemaFormattata() + estensioneFileOriginario;
                    objDigitalSign.P7kContentReadToFile(handleP7k, pathFileDaArchiviare_Assoluto);
                    if (VerificaPresenzaErroriDigitalSign(true, operazione, false, 0L) == true)
                        return false;
                    // The P7k handle is released only on success. The P7x handle is still 0 in
                    // this branch.
                    LiberaHandleP7k(handleP7k, false, false, 0, "");
                    LiberaHandleP7x(handleP7x, false, false, 0, "");
                    // A missing output after the component reported no error is treated as
                    // failure, with a message of its own.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto, false) == false)
                    {
                        ClsException.GestException("Estrazione del file originario dal file firmato non riuscita", enumErrorType.ERRORE, "EstraiFileOriginarioDaFileFirmato_old");
                        return false;
                    }
                }
                else
                {
                    ClsException.GestException("Il file passato non risulta essere un file firmato digitalmente", enumErrorType.ERRORE, "EstraiFileOriginarioDaFileFirmato_old");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EstraiFileOriginarioDaFileFirmato_old");
                return false;
            }
        }

        /// <summary>
        /// Procedura di estrazione di un file originario partire da un file marcato con TSA
        /// </summary>
        public bool EstraiFileOriginarioDaFileMarcato(string pathFileFirmato_Assoluto, bool bImpersonator, ref int handleP7x, string msgErroreDellaFunzione, out string pathFileDaArchiviare_Assoluto_Temp)
        {
            // Uses the same copy-or-direct rule as ImprontaFile. On return handleP7x belongs to
            // the caller, who must release it; only the inner P7k handle is freed here.
            var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
            int handleP7k;
            var bImpersonatePassato = true;
            if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
            if (filecriptato)
                bImpersonatePassato = false;
            if (bImpersonatePassato)
            {
                objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, out handleP7x);
            }
            else
            {
                string pathfileapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                if (ClsGestoreFiles.EsistenzaFile(pathfileapp, false))
                    ClsGestoreFiles.DeleteFile(pathfileapp, false);
                ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathfileapp, TipoImpersonator.Tutto);
                objDigitalSign.P7xLoadFromFile(pathfileapp, out handleP7x);
                ClsGestoreFiles.DeleteFile(pathfileapp, false);
            }
            // Strips ".p7m" and ".tsd" by length alone, so the name must end with both. For
            // example "contract.pdf.p7m.tsd" (20 chars) minus 8 gives "contract.pdf". A name
            // shorter than 8 characters makes Substring throw, and the exception propagates to the
            // caller.
            pathFileDaArchiviare_Assoluto_Temp = pathFileFirmato_Assoluto.Substring(0, pathFileFirmato_Assoluto.Length - ".p7m".Length - ".tsd".Length);
            // The same variable is passed both as the message and as the ref error. Its text is
            // copied into the first argument, then the ref reset empties it, and after the call it
            // holds either "" or "Digital Sign: ...". Later checks in this method prefix their
            // messages with that new value.
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L, ref msgErroreDellaFunzione)) return false;
            object bufP7k = null;
            // The content of a .tsd envelope is the signed PKCS#7 blob. It is read into memory and
            // reloaded as a P7k handle so the same P7k calls as the .p7m path can be used.
            objDigitalSign.P7xContentReadToBuf(handleP7x, out bufP7k, 0);
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L, ref msgErroreDellaFunzione)) return false;
            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
            CCypher.enumP7kType typeP7k;
            // P7kLoadFromBuf has no check of its own. Any error it left is caught by the check
            // after P7kGetType.
            objDigitalSign.P7kGetType(handleP7k, out typeP7k);
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L) == true) return false;
            if ((typeP7k == CCypher.enumP7kType.P7kEnveloped || typeP7k == CCypher.enumP7kType.P7kSignedAndEnveloped))
            {
                objDigitalSign.P7kVerify(handleP7k);
                if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L) == true) return false;
            }
            string estensioneFileOriginario = "";
            if (ClsGestoreFiles.TrovaEstensione(pathFileDaArchiviare_Assoluto_Temp, out estensioneFileOriginario) == false)
                return false;
            // The temporary name built from the stripped path is used only to find the original
            // extension. The real output goes to App under a date-based name.
            pathFileDaArchiviare_Assoluto_Temp = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione)
                + ClsGestoreFiles.QualifyPath("App")
                + ClsFramework.GetDataSistemaFormattata() + estensioneFileOriginario;
            objDigitalSign.P7kContentReadToFile(handleP7k, pathFileDaArchiviare_Assoluto_Temp);
            if (VerificaPresenzaErroriDigitalSign(true, msgErroreDellaFunzione, false, 0L) == true) return false;
            // Only the inner P7k handle is released, because handleP7x is handed back to the
            // caller through the ref parameter.
            LiberaHandleP7k(handleP7k, false, false, 0, "");
            if (ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto_Temp, false) == false)
            {
                ClsException.GestException("Estrazione del file originario dal file firmato non riuscita", enumErrorType.ERRORE, "EstraiFileOriginarioDaFileMarcato");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns, through dataOracertificato, the latest NotAfter among all X509Certificate
        /// elements in an XML signature. The signature is first verified with ChekFileFirmatoXML,
        /// whose error text is appended to Errore. If the file does not exist it returns false and
        /// adds nothing to Errore.
        /// </summary>
        public bool GetDataScadenzaCerificatoXml(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOracertificato, ref string Errore)
        {
            dataOracertificato = null;
            try
            {

                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {

                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    // PreserveWhitespace keeps the document byte-faithful. Signature verification
                    // in ChekFileFirmatoXML depends on that, and this document is loaded the same
                    // way.
                    var doc = new XmlDocument { PreserveWhitespace = true };
                    XmlNodeList elemList = null;
                    string TagName = "";
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                            return false;
                        doc.Load(pathFileFirmato_Assoluto);
                        // Looks first for the element in the XML-DSig namespace. If there is none,
                        // ReadXmlSigned finds the qualified name, prefix included, of any element
                        // whose local name matches case-insensitively, and the lookup is repeated
                        // by that name without a namespace.
                        elemList = doc.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileFirmato_Assoluto, TagName, "X509Certificate");
                            if (!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                    }
                    else
                    {
                        // All the XML methods in this class use the same fixed copy name
                        // docAppoggio.xml, so a copy left by one call is deleted and replaced by
                        // the next.
                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        // The copy is checked with bImpersonator=false, so ChekFileFirmatoXML
                        // reads it directly instead of making a second copy.
                        if (!ChekFileFirmatoXML(pathFileDaFirmare_Assolutoapp, false, ref Errore))
                            return false;
                        doc.Load(pathFileDaFirmare_Assolutoapp);
                        elemList = doc.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileDaFirmare_Assolutoapp, TagName, "X509Certificate");
                            if (!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }

                        // Deleted only after ReadXmlSigned, which reopens the file from disk. The
                        // parsed XmlDocument stays in memory for the loop below.
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }
                    // An empty list after both lookups means no certificate was found. The message
                    // is appended to whatever Errore already held.
                    if (elemList.Count == 0)
                    {
                        Errore = Errore + "Certificato  non trovato";
                        return false;
                    }
                    for (int i = 0; i < elemList.Count; i++)
                    {
                        // Each element's text must be base64 DER. A malformed value throws, and
                        // the exception text is appended to Errore by the catch.
                        X509Certificate2 cert2 = new X509Certificate2(Convert.FromBase64String(elemList[i].InnerText));
                        // Comparing with a null DateTime? is always false, so the explicit null
                        // test seeds the first value. After that the later NotAfter wins. With
                        // values A < B, B is kept whatever their order in the document.
                        if (dataOracertificato < cert2.NotAfter || dataOracertificato == null)
                            dataOracertificato = cert2.NotAfter;
                    }

                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Errore = Errore + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Procedura che estrae la data e ora scadenza del certificato di firma digitale; 
        /// </summary>
        public bool GetDataScadenzaCerificato(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOracertificato, ref string Errore)
        {
            // Works out the expiry for a .p7m or .tsd by loading the PKCS#7 into the component,
            // reading each signer's certificate valid-to text and keeping the latest date that
            // parses. Other extensions are routed or refused first.
            int handleP7k = 0;
            dataOracertificato = null;
            try
            {

                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // The extension test is case-insensitive through ToUpper. .xml goes to the
                    // XML-DSig reader, any other extension that is neither .p7m nor .tsd appends a
                    // message and returns false.
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".p7m".ToUpper()
                        && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return GetDataScadenzaCerificatoXml(pathFileFirmato_Assoluto, bImpersonator, out dataOracertificato, ref Errore);
                        }
                        else
                        {
                            Errore = Errore + "Per il tipo file non è possibile estrarre dalla firma le informazioni data scadenza certificato.";
                            return false;
                        }

                    }
                    // Uses the same copy-or-direct rule as ImprontaFile. Note that the direct .p7m
                    // load passes 0 as the second argument while the copy branch passes
                    // Convert.ToInt32(true), which is 1.
                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, out handleP7k);
                        }
                        else
                        {
                            // For .tsd files the timestamp envelope is loaded and its content, the
                            // signed blob, is read into a buffer and reloaded as a P7k. handleP7k
                            // is reused for both handles, so after the reload it holds the P7k
                            // handle.
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            // Checked with bMostraErrore=false. A failure returns false silently
                            // and puts nothing into Errore.
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                    }
                    else
                    {
                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {

                            objDigitalSign.P7kLoadFromFile(pathFileDaFirmare_Assolutoapp, Convert.ToInt32(true), out handleP7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileDaFirmare_Assolutoapp, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }
                    // Result ignored. A load error left here is seen again by the first check
                    // after P7kGetSignatureCount, which does return false.
                    VerificaPresenzaErroriDigitalSign(false, "", false, 1L);

                    int numFirme=0;
                    objDigitalSign.P7kGetSignatureCount(handleP7k,out numFirme);
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                    // Both dates start at DateTime.MinValue. If no signer's valid-to text parses,
                    // the method still returns true with MinValue as the expiry.
                    var dDataOraCert = new DateTime();
                    var dDataOraCertUltima = new DateTime();
                    for (int i = 0; i < numFirme; i++)
                    {
                        object signerInfo = null;
                        CCypher.enumHashType Hash;
                        // Each signer's certificate is fetched as a buffer and loaded into its own
                        // x509 handle. The overload that takes ref Errore makes a failure fill
                        // Errore with "Digital Sign: ..." text.
                        objDigitalSign.P7kGetSignerInfo(handleP7k, i, out Hash, out signerInfo);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;

                        int numCert=0;
                        objDigitalSign.x509LoadFromBuf(signerInfo, out numCert);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;
                        string datacertexp = "";
                        objDigitalSign.x509GetInfo(numCert,CCypher.enumCertInfoCategory.CC_GENERAL,CCypher.enumCertInfoItem.CI_VALID_TO,out datacertexp);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;

                        // The component's valid-to string is parsed with the current culture.
                        // Strings that do not parse are skipped, and among those that do the
                        // latest one is kept.
                        if (DateTime.TryParse(datacertexp, out dDataOraCert))
                            if (dDataOraCertUltima < dDataOraCert)
                                dDataOraCertUltima = dDataOraCert;
                    }
                    // Shows any error still pending to the user, but it no longer changes the
                    // return value.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    // The x509 handles created in the loop are not released here. Only the P7k
                    // handle is.
                    LiberaHandleP7k(handleP7k, false, false, 0, "");
                    dataOracertificato = dDataOraCertUltima;

              
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDataScadenzaCerificato");
                return false;
            }
        }

        /// <summary>
        /// Procedura che estrae la data e ora della firma da un file firmato digitalmente
        /// </summary>
        public bool GetDataOraFirma(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOraFirma, ref string Errore)
        {
            // Name of the signed attribute read from the PKCS#7 signer to obtain the signing time.
            string SignedTag = "signingTime";
            CCypher.enumASN1Type plType;
            object attributeValue = null;
            int handleP7k = 0;
            dataOraFirma = null;
            try
            {

                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // Dispatch works as in GetDataScadenzaCerificato: .p7m and .tsd go through the
                    // component, .xml goes to GetDataOraXML, and anything else appends a message
                    // and returns false.
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".p7m".ToUpper()
                        && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return GetDataOraXML(pathFileFirmato_Assoluto, bImpersonator, out dataOraFirma, ref Errore);
                        }
                        else
                        {
                            Errore = Errore + "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                            return false;
                        }

                    }
                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, out handleP7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                    }
                    else
                    {
                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {

                            objDigitalSign.P7kLoadFromFile(pathFileDaFirmare_Assolutoapp, Convert.ToInt32(true), out handleP7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileDaFirmare_Assolutoapp, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }
                    // Here errors are shown to the user, but the return value is ignored, so the
                    // attribute is still read even if loading reported a problem.
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    // Reads the signingTime attribute into attributeValue. The integer arguments 1
                    // and 0 are passed to the component as they stand.
                    objDigitalSign.P7kGetSignAttribute(handleP7k, 1, 0, SignedTag, out plType, out attributeValue);
                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    LiberaHandleP7k(handleP7k, false, false, 0, "");
                    // A missing attribute leaves dataOraFirma null, yet the method returns true.
                    // Callers must test for null as well as the boolean.
                    if (attributeValue != null)
                        dataOraFirma = Convert.ToDateTime(attributeValue);
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Errore = Errore + ex.ToString();
                return false;

            }
        }

        /// <summary>
        /// Procedura che estrae la data e ora della firma da un file xml firmato digitalmente
        /// </summary>
        public static bool GetDataOraXML(string pathFileFirmato_Assoluto, bool bImpersonator, out DateTime? dataOraFirma, ref string Errore)
        {
            // Reads the first SigningTime element of an XML signature, after the signature has
            // been verified with ChekFileFirmatoXML. Unlike the other XML readers, its catch
            // replaces Errore instead of appending to it.
            dataOraFirma = null;
            try
            {
                string pathFileDaFirmare_Assoluto_currapp = "";

                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {

                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    var doc = new XmlDocument { PreserveWhitespace = true };
                    XmlNodeList elemList = null;
                    string TagName = "";
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                            return false;
                        doc.Load(pathFileFirmato_Assoluto);
                        // Searches in the XML-DSig namespace first. If nothing is found,
                        // ReadXmlSigned supplies the prefixed name of any element whose local name
                        // is SigningTime, in whatever namespace.
                        elemList = doc.GetElementsByTagName("SigningTime", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0) {
                            TagName = ReadXmlSigned(pathFileFirmato_Assoluto, TagName, "SigningTime");
                            if(!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                    }
                    else
                    {
                        pathFileDaFirmare_Assoluto_currapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto_currapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto_currapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assoluto_currapp, TipoImpersonator.Tutto);
                        if (!ChekFileFirmatoXML(pathFileDaFirmare_Assoluto_currapp, false, ref Errore))
                            return false;
                        doc.Load(pathFileDaFirmare_Assoluto_currapp);
                        elemList = doc.GetElementsByTagName("nomeFileTmp", SignedXml.XmlDsigNamespaceUrl);
                        // If the namespaced lookup above finds nothing, the copy branch falls back
                        // to the same SigningTime scan as the direct branch.
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileDaFirmare_Assoluto_currapp, TagName, "SigningTime");
                            if (!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto_currapp, false);
                    }
                    if (elemList.Count == 0)
                    {
                        Errore = Errore + "data firma  non trovata";
                        return false;
                    }
                    // Only the first matching element is used, and it is parsed with the current
                    // culture. Text that does not parse returns false and adds nothing to Errore.
                    DateTime dtmp = DateTime.Now;
                    if (DateTime.TryParse(elemList[0].InnerText, out dtmp) == false)
                        return false;
                    else
                        dataOraFirma = dtmp;
                    
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;

            }
        }

        /// <summary>
        /// Streams the whole file with XmlReader and returns the qualified name, prefix included,
        /// of the last element whose local name equals StringFind ignoring case. For example
        /// &lt;ds:Signature&gt; gives "ds:Signature". If no element matches it returns TagName
        /// unchanged, and callers pass "", so the result is empty. The file must still be on disk,
        /// which is why callers delete their copy only afterwards.
        /// </summary>
        private static string ReadXmlSigned(string pathFileFirmato_Assoluto, string TagName, string StringFind)
        {
            using (XmlReader reader = XmlReader.Create(pathFileFirmato_Assoluto))
            {
                while (!reader.EOF)
                {
                    if (reader.NodeType == XmlNodeType.Element)
                        if (reader.LocalName.ToLower() == StringFind.ToLower())
                            TagName = reader.Name;
                    // The reader is advanced on every pass, whatever the node type, until EOF.
                    // Attributes and text nodes are never matched.
                    reader.Read();
                }
            }
            return TagName;
        }

        /// <summary>
        /// Procedura che estrae codice fiscale, nome, cognome e paese del firmatario da un file firmato digitalmente
        /// </summary>
        public bool GetCodFiscale_Nome_CognomeByFirma(string pathFileFirmato_Assoluto, bool bImpersonator, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string Errore)
        {
            // Reads fiscal code, first name, surname and country from PKCS#7 signers. All four
            // outputs start empty, so every failure exit leaves them blank.
            int handleP7k = 0;
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";
            try
            {
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    // The extension routing matches the other PKCS#7 readers. XML files go to
                    // GetCodFiscale_Nome_CognomeByFirmaXML, which takes its data from the subject
                    // name of the first certificate.
                    if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".p7m".ToUpper()
                        && Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() != ".tsd".ToUpper())
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".xml".ToUpper())
                        {
                            return GetCodFiscale_Nome_CognomeByFirmaXML(pathFileFirmato_Assoluto, bImpersonator, out CodFiscale, out Nome, out Cognome, out Paese, ref Errore);

                        }
                        else
                        {
                            Errore = Errore + "Per il tipo file non è possibile estrarre dalla firma le informazioni Codice fiscale, cognome e nome";
                            return false;
                        }
                    }
                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {
                            objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, out handleP7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileFirmato_Assoluto, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                    }
                    else
                    {
                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto);
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        if (Path.GetExtension(pathFileFirmato_Assoluto).ToUpper() == ".p7m".ToUpper())
                        {

                            objDigitalSign.P7kLoadFromFile(pathFileDaFirmare_Assolutoapp, Convert.ToInt32(true), out handleP7k);
                        }
                        else
                        {
                            objDigitalSign.P7xLoadFromFile(pathFileDaFirmare_Assolutoapp, out handleP7k);
                            object bufP7k = null;
                            objDigitalSign.P7xContentReadToBuf(handleP7k, out bufP7k, 0);
                            if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;
                            objDigitalSign.P7kLoadFromBuf(bufP7k, Convert.ToInt32(true), out handleP7k);
                        }
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }
                    // Result ignored. Any pending load error is caught by the check that follows
                    // P7kGetSignatureCount.
                    VerificaPresenzaErroriDigitalSign(false, "", false, 1L);

                    int numFirme = 0;
                    objDigitalSign.P7kGetSignatureCount(handleP7k, out numFirme);
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L)) return false;

                    // Each signer overwrites the outputs, so with several signers the values
                    // returned are those of the last signer in the envelope. With zero signers the
                    // outputs stay empty and the method still returns true.
                    for (int i = 0; i < numFirme; i++)
                    {

                        object signerInfo = null;
                        CCypher.enumHashType Hash;
                        objDigitalSign.P7kGetSignerInfo(handleP7k, i, out Hash, out signerInfo);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;

                        int numCert=0;
                        objDigitalSign.x509LoadFromBuf(signerInfo, out numCert);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;

                        string codfiscale="";
                        // Fiscal code, name and surname come from dedicated subject items of the
                        // component. The country is the only value taken by parsing the full
                        // distinguished name.
                        objDigitalSign.x509GetInfo(numCert,CCypher.enumCertInfoCategory.CC_SUBJECT,CCypher.enumCertInfoItem.CI_FISCALCODE,out codfiscale);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;
                        CodFiscale = codfiscale;

                        string nome = "";
                        objDigitalSign.x509GetInfo(numCert,CCypher.enumCertInfoCategory.CC_SUBJECT,CCypher.enumCertInfoItem.CI_NAME,out nome);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;
                        Nome = nome;

                        string cognome="";
                        objDigitalSign.x509GetInfo(numCert,CCypher.enumCertInfoCategory.CC_SUBJECT,CCypher.enumCertInfoItem.CI_LASTNAME,out cognome);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;
                        Cognome = cognome;

                        string stringaunica = "";
                        objDigitalSign.x509GetInfo(numCert,CCypher.enumCertInfoCategory.CC_SUBJECT,CCypher.enumCertInfoItem.CI_DN,out stringaunica);
                        if (VerificaPresenzaErroriDigitalSign(false, "", false, 1L, ref Errore)) return false;

                        string cntmp = "";
                        string stmp = "";
                        string stmp1 = "";
                        // The CN, SERIALNUMBER, G and SN values parsed from the DN go into
                        // throwaway locals. Only the country is kept from this parse.
                        GetInfoByCertificato(ref cntmp,ref stmp,ref stmp1,ref Paese,stringaunica);

                    }

                    VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    LiberaHandleP7k(handleP7k, false, false, 0, "");

                    // The helper normalises the fiscal code of the last signer by removing its
                    // prefix. The same helper is used on the XML path and in GetCodiceFiscale.
                    ClsHelper.EliminaPrefissoCodFiscale(ref CodFiscale);
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCodFiscale_Nome_CognomeByFirma");
                return false;
            }
        }
        /// <summary>
        /// Returns true only when the file exists, contains a Signature element and that element
        /// verifies. Each failure appends its own text to Errore ("File non esistente", "File non
        /// firmato", "Firma non valida"), while an exception replaces Errore with the exception
        /// text.
        /// </summary>
        public static bool ChekFileFirmatoXML(string pathFileFirmato_Assoluto, bool bImpersonator, ref string Errore)
        {
            try
            {
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    var doc = new XmlDocument { PreserveWhitespace = true };
                    XmlNodeList elemList;
                    string TagName = "";
                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        doc.Load(pathFileFirmato_Assoluto);
                        // create a signedxml object              
                        SignedXml signedXml = new SignedXml(doc);
                        // The first lookup is namespaced. The fallback through ReadXmlSigned
                        // catches prefixed Signature elements that the namespaced search did not
                        // return.
                        elemList = doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0) {
                            TagName = ReadXmlSigned(pathFileFirmato_Assoluto, TagName, "Signature");
                            if(!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                    }
                    else
                    {

                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        doc.Load(pathFileDaFirmare_Assolutoapp);
                        // create a signedxml object              
                        SignedXml signedXml = new SignedXml(doc);
                        elemList = doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileDaFirmare_Assolutoapp, TagName, "Signature");
                            if(!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                        // The copy is deleted before verification. That is safe because the
                        // XmlDocument already holds the full content in memory.
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }



                    if (elemList.Count == 0)
                    {
                        Errore = Errore + "File non firmato";
                        return false;
                    }
                    // Only the first Signature element is verified. Any further signatures in the
                    // document are ignored.
                    if (!VerificaFirmaXML(doc, (XmlElement)elemList[0]))
                    {
                        Errore = Errore + "Firma non valida";
                        return false;
                    }
                    return true;

                }
                else
                {
                    Errore = Errore + "File non esistente";
                    return false;
                }

            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;

            }
        }

        /// <summary>
        /// Loads the Signature element into SignedXml and tries every certificate found in X509Data
        /// clauses of KeyInfo, returning true at the first one that verifies. With
        /// verifySignatureOnly=true the check covers only the signature mathematics, not
        /// certificate chain or validity. No KeyInfo, or no certificate that verifies, gives false.
        /// </summary>
        private static bool VerificaFirmaXML(XmlDocument doc, XmlElement elementoFirma)
        {
            SignedXml signedXml = new SignedXml(doc);
            signedXml.LoadXml(elementoFirma);
            if (signedXml.KeyInfo == null)
                return false;
            foreach (KeyInfoClause clausola in signedXml.KeyInfo)
            {
                var datiX509 = clausola as KeyInfoX509Data;
                // KeyInfo clauses other than X509Data, such as a key name or a raw key value, are
                // skipped, so a signature that carries only a key value never verifies here.
                if (datiX509 == null || datiX509.Certificates == null)
                    continue;
                foreach (X509Certificate certificato in datiX509.Certificates)
                {
                    if (signedXml.CheckSignature(new X509Certificate2(certificato), true))
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// XML counterpart of GetCodFiscale_Nome_CognomeByFirma. It verifies the signature, takes
        /// the first X509Certificate element and parses its subject distinguished name for all four
        /// values.
        /// </summary>
        public static bool GetCodFiscale_Nome_CognomeByFirmaXML(string pathFileFirmato_Assoluto, bool bImpersonator, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string Errore)
        {
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";
            try
            {
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
                {
                    var filecriptato = ClsGestoreFiles.ChekFileCriptato(pathFileFirmato_Assoluto);
                    string TagName = "";

                    var doc = new XmlDocument { PreserveWhitespace = true };
                    XmlNodeList elemList;
                    var bImpersonatePassato = true;
                    if (bImpersonator && ClsFramework.SicurezzaAbilitata) bImpersonatePassato = false;
                    if (filecriptato)
                        bImpersonatePassato = false;
                    if (bImpersonatePassato)
                    {
                        if (!ChekFileFirmatoXML(pathFileFirmato_Assoluto, bImpersonator, ref Errore))
                            return false;
                        doc.Load(pathFileFirmato_Assoluto);
                        elemList = doc.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileFirmato_Assoluto, TagName, "X509Certificate");
                            if(!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                    }
                    else
                    {
                        var pathFileDaFirmare_Assolutoapp = ClsFramework.PATH_APPLICAZIONE + "\\App\\docAppoggio.xml";
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assolutoapp, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                        ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileDaFirmare_Assolutoapp, TipoImpersonator.Tutto);
                        if (!ChekFileFirmatoXML(pathFileDaFirmare_Assolutoapp, false, ref Errore))
                            return false;
                        doc.Load(pathFileDaFirmare_Assolutoapp);
                        elemList = doc.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl);
                        if (elemList.Count == 0)
                        {
                            TagName = ReadXmlSigned(pathFileDaFirmare_Assolutoapp, TagName, "X509Certificate");
                            if(!string.IsNullOrEmpty(TagName))
                                elemList = doc.GetElementsByTagName(TagName);
                        }
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assolutoapp, false);
                    }
                  

                    // Without a certificate element the outputs stay empty and "Certificato  non
                    // trovato" is appended to Errore.
                    if (elemList.Count == 0)
                    {
                        Errore = Errore + "Certificato  non trovato";
                        return false;
                    }


                    // Only the first certificate is used, unlike the PKCS#7 path, which walks
                    // every signer.
                    X509Certificate2 cert2 = new X509Certificate2(Convert.FromBase64String(elemList[0].InnerText));

                    // The subject comes from the .NET distinguished-name string, comma-separated,
                    // and GetInfoByCertificato splits it on those commas.
                    string stringaunica = cert2.SubjectName.Name;
                     GetInfoByCertificato(ref CodFiscale, ref Nome, ref Cognome, ref Paese, stringaunica);

                    ClsHelper.EliminaPrefissoCodFiscale(ref CodFiscale);


                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Errore = Errore + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Procedura che estrae dal nome completo del certificato codice fiscale, nome, cognome e paese
        /// </summary>
        private static void GetInfoByCertificato(ref string CodFiscale, ref string Nome, ref string Cognome, ref string Paese, string sNameCompleto)
        {
            // Splits the DN on every comma and matches the CN=, SERIALNUMBER=, G=, SN= and C=
            // prefixes in uppercase. Values are returned uppercased. For "CN=A B, G=B, SN=A,
            // C=IT", Nome becomes "A B" from CN and is then overwritten by "B" from G, because
            // later parts win. A quoted value that contains a comma is split into pieces.
            foreach (string parte in sNameCompleto.Split(','))
            {
                string parteNormalizzata = parte.Trim().ToUpper();
                // "C=" cannot match "CN=" parts, since the third character differs. Each prefix
                // test is therefore exclusive, except that CN and G both write Nome.
                if (parte.Length > 3 && parteNormalizzata.Substring(0, 3) == "CN=")
                    Nome = parteNormalizzata.Substring(3);
                if (parte.Length > 13 && parteNormalizzata.Substring(0, 13) == "SERIALNUMBER=")
                    CodFiscale = parteNormalizzata.Substring(13);
                if (parte.Length > 2 && parteNormalizzata.Substring(0, 2) == "G=")
                    Nome = parteNormalizzata.Substring(2);
                if (parte.Length > 3 && parteNormalizzata.Substring(0, 3) == "SN=")
                    Cognome = parteNormalizzata.Substring(3);
                if (parte.Length > 2 && parteNormalizzata.Substring(0, 2) == "C=")
                    Paese = parteNormalizzata.Substring(2);
            }
        }

        /// <summary>
        /// Procedura di liberazione oggetto P7x quando non utilizzato
        /// , questa procedura può essere anche solo eseguita ma se genera errori se utilizzata da altri eseguibili con oggetto istanziato
        /// </summary>
        private bool LiberaHandleP7x(int handle, bool bVisMsgErroriAVideo, bool bScriviErroriSuLog, int ideLog, string msgUtentePerErrore)
        {
            try
            {
                // Frees the timestamp-envelope handle and then checks for errors in one of three
                // modes. With neither flag set the check is silent. bVisMsgErroriAVideo shows the
                // message. bScriviErroriSuLog alone writes it to log ideLog. The result is false
                // if the component reported an error.
                objDigitalSign.P7xFree(handle);
                if (bVisMsgErroriAVideo == false && bScriviErroriSuLog == false)
                {
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 0L))
                        return false;
                }
                else if (bVisMsgErroriAVideo)
                {
                    if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, false, 0L))
                        return false;
                }
                else
                {
                    if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, true, ideLog))
                        return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LiberaHandleP7x");
                return false;
            }
        }

        /// <summary>
        /// Procedura di liberazione oggetto P7k quando non utilizzato
        /// , questa procedura può essere anche solo eseguita ma se genera errori se utilizzata da altri eseguibili con oggetto istanziato
        /// </summary>
        private bool LiberaHandleP7k(int handle, bool bVisMsgErroriAVideo, bool bScriviErroriSuLog, long ideLog, string msgUtentePerErrore)
        {
            try
            {
                // Calls both P7kFree and DigestFree with the same handle value before running the
                // same three-mode error check as LiberaHandleP7x.
                objDigitalSign.P7kFree(handle);
                objDigitalSign.DigestFree(handle);
                if (bVisMsgErroriAVideo == false && bScriviErroriSuLog == false)
                {
                    if (VerificaPresenzaErroriDigitalSign(false, "", false, 0L))
                        return false;
                }
                else if (bVisMsgErroriAVideo)
                {
                    if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, false, 0L))
                        return false;
                }
                else
                {
                    if (VerificaPresenzaErroriDigitalSign(true, msgUtentePerErrore, true, ideLog))
                        return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LiberaHandleP7k");
                return false;
            }
        }

        /// <summary>
        /// Procedura di controllo della possibilità di eseguire procedure con l'oggetto di firma digitale
        /// </summary>
        /// <param name="bBypassControlliModulo"></param>
        /// <returns></returns>
        public bool IsProcedureConOggettoFirmaPossibili(bool bBypassControlliModulo)
        {
            try
            {
                {
                    // The licence check is skipped when bBypassControlliModulo is true.
                    // Initialisation then always runs in this order:
                    // InizializzaOggettoFirmaDigitale assigns objDigitalSign, and only then can
                    // IstanziaOggettoFirmaDigitale configure it and open the certificate store.
                    ClsSecurity security = new ClsSecurity(this.senderPerGestore);
                    if (!bBypassControlliModulo && !security.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloFirmaDigitale, false))
                    {
                        ClsException.GestException("Non si dispone del modulo firma digitale/archiviazione sostitutiva" + Environment.NewLine + "Causa: il computer non è abilitato per la firma digitale", enumErrorType.ERRORE, "IsProcedureConOggettoFirmaPossibili");
                        return false;
                    }

                    if (InizializzaOggettoFirmaDigitale() == false)
                    {
                        ClsException.GestException("L'oggetto di firma digitale non è stato correttamente inizializzato", enumErrorType.ERRORE, "IsProcedureConOggettoFirmaPossibili");
                        return false;
                    }
                    if (IstanziaOggettoFirmaDigitale() == false)
                    {
                        ClsException.GestException("L'oggetto di firma digitale non è stato correttamente istanziato", enumErrorType.ERRORE, "IsProcedureConOggettoFirmaPossibili");
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo procedura firma digitale eseguibile:" + ex.ToString(), enumErrorType.ERRORE, "IsProcedureConOggettoFirmaPossibili");
                return false;
            }
        }



        public void EffettuaLogin(ClsDigitalSign digitalSign)
        {
        }

        public bool Login(string Pin, int timeout)
        {
            var error = "";
            // Convenience overload. Errors are shown to the user and the error text is discarded.
            return Login(Pin, timeout, true, ref error);
        }

        /// <summary>
        /// procedura di login al certificato
        /// </summary>
        public bool Login(string Pin, int timeout, bool bstampaMsg, ref string error)
        {
            try
            {
                if (objDigitalSign != null)
                {
                    // Logs on to the smart card with the PIN and timeout without a dialog. Success
                    // is read only from the component's error state, and the error text goes back
                    // through the ref parameter.
                    objDigitalSign.UnattendedLogon(Pin, timeout);
                    return !VerificaPresenzaErroriDigitalSign(bstampaMsg, "", false, 1L, ref error);
                }
                // No COM object means no login is possible. False is returned without any message.
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di login per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "Login");
                return false;
            }
        }

        /// <summary>
        /// Procedura di controllo di avvenuto login
        /// </summary>
        public bool IsLogon()
        {
            try
            {
                if (objDigitalSign != null)
                {
                    // Reads the logon state directly from the shared object, so a login made
                    // through another ClsDigitalSign instance reports true here too.
                    return objDigitalSign.IsLogon;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine controllo per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "IsLogon");
                return false;
            }
        }

        /// <summary>
        /// Procedura di logoff
        /// </summary>
        public bool Logoff()
        {
            try
            {
                if (objDigitalSign != null)
                {
                    objDigitalSign.Logon(0); // permette di annullare il login
                    // Any error is shown to the user. True means the component reported no error
                    // after the logoff call.
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 0L);
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di logoff per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "Logoff");
                return false;
            }
        }

        /// <summary>
        /// Procedura di Lettura del proprietario oggetto digital sign
        /// </summary>
        public string GetProprietario(out bool bErroriLettura)
        {
            string err = "";
            // Convenience overload. Error text is discarded, and bErroriLettura tells the caller
            // whether reading failed.
            return GetProprietario(true, ref err, out bErroriLettura);
        }
        /// <summary>
        /// Procedura di Lettura del proprietario oggetto digital sign
        /// </summary>
        public string GetProprietario(bool bViewMessaggio, ref string strErrori, out bool bErroriLettura)
        {

            bErroriLettura = false;
            try
            {
                object value = "";
                if (objDigitalSign != null)
                {
                    // Reads the owner-name parameter. The check always shows errors and does not
                    // fill strErrori, so bViewMessaggio and strErrori do not affect this method.
                    objDigitalSign.GetParam(CCypher.enumPARAM.DS_SC_OWNER_NAME, out value);
                    bErroriLettura = VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                }
                if (bErroriLettura)
                    return "";
                // With no COM object the initial "" is returned and bErroriLettura stays false.
                return value.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lettura proprietario oggetto per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "GetProprietario");
                return "";
            }
        }

        /// <summary>
        /// Procedura di Lettura del codice fiscale proprietario oggetto digital sign
        /// </summary>
        public string GetCodiceFiscale()
        {
            try
            {
                object value = "";
                if (objDigitalSign != null)
                {
                    // Reads the fiscal code from the smart card. With no COM object the value
                    // stays "" and passes through the prefix-removal helper unchanged.
                    value = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.scPropUserFiscalCode);
                }

                string codfiscale = value.ToString();
                ClsHelper.EliminaPrefissoCodFiscale(ref codfiscale);
                return codfiscale.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lettura del codice fiscale per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "GetCodiceFiscale");
                return "";
            }
        }

        /// <summary>
        /// Procedura di Lettura delle info dell'organizzazione
        /// </summary>
        public string GetOrganizzazione()
        {
            try
            {
                object value = "";
                if (objDigitalSign != null)
                {
                    // With no COM object "" is returned. No component error check is made after
                    // this property read.
                    value = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.scPropUserOrganization);
                }
                return value.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lettura dell' organizzazione per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "GetOrganizzazione");
                return "";
            }
        }

        /// <summary>
        /// Procedura di Lettura delle info di nazionalità
        /// </summary>
        public string GetNazionalita()
        {
            try
            {
                object value = "";
                if (objDigitalSign != null)
                {
                    // Same pattern as GetOrganizzazione, for the card holder's country property.
                    value = objDigitalSign.GetSmartCardProperty(CCypher.enumPropertyName.scPropUserCountry);
                }
                return value.ToString();
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lettura della nazionalità per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "GetNazionalita");
                return "";


            }
        }

        /// <summary>
        /// Procedura di Firma digitale di un file già firmato digitalmente
        /// </summary>
        public bool FirmaFileFirmato(int idCertificatoFirma, string pathFileDaFirmare_Assoluto, string pathFileFirmato_Assoluto, bool bApplicaMarcaTemporale)
        {
            try
            {
                // Adds a co-signature to an existing .p7m. The order is: load, refuse encrypted
                // envelopes, keep the content, refuse a duplicate signer, add the new SHA-256
                // signature and signingTime, re-write the content, then save in place or wrap in a
                // timestamp envelope.
                if (objDigitalSign == null)
                {
                    ClsException.GestException("Si è verificata la seguente eccezione nella routine di  firma digitale: Oggetto Digital sign non creato.", enumErrorType.ERRORE, "FirmaFileFirmato");
                    return false;
                }
                // Existence is checked with impersonation, but the component then loads the path
                // directly without a copy.
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, true) == false)
                {
                    ClsException.GestException("Il file firmato a cui doveva essere aggiunta una firma non è stato trovato.", enumErrorType.ERRORE, "FirmaFileFirmato");
                    return false;
                }
                int handleP7k;
                objDigitalSign.P7kLoadFromFile(pathFileFirmato_Assoluto, 0, out handleP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                CCypher.enumP7kType typeP7k;
                objDigitalSign.P7kGetType(handleP7k, out typeP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                // Enveloped (encrypted) envelopes are refused, because a signature cannot be added
                // to them.
                if ((typeP7k == CCypher.enumP7kType.P7kEnveloped || typeP7k == CCypher.enumP7kType.P7kSignedAndEnveloped))
                {
                    ClsException.GestException("Il file firmato a cui doveva essere aggiunta una firma risulta essere criptato; pertanto non è stato possibile aggiungere ad esso una nuova firma.", enumErrorType.ERRORE, "FirmaFileFirmato");
                    return false;
                }
                object p7kBufContent;
                // The existing content is held in a buffer so that it can be written back after
                // the new signature is set up.
                objDigitalSign.P7kContentReadToBuf(handleP7k, out p7kBufContent, 0);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                int nSignatureCount;
                objDigitalSign.P7kGetSignatureCount(handleP7k, out nSignatureCount);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                // Duplicate check. The component returns each signer's certificate id as
                // hexadecimal text such as "0x1A", which parses to 26 and is compared with
                // idCertificatoFirma. Ids without the "0x" prefix, or that fail to parse, are not
                // compared, so the signature is added.
                for (int i = 0; i < nSignatureCount; i++)
                {
                    object hashedCertificate = null;
                    CCypher.enumHashType hashType;
                    objDigitalSign.P7kGetSignerInfo(handleP7k, i, out hashType, out hashedCertificate);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    int certificatoHandle;
                    objDigitalSign.x509LoadFromBuf(hashedCertificate, out certificatoHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    string id;
                    objDigitalSign.x509GetInfo(certificatoHandle, CCypher.enumCertInfoCategory.CC_GENERAL, CCypher.enumCertInfoItem.CI_ID, out id);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    // Each signer's certificate handle is released inside the loop, before the id
                    // is compared.
                    objDigitalSign.x509Free(certificatoHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    var value = id;
                    int id_par = 0;
                    if (value != null && value.StartsWith("0x")
                        && int.TryParse(value.Substring(2), System.Globalization.NumberStyles.AllowHexSpecifier, null, out id_par))
                    {
                        if (idCertificatoFirma == id_par)
                        {
                            ClsException.GestException("Al file da firmare doveva essere aggiunta una firma già esistente, firma non aggiunta.", enumErrorType.ERRORE, "FirmaFileFirmato");
                            return false;
                        }
                    }
                }
                // Follows the same sequence as FirmaFileNonFirmato. The type and signature are
                // set, the signingTime attribute gets the local DateTime.Now, then ContentInit,
                // ContentWriteFromBuf and ContentFinish feed the original content back in.
                objDigitalSign.P7kSetType(handleP7k, CCypher.enumP7kType.P7kSigned);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                objDigitalSign.P7kAddSignature(handleP7k, CCypher.enumHashType.HTC_SHA256, idCertificatoFirma);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                objDigitalSign.P7kSetSignAttribute(handleP7k, 1, "signingTime", CCypher.enumASN1Type.asn1_utctime, DateTime.Now);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                objDigitalSign.P7kContentInit(handleP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                objDigitalSign.P7kContentWriteFromBuf(handleP7k, p7kBufContent);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                objDigitalSign.P7kContentFinish(handleP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                // With a timestamp, ApplicaMarcaTemporaleDaBuffer writes
                // pathFileDaFirmare_Assoluto + ".p7m.tsd". The old .p7m is then moved to the
                // folder for unlinked files, and only if that folder can be found. Without a
                // timestamp the .p7m is overwritten in place.
                if (bApplicaMarcaTemporale)
                {
                    object _p7kBufSigned;
                    objDigitalSign.P7kSaveToBuf(handleP7k, out _p7kBufSigned);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    if (ApplicaMarcaTemporaleDaBuffer(pathFileDaFirmare_Assoluto, _p7kBufSigned) == false)
                        return false;
                    string DirFileDeassociati = "";
                    if (ClsGestoreFiles.TrovaCartellaFileDeassociati(out DirFileDeassociati, ClsStrutture.enumTipoScollegamento.svuotaCartellaScollegamentoPrimaScollegamento) == true)
                        ClsGestoreFiles.ScollegaFile(pathFileFirmato_Assoluto, DirFileDeassociati, true, false);
                }
                else
                {
                    objDigitalSign.P7kSaveToFile(handleP7k, pathFileFirmato_Assoluto);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                }

                // This P7kFree runs only after a full success. Every earlier return false leaves
                // the handle allocated in the component.
                objDigitalSign.P7kFree(handleP7k);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di  firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "FirmaFileFirmato");
                return false;

            }
        }

        public void FileP7xSaveToFile1(string pathFileFirmato_Assoluto, int handleP7k, bool bimpersonate)
        {
            // Saves directly when impersonation is not asked for or security is off. Otherwise it
            // saves inside an Impersonator. If that impersonated user is not valid, nothing is
            // written and no error is raised.
            if (!bimpersonate || !ClsFramework.SicurezzaAbilitata)
            {
                objDigitalSign.P7kSaveToFile(handleP7k, pathFileFirmato_Assoluto);
                return;
            }
            using (Impersonator imper = new Impersonator())
            {
                if (imper.bUtenteValido)
                {
                    objDigitalSign.P7xSaveToFile(handleP7k, pathFileFirmato_Assoluto);

                }
            }

        }

        public void FileP7kContentWriteFromFile1(string pathFileDaFirmare_Assoluto, int handleP7k, bool bImpersonator)
        {
            // Same rule as FileP7xSaveToFile1. Content is streamed from the file either directly
            // or under a valid impersonation, and is silently skipped when the impersonated user
            // is not valid.
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                objDigitalSign.P7kContentWriteFromFile(handleP7k, pathFileDaFirmare_Assoluto);
                return;
            }
            using (Impersonator imper = new Impersonator())
            {
                if (imper.bUtenteValido)
                {
                    objDigitalSign.P7kContentWriteFromFile(handleP7k, pathFileDaFirmare_Assoluto);
                }
            }

        }

        /// <summary>
        /// Procedura di firma digitale di un file non ancora firmato digitalmente
        /// </summary>
        public bool FirmaFileNonFirmato(int idCertificatoFirma, string pathFileDaFirmare_Assoluto_par, string pathFileFirmato_Assoluto_par, bool bApplicaMarcaTemporale, bool bimpersonate)
        {
            try
            {
                // Records whether a temporary copy of the source was made in App. Every exit path
                // below deletes that copy when this flag is set.
                bool bCopiatoInApp = false;
                string pathFileDaFirmare_Assoluto = pathFileDaFirmare_Assoluto_par;
                string pathFileFirmato_Assoluto = pathFileFirmato_Assoluto_par;
                // Under impersonation with security enabled, both the source and the target are
                // redirected to App using only their file names. The source is copied there first,
                // and the signed result is moved to the real target at the end.
                if (bimpersonate && ClsFramework.SicurezzaAbilitata)
                {
                    pathFileDaFirmare_Assoluto = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare_Assoluto_par);
                    pathFileFirmato_Assoluto = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto_par);
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                    ClsGestoreFiles.CopiaFile(pathFileDaFirmare_Assoluto_par, pathFileDaFirmare_Assoluto, TipoImpersonator.Tutto);
                    bCopiatoInApp = true;
                }
                if (objDigitalSign != null)
                {
                    int p7kHandle;
                    // Builds a new envelope in a fixed order: P7kNew, set type Signed, add the
                    // SHA-256 signature for idCertificatoFirma, set signingTime to local
                    // DateTime.Now, then ContentInit, ContentWriteFromFile and ContentFinish. Each
                    // step is checked, and on failure only the temporary source copy is removed.
                    objDigitalSign.P7kNew(out p7kHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kSetType(p7kHandle, CCypher.enumP7kType.P7kSigned);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kAddSignature(p7kHandle, CCypher.enumHashType.HTC_SHA256, idCertificatoFirma);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kSetSignAttribute(p7kHandle, 1, "signingTime", CCypher.enumASN1Type.asn1_utctime, DateTime.Now);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kContentInit(p7kHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kContentWriteFromFile(p7kHandle, pathFileDaFirmare_Assoluto);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    objDigitalSign.P7kContentFinish(p7kHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    // With a timestamp no plain .p7m is written. ApplicaMarcaTemporaleDaBuffer
                    // produces pathFileDaFirmare_Assoluto + ".p7m.tsd", a name taken from the
                    // source path, and pathFileFirmato_Assoluto is not used.
                    if (bApplicaMarcaTemporale)
                    {

                        object p7kBufSigned;
                        objDigitalSign.P7kSaveToBuf(p7kHandle, out p7kBufSigned);
                        if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                        {
                            if (bCopiatoInApp)
                                if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                    ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }
                        if (ApplicaMarcaTemporaleDaBuffer(pathFileDaFirmare_Assoluto, p7kBufSigned) == false)
                        {
                            if (bCopiatoInApp)
                                if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                    ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }
                    }
                    else
                    {
                        objDigitalSign.P7kSaveToFile(p7kHandle, pathFileFirmato_Assoluto);
                        if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                        {
                            if (bCopiatoInApp)
                                if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                    ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                            return false;
                        }
                    }
                    objDigitalSign.P7kFree(p7kHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                    {
                        if (bCopiatoInApp)
                            if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                                ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                        return false;
                    }
                    if (bCopiatoInApp)
                        if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare_Assoluto, false))
                            ClsGestoreFiles.DeleteFile(pathFileDaFirmare_Assoluto, false);
                    // Without a timestamp the signed file made in App is copied to the caller's
                    // target and removed from App. With a timestamp there is no such file, so this
                    // step does nothing.
                    if (bCopiatoInApp)
                        if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, false))
                        {
                            ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileFirmato_Assoluto_par, TipoImpersonator.Nessuno);
                            ClsGestoreFiles.DeleteFile(pathFileFirmato_Assoluto, false);
                        }
                    if (bApplicaMarcaTemporale)
                    {
                        {
                            // The timestamped output lies next to the (possibly copied) source.
                            // For example App\doc.pdf gives App\doc.pdf.p7m.tsd, which is moved to
                            // the caller's target with ".tsd" added, e.g. <dir>\doc.pdf.p7m.tsd.
                            // Without a copy in App the file is already beside the original source
                            // and is not moved.
                            pathFileFirmato_Assoluto = pathFileDaFirmare_Assoluto + ".p7m.tsd";
                            pathFileFirmato_Assoluto_par += ".tsd";
                            if (bCopiatoInApp)
                                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, false))
                                {
                                    ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathFileFirmato_Assoluto_par, TipoImpersonator.Nessuno);
                                    ClsGestoreFiles.DeleteFile(pathFileFirmato_Assoluto, false);
                                }
                        }
                    }
                    return true;
                }
                // With no COM object false is returned, and a source copy already made in App is
                // left there.
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di  firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "FirmaFileNonFirmato");
                return false;
            }
        }

        /// <summary>
        /// Procedura di apposizione marca temporale detached ad un file 
        /// </summary>
        public bool ApplicaMarcaTemporaleDetachedDaFile(bool bFileApparteneteACategoria, object _improntaFile, string nomeFileMarcaTemporale_Assoluto, int idRecord, int codCategoria, string nomecategoria, out string err)
        {
            // Creates a detached timestamp for a precomputed fingerprint, such as one from
            // ImprontaFile. The token is saved in App under the target's file name and then moved
            // to the target. The category and record arguments are not used in the computation.
            err = "";
            try
            {
                string pathfileappoggio = ClsFramework.PathApplicazione;
                const string cartellaApp = "App";
                if (ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PathApplicazione, "App", false) == false)
                {
                    err = "Errore nella creazione della cartella appoggio per applicazione marca temporale detached";
                    return false;
                }
                string nomeFileMarcaTemporaleApp_Assoluto = "";
                int digHandle;
                // The digest is initialised as SHA-256 directly from the fingerprint value, so the
                // fingerprint must have been computed with SHA-256 for the timestamp to match the
                // file.
                objDigitalSign.DigestInit(CCypher.enumHashType.HTC_SHA256, _improntaFile, out digHandle);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase init del digest)";
                    return false;
                }
                int tsres;
                // Requests a timestamp token for the digest handle. The first argument, 0, is
                // passed to the component as it stands.
                objDigitalSign.tsGetNew(0, digHandle, out tsres);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase creazione ts)";
                    return false;
                }


                // Path.Combine builds App\<target file name>. When that equals the target path, no
                // move is needed.
                nomeFileMarcaTemporaleApp_Assoluto = Path.Combine(pathfileappoggio, cartellaApp,
                    Path.GetFileName(nomeFileMarcaTemporale_Assoluto));
                objDigitalSign.tsSaveToFile(tsres, nomeFileMarcaTemporaleApp_Assoluto);
                if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L))
                {
                    err = "Errore nell'applicazione marca temporale detached (fase salvataggio ts)";
                    return false;
                }
                // DeleteCopiaFile places the temporary token at the final path. A false result
                // sets err and returns false.
                if (nomeFileMarcaTemporaleApp_Assoluto != nomeFileMarcaTemporale_Assoluto)
                    if (ClsGestoreFiles.DeleteCopiaFile(nomeFileMarcaTemporaleApp_Assoluto, nomeFileMarcaTemporale_Assoluto, TipoImpersonator.Nessuno) == false)
                    {
                        err = "Errore nella copia del file marca temporale detached";
                        return false;
                    }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Procedura di applicazione di una marca temporale su un documento ( su di un file firmato digitalmente )
        /// </summary>
        public bool ApplicaMarcaTemporaleDaBuffer(string nomeFilePkcs7_Assoluto, object bufferDocumentoDaMarcare)
        {
            try
            {
                if (objDigitalSign != null)
                {
                    int p7xHandle;
                    // Wraps the signed buffer in a new timestamp envelope. The content is written
                    // with only the file name as its embedded name, a timestamp is added, TSD
                    // format is chosen, and the result is saved to nomeFilePkcs7_Assoluto +
                    // ".p7m.tsd". Callers therefore pass the unsigned file's path, e.g. "doc.pdf"
                    // gives "doc.pdf.p7m.tsd".
                    objDigitalSign.P7xNew(out p7xHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;

                    string nomeFilePtemp = ClsGestoreFiles.GetNomeFilesFromPath(nomeFilePkcs7_Assoluto);
                    objDigitalSign.P7xContentWriteFromBuf(p7xHandle, bufferDocumentoDaMarcare, nomeFilePtemp);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    objDigitalSign.P7xAddTS(p7xHandle, 0);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    objDigitalSign.P7xSetFormat(p7xHandle, CCypher.enumP7xFormatType.p7xTSD, false, false);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    objDigitalSign.P7xSaveToFile(p7xHandle, nomeFilePkcs7_Assoluto + ".p7m.tsd");
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;

                    // The P7x handle is freed only on full success. An earlier return false leaves
                    // it allocated in the component.
                    objDigitalSign.P7xFree(p7xHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;

                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "ApplicaMarcaTemporaleDaBuffer");
                return false;
            }
        }

        /// <summary>
        /// Procedura di liberazione oggetto certificato
        /// </summary>
        public bool LiberaHandleCertificato(int certHandle)
        {
            try
            {
                if (objDigitalSign != null)
                {
                    // Releases a certificate handle, such as one from x509LoadFromDatabase. It
                    // returns false with no COM object or when the component reports an error.
                    objDigitalSign.x509Free(certHandle);
                    if (VerificaPresenzaErroriDigitalSign(true, "", false, 1L)) return false;
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "LiberaHandleCertificato");
                return false;
            }
        }

        /// <summary>
        /// Procedura di controllo sullo stato del certificato legato all'oggetto certificato
        /// </summary>
        public bool x509CRLStatus(int certHandle)
        {
            try
            {
                if (objDigitalSign != null)
                {
                    string motivazione = "";
                    object sospensionedate;
                    CCypher.enumCRLStatus cs;
                    // Asks the component for the revocation status of the certificate, with a
                    // reason and date when suspended or revoked.
                    objDigitalSign.x509CRLStatus(certHandle, out cs, out motivazione, out sospensionedate);
                    bool bOperazioneEseguita = !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                    // The return value reflects only whether the component reported an error. A
                    // status other than CRLStatus_OK is reported through the message alone, so the
                    // method can still return true.
                    if (cs != CCypher.enumCRLStatus.CRLStatus_OK)
                    {
                        ClsException.GestException("Il certificato è stato sospeso/revocato; motivazione: " + motivazione + "Data sospensione/revoca:" + sospensionedate.ToString(), enumErrorType.ERRORE, "x509CRLStatus");
                    }
                    return bOperazioneEseguita;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "x509CRLStatus");
                return false;
            }
        }

        /// <summary>
        /// Procedura di controllo scadenza certificato valida
        /// </summary>
        public bool x509GetInfo(bool binizio, int certHandle, out string infoCertificato)
        {
            infoCertificato = "";
            try
            {
                if (objDigitalSign != null)
                {
                    CCypher.enumCertInfoItem nomeinfo;
                    // binizio chooses the valid-from date (true) or the valid-to date (false). The
                    // date is returned as the component's text, unparsed.
                    if (binizio == true)
                        nomeinfo = CCypher.enumCertInfoItem.CI_VALID_FROM;
                    else
                        nomeinfo = CCypher.enumCertInfoItem.CI_VALID_TO;
                    objDigitalSign.x509GetInfo(certHandle, CCypher.enumCertInfoCategory.CC_GENERAL, nomeinfo, out infoCertificato);
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "x509GetInfo");
                return false;
            }
        }

        /// <summary>
        /// Procedura di caricamento di un oggetto certificato
        /// </summary>
        public bool x509LoadFromDatabase(int idCertificatoFirma, out int certHandle)
        {
            certHandle = 0;
            try
            {
                if (objDigitalSign != null)
                {
                    // Loads by id from the certificate store opened in
                    // IstanziaOggettoFirmaDigitale. certHandle stays 0 when there is no COM
                    // object.
                    objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, out certHandle);
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "x509LoadFromDatabase");
                return false;
            }
        }

        /// <summary>
        /// Procedura di ottenimento certificato da smart card
        /// </summary>
        public bool GetSmartCardCertificate(out int idCertificatoFirma, out int idKey)
        {
            idCertificatoFirma = 0;
            idKey = 0;
            try
            {
                if (objDigitalSign != null)
                {
                    // Asks the card for its signing-key certificate, with an empty first argument
                    // and key type KTC_SIGN. The returned certificate id is the idCertificatoFirma
                    // that FirmaFileNonFirmato and FirmaFileFirmato expect.
                    objDigitalSign.GetSmartCardCertificate("", CCypher.enumKeyType.KTC_SIGN, out idCertificatoFirma, out idKey);
                    return !VerificaPresenzaErroriDigitalSign(true, "", false, 1L);
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo certificato per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "GetSmartCardCertificate");
                return false;
            }
        }

        /// <summary>
        /// Procedura di inizializzazione oggetto per la firma digitale
        /// </summary>
        public bool InizializzaOggettoFirmaDigitale()
        {
            {
                string err = "";
                // Convenience overload. Errors are shown to the user and the text is discarded.
                return InizializzaOggettoFirmaDigitale(true, ref err);
            }
        }

        /// <summary>
        /// Procedura di inizializzazione oggetto per la firma digitale
        /// </summary>
        public bool InizializzaOggettoFirmaDigitale(bool bVisualizzaErrore, ref string Err)
        {
            {
                var objDigitalSign_par = this;

                try
                {
                    // Nothing is done when the instance already holds the object. In that case
                    // true is returned without consulting the component's error state.
                    if (objDigitalSign_par.objDigitalSign == null)
                    {
                        if (ClsFramework.ObjDigitalSignPersistente == null)
                        {
                            objDigitalSign_par.objDigitalSign = (CCypher.Digest)Activator.CreateInstance(Marshal.GetTypeFromCLSID(new Guid("CBBABF03-D183-11D2-819C-00001C011F1D")));
                            ClsFramework.ObjDigitalSignPersistente = objDigitalSign_par.objDigitalSign;
                        }
                        else
                        {
                            // Forces a full garbage collection and waits for finalizers before
                            // adopting the shared COM instance created earlier.
                            GC.Collect();
                            GC.WaitForPendingFinalizers();
                            objDigitalSign_par.objDigitalSign = (CCypher.Digest)ClsFramework.ObjDigitalSignPersistente;
                        }

                        // Succeeds when the component has no pending error right after creation or
                        // adoption. With bVisualizzaErrore the error is also shown, and Err always
                        // receives the text.
                        return !objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bVisualizzaErrore, "", false, 1L, ref Err);
                    }
                    return true;
                }
                catch (Exception ex)
                {
                    ClsException.GestException("Si è verificata la seguente eccezione nella routine di istanziamento oggetto per firma digitale:" + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE, "InizializzaOggettoFirmaDigitale");
                    return false;
                }
            }
        }

        /// <summary>
        /// Procedura di istanza oggetto per la firma digitale
        /// </summary>
        public bool IstanziaOggettoFirmaDigitale()
        {
            {
                string err = "";
                return IstanziaOggettoFirmaDigitale(true, ref err);
            }
        }

        /// <summary>
        /// Procedura di istanza oggetto per la firma digitale con impostazione dei parametri e apertura del database dei certificati
        /// </summary>
        public bool IstanziaOggettoFirmaDigitale(bool bViewMessaggio, ref string error)
        {
            string pathdsdbdb = string.Empty;
            string msgutente = "Si è verificata la seguente eccezione nella routine di inizializzazione oggetto per firma digitale: ";
            {
                var objDigitalSign_par = this;
                try
                {
                    // A null object here means InizializzaOggettoFirmaDigitale did not run or
                    // failed. It is reported as missing software, with the message shown only when
                    // bViewMessaggio is true.
                    if (objDigitalSign_par.objDigitalSign == null)
                    {
                        if (bViewMessaggio)
                        {
                            ClsException.GestException(msgutente
                                + " Il software per la firma digitale è mancante o non correttamente installato", enumErrorType.ERRORE, "IstanziaOggettoFirmaDigitale");
                        }
                        error = msgutente
                                + " Il software per la firma digitale è mancante o non correttamente installato";
                        return false;
                    }
                    // A silent pre-check. Any error left over from creation aborts with false
                    // without filling error.
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(false, msgutente, false, -1L))
                        return false;
                    // An unactivated component is rejected before any parameter is set.
                    if (!objDigitalSign_par.objDigitalSign.IsActivated())
                    {
                        if (bViewMessaggio)
                        {
                            ClsException.GestException(msgutente
                                + " Il componente di firma digitale non è stato registrato", enumErrorType.ERRORE, "IstanziaOggettoFirmaDigitale");
                        }
                        error = msgutente
                                + " Il componente di firma digitale non è stato registrato";
                        return false;
                    }
                    // Turns off the component's GUI. The next parameter turns off its exceptions,
                    // and that is why every method in this class polls GetLastError after COM
                    // calls instead of relying on try/catch alone.
                    objDigitalSign_par.objDigitalSign.SetParam(CCypher.enumPARAM.DS_GUI, false);
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                    {
                        error = msgutente;
                        return false;
                    }
                    objDigitalSign_par.objDigitalSign.SetParam(CCypher.enumPARAM.DS_RAISE_EXCEPTIONS, false);
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                    {
                        error = msgutente;
                        return false;
                    }
                    // The remaining settings turn off base64 output, choose the strong
                    // trusted-database security mode and stop a logon from being forced for every
                    // signature, so one Login covers several signatures. On any failure error
                    // receives only the generic msgutente text.
                    objDigitalSign_par.objDigitalSign.SetParam(CCypher.enumPARAM.DS_WRITE_BASE64, false);
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                    {
                        error = msgutente;
                        return false;
                    }
                    objDigitalSign_par.objDigitalSign.SetParam(CCypher.enumPARAM.DS_SECURITY_MODE, CCypher.enumSecurityMode.smStrongTrustedDb);
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                    {
                        error = msgutente;
                        return false;
                    }
                    objDigitalSign_par.objDigitalSign.SetParam(CCypher.enumPARAM.FORCE_LOGON_FOR_EVERY_SIGNATURE, false);
                    if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                    {
                        error = msgutente;
                        return false;
                    }

                    pathdsdbdb = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) + NOME_FILE_DB_CERTIFICATI;
                    // A missing certificate store is reported, shown or placed in error depending
                    // on bViewMessaggio. The method still returns true, and later certificate
                    // lookups then depend on the component without a store.
                    if (ClsGestoreFiles.EsistenzaFile(pathdsdbdb, false) == false)
                    {
                        if (bViewMessaggio)
                            ClsException.GestException("Non è stato trovato il file " + pathdsdbdb + " inizializzazione componente di firma digitale non possibile", enumErrorType.ERRORE, "IstanziaOggettoFirmaDigitale");
                        else
                            error = "Non è stato trovato il file " + pathdsdbdb + " inizializzazione componente di firma digitale non possibile";
                    }
                    else
                    {
                        objDigitalSign_par.objDigitalSign.OpenDb(pathdsdbdb);
                        if (objDigitalSign_par.VerificaPresenzaErroriDigitalSign(bViewMessaggio, msgutente, false, 0L))
                        {
                            error = msgutente;
                            return false;
                        }
                    }

                    return true;
                }
                catch (Exception ex)
                {
                    // On an exception the component's last error is consulted and, if present,
                    // shown instead of the exception text.
                    objDigitalSign_par.GestioneErroriDigitalSign(msgutente, ex.ToString(), false, 0, true, true);

                    return false;
                }
            }
        }

        public bool VerificaPresenzaErroriDigitalSign(bool bMostraErrore, string msgUtenteSuFunzioneGeneratriceErrore, bool bScriviSuLog, long ideLog)
        {
            // Convenience overload that discards the error text.
            string error = "";
            return VerificaPresenzaErroriDigitalSign(bMostraErrore, msgUtenteSuFunzioneGeneratriceErrore, bScriviSuLog, ideLog, ref error);

        }

        /// <summary>
        /// Procedura di verifica su presenza errori
        /// </summary>
        public bool VerificaPresenzaErroriDigitalSign(bool bMostraErrore, string msgUtenteSuFunzioneGeneratriceErrore, bool bScriviSuLog, long ideLog, ref string Error)
        {
            // Error is cleared on every call, so after a call it describes only the error just
            // detected.
            Error = string.Empty;
            try
            {
                CCypher.enumErrorClass errore;
                int errCode;
                string errmsg = string.Empty;
                if (objDigitalSign != null)
                {
                    objDigitalSign.GetLastError(out errore, out errCode, out errmsg);

                    // An error is counted when either the message is non-empty or the class is not
                    // ERR_NoError. GestioneErroriDigitalSign requires both.
                    if (!errmsg.Equals(string.Empty) || errore != CCypher.enumErrorClass.ERR_NoError)
                    {
                        if (bMostraErrore)
                        {
                            // When the error is shown, bScriviSuLog chooses between the user
                            // message and the log file ideLog.
                            if (!bScriviSuLog)
                                ClsException.GestException(msgUtenteSuFunzioneGeneratriceErrore + Environment.NewLine + "Errore causato da verifica in oggetto per firma digitale, descrizione errore:" + Environment.NewLine + errmsg, enumErrorType.ERRORE, "VerificaPresenzaErroriDigitalSign");
                            else
                                ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore + " Errore causato da verifica in oggetto per firma digitale, descrizione errore: " + errmsg, false);
                        }
                        Error = "Digital Sign: " + errmsg;
                        // DebugMsg is added to the returned text once and then cleared, so it is
                        // attached to only the first error detected after it was set.
                        if (DebugMsg != null && DebugMsg.Length > 0)
                        {
                            Error = "Digital Sign: " + errmsg + " Debug: " + DebugMsg;
                            DebugMsg = null;
                        }
                        return true;

                    }
                }
                // With no COM object this reports "no error". A method reached with objDigitalSign
                // null passes all its checks.
                return false;
            }
            catch (Exception ex)
            {
                // An exception while reading the error is reported but returns false, which
                // callers read as "no error".
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VerificaPresenzaErroriDigitalSign");
                return false;

            }
        }

        /// <summary>
        /// Procedura di gestione errori generato da integrazione con oggetto firma o le funzioni generalmente
        /// </summary>
        public bool GestioneErroriDigitalSign(string descrizioneErrore, string msgUtenteSuFunzioneGeneratriceErrore, bool bScriviSuLog, long ideLog, bool bOggettoFirmaDigitaleIstanziato, bool bOggettoFirmaDigitaleInizializzato)
        {
            CCypher.enumErrorClass errore;
            int errCode;
            string errmsg = string.Empty;
            bool bErroreOggettoDigitalSign = false;
            try
            {
                // The component is queried only when both flags are true. Here an error requires
                // both a non-empty message and a class other than ERR_NoError.
                if (bOggettoFirmaDigitaleIstanziato & bOggettoFirmaDigitaleInizializzato)
                {
                    objDigitalSign.GetLastError(out errore, out errCode, out errmsg);
                    if (!errmsg.Equals(string.Empty) && errore != CCypher.enumErrorClass.ERR_NoError)
                    {
                        bErroreOggettoDigitalSign = true;
                    }
                }
                if (bErroreOggettoDigitalSign)
                {
                    // The component's error goes to the user unless bScriviSuLog is set. In that
                    // case it is written to log ideLog, with a fallback to the user message if the
                    // log write fails.
                    if (bScriviSuLog == false)
                    {
                        if (!bScriviSuLog)
                            ClsException.GestException(msgUtenteSuFunzioneGeneratriceErrore + Environment.NewLine + "Errore causato da oggetto per firma digitale, descrizione errore:" + Environment.NewLine + errmsg, enumErrorType.ERRORE, "GestioneErroriDigitalSign");
                    }
                    else
                    {
                        if (ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore + ": Errore causato da oggetto per firma digitale, descrizione errore: " + errmsg, false) == false)
                        {
                            ClsException.GestException(msgUtenteSuFunzioneGeneratriceErrore + ": Errore causato da oggetto per firma digitale, descrizione errore: " + errmsg, enumErrorType.ERRORE, "GestioneErroriDigitalSign");
                        }
                    }
                }
                else
                {
                    // Without a component error, descrizioneErrore is reported, following the same
                    // choice between user message and log, with the same fallback.
                    if (bScriviSuLog == false)
                    {
                        ClsException.GestException(msgUtenteSuFunzioneGeneratriceErrore + Environment.NewLine + descrizioneErrore, enumErrorType.ERRORE, "GestioneErroriDigitalSign");
                    }
                    else
                    {
                        if (ClsFramework.Log_ScriviFileDiLog(ideLog, "- " + msgUtenteSuFunzioneGeneratriceErrore + " " + descrizioneErrore, false) == false)
                        {
                            ClsException.GestException(msgUtenteSuFunzioneGeneratriceErrore + Environment.NewLine + descrizioneErrore, enumErrorType.ERRORE, "GestioneErroriDigitalSign");
                        }
                    }
                }


                // Returns true once the error has been reported. False means reporting itself
                // threw, and in log mode that exception is not shown.
                return true;
            }
            catch (Exception ex)
            {
                if (!bScriviSuLog)
                    ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GestioneErroriDigitalSign");
            }
            return false;
        }

        /// <summary>
        /// Implementazione interfaccia che ha solo la procedura del distruttore
        /// </summary>
        void IDisposable.Dispose()
        {
            // Clears only this instance's reference. The shared
            // ClsFramework.ObjDigitalSignPersistente still holds the COM object, so later
            // instances adopt it with its login and database state.
            objDigitalSign = null;
        }
    }
}
