/*
 * Extracts the original content from a digitally signed file, as PreElaborazione needs before it
 * parses an invoice header. The method branches on the signed file's extension. A .tsd file goes
 * through the digital-signature object, a .p7m file is copied into the App folder and unpacked
 * with the Chilkat crypt wrapper, and anything else is rejected. Each failure is passed to
 * ClsException.GestException as a warning and returned as false. Two small internal holder classes
 * sit alongside.
 */
using ChilkatWrapper;
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Bundles a UID, the wrapped email object, its MIME text and a list of attachment records.
    /// </summary>
    internal class ClsEmail
    {
        public string UID { get; set; }
        public ChilkatWrapper.EmailWrapper EmailObject { get; set; }
        public List<ClsAllegati> AllegatiObject { get; set; }
        public string EmailMime { get; set; }
    }

    internal class ClsAllegati
    {
        public string Oggetto { get; set; }
        public string Md5 { get; set; }
    }

    public class ClsHelperFirmati : Cls_Base
    {
        private const string NomeClasse = "ClsHelperFirmati";

        public static object senderStatico = "";

        /// <summary>
        /// On true, pathFileDaArchiviare_Assoluto holds the location of the extracted content;
        /// bImpersonator is passed to the existence checks and to the .tsd extraction.
        /// </summary>
        public static bool EstraiFileOriginarioDaFileFirmatoCw(string pathFileFirmato_Assoluto, out string pathFileDaArchiviare_Assoluto, string estensioneFileOriginario, bool bBypassControlliModulo, bool bImpersonator)
        {
            string pathFileDaArchiviare_AssolutoT;
            string estensioneFileFirmato = string.Empty;
            string notFullSuccessfulEx = "Si è verificata la seguente eccezione nella routine di estrazione file originario da file firmato:";

            //verifico se il nuovo file è firmato
            pathFileDaArchiviare_Assoluto = string.Empty;

            try
            {
                // A missing file is reported as a warning that asks the user to refresh the source
                // folder.
                if (ClsGestoreFiles.EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator) == false)
                {
                    ClsException.GestException("Il file da archiviare non è più presente! Fare il refresh della cartella d'origine", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                    return false;
                }

                if (ClsGestoreFiles.TrovaEstensione(pathFileFirmato_Assoluto, out estensioneFileFirmato) == false)
                {
                    //errore nella funzione di trovaestensione nella classe gestore fyle, l'errore viene già sollevato
                    return false;
                }

                // Equals is case-sensitive, so the branch depends on the casing TrovaEstensione
                // returns.
                if (estensioneFileFirmato.Equals(".tsd"))
                {
                    // The .tsd branch needs the digital-signature module. The object is
                    // initialised and then instantiated before extraction, and the using block
                    // disposes it on every return.
                    if (new ClsSecurity(null).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.BF_FIRMA_DIGITALE, false) == false)
                    {
                        ClsException.GestException("Non si dispone del modulo firma digitale/archiviazione sostitutiva" + System.Environment.NewLine + "Causa: il computer non è abilitato per la firma digitale", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                        return false;
                    }

                    using (ClsDigitalSign lFirmaDigitaleOggetto = new ClsDigitalSign(null))
                    {
                        lFirmaDigitaleOggetto.senderPerGestore = null;
                        if (!lFirmaDigitaleOggetto.InizializzaOggettoFirmaDigitale())
                        {
                            ClsException.GestException("L'oggetto di firma digitale non è stato correttamente inizializzato", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                            return false;
                        }
                        if (!lFirmaDigitaleOggetto.IstanziaOggettoFirmaDigitale())
                        {
                            ClsException.GestException("L'oggetto di firma digitale non è stato correttamente istanziato", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                            return false;
                        }

                        int idTemporaneo = 0;
                        // The extracted path comes back through a temporary and is copied to the
                        // out parameter only on success.
                        if (lFirmaDigitaleOggetto.EstraiFileOriginarioDaFileMarcato(pathFileFirmato_Assoluto, bImpersonator, ref idTemporaneo, notFullSuccessfulEx, out pathFileDaArchiviare_AssolutoT))
                        {
                            pathFileDaArchiviare_Assoluto = pathFileDaArchiviare_AssolutoT;
                            return true;
                        }
                        else
                        {
                            ClsException.GestException("Il file è marcato e non è possibile estrarre il contenuto.", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                            return false;
                        }
                    }
                }
                else if (estensioneFileFirmato.Equals(".p7m"))
                {
                    // Dropping the suffix gives the original file name, for example
                    // C:\in\a.xml.p7m becomes C:\in\a.xml; it is used only to find the original
                    // extension.
                    pathFileDaArchiviare_AssolutoT = pathFileFirmato_Assoluto.Substring(0, pathFileFirmato_Assoluto.Length - ".p7m".Length);

                    // The signed file is copied into the App folder under its own name, replacing
                    // any earlier copy, and verification works on that copy.
                    string pathAzienda = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                    pathAzienda = System.IO.Path.Combine(pathAzienda, ClsGestoreFiles.GetNomeFilesFromPath(pathFileFirmato_Assoluto));

                    if (ClsGestoreFiles.EsistenzaFile(pathAzienda, false))
                        ClsGestoreFiles.DeleteFile(pathAzienda, false);

                    ClsGestoreFiles.CopiaFile(pathFileFirmato_Assoluto, pathAzienda, TipoImpersonator.Tutto);

                    // This overwrites the caller's estensioneFileOriginario with the extension
                    // found on the path without .p7m.
                    if (ClsGestoreFiles.TrovaEstensione(pathFileDaArchiviare_AssolutoT, out estensioneFileOriginario) == false)
                    {
                        //errore nella funzione di trovaestensione nella classe gestore fyle, l'errore viene già sollevato
                        return false;
                    }

                    // The output name is the formatted system date plus that extension, so it does
                    // not depend on the source file name.
                    pathFileDaArchiviare_Assoluto = ClsGestoreFiles.QualifyPath(ClsFramework.PathApplicazione) + ClsGestoreFiles.QualifyPath("App") + ClsFramework.GetDataSistemaFormattata() + estensioneFileOriginario;

                    Crypt2Wrapper crypt = new Crypt2Wrapper(UtilityBF.PathChilkat());
                    crypt.UnlockComponent();

                    // VerifyP7M reads the App copy and writes the unpacked content to the output
                    // path; on false, the wrapper's LastErrorText is reported.
                    if (crypt.VerifyP7M(pathAzienda, pathFileDaArchiviare_Assoluto) == false)
                    {
                        ClsException.GestException(crypt.LastErrorText, enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                        return false;
                    }

                    // The temporary copy is deleted after a successful verify, and the output
                    // file's existence is the final check of the extraction.
                    ClsGestoreFiles.DeleteFile(pathAzienda, false);

                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare_Assoluto, false))
                    {
                        ClsException.GestException("Estrazione del file originario dal file firmato non riuscita", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                        return false;
                    }
                }
                else
                {
                    // Any extension other than .tsd or .p7m is reported as not digitally signed.
                    ClsException.GestException("Il file passato non risulta essere un file firmato digitalmente", enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Exceptions go through the same warning call and are returned as false.
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "EstraiFileOriginarioDaFileFirmatoCw");
                return false;
            }
        }
    }
}
