/*
 * Shared static helpers for building conservation packages from a lot of signed documents. They
 * check the configured parameters and the lot's company record, and create the year folder and the
 * lot's package folder under the configured base path. They also build receipt and metadata
 * objects, serialize objects into XML text through a scratch file, validate XML against XSD files,
 * sign an index file, and read document names and hashes back from the lot's signed index.
 * Failures are written to ClsAS_LogConservazione and reported by returning false or an empty
 * string, with the message placed in a ref or out string. Both serializer methods write and then
 * delete the same fixed scratch file, and progress is broadcast through the static
 * OnElaborazioneStato event.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

#region using

using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

using Lanveren.BusinessObject.GestoreFramework;
using System.IO;
using System.Text;
using System.Xml;

using System.Xml.Serialization;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Linq;
using System.Security;
using System.Runtime.InteropServices;
using ChilkatWrapper;
using ZalvoLia;
#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Every member is static, so nothing here holds per-instance state. The protected helpers are
    /// reachable only from this class and types derived from it, while the constants fix the file
    /// names, schema names and outcome strings used by the packaging steps.
    /// </summary>
    public class ClsPacchettoConservazione
    {
        // Evento CallBack barra elaborazione
        public static EventHandler<EventArgsElaborazione> OnElaborazioneStato;

        /// <summary>
        /// Index file names for the deposit package: a scratch name, the plain XML and the signed
        /// .p7m form. The scratch name is also the file that both serializer methods write, read
        /// back and delete.
        /// </summary>
        protected const string NOME_FILE_INDICE_TMP = "IPdV_tmp.xml";
        protected const string NOME_FILE_INDICE = "IPdV.xml";
        protected const string NOME_FILE_INDICE_FIRMATO = "IPdV.xml.p7m";

        /// <summary>
        /// Index file names for the archive package, in plain and signed form. GetNomeIndicePdA
        /// builds a lot-specific variant of the signed name by prefixing the padded lot id.
        /// </summary>
        protected const string NOME_FILE_INDICE_ARCHIVIATO = "IPdA.xml";
        protected const string NOME_FILE_INDICE_FIRMATO_ARCHIVIATO = "IPdA.xml.p7m";


        /// <summary>
        /// The replace tag is composed into literal opening and closing elements, so
        /// TAG_REPLACE_INIZIO is "&lt;TAG_XML_REPLACE&gt;" and TAG_REPLACE_FINE is
        /// "&lt;/TAG_XML_REPLACE&gt;". TAG_REPLACE_XML_KEY is the same word without underscores.
        /// </summary>
        protected const string TAG_REPLACE = "TAG_XML_REPLACE";
        protected const string TAG_REPLACE_XML_KEY = "TAGXMLREPLACE";
        protected const string TAG_REPLACE_INIZIO = "<" + TAG_REPLACE + ">";
        protected const string TAG_REPLACE_FINE = "</" + TAG_REPLACE + ">";
        /// <summary>
        /// Schema file names. The two prefixes are completed elsewhere with a document-type suffix,
        /// while the base and SINCRO names exist in an older form and in a 2022 form.
        /// </summary>
        protected const string NOME_FILE_SCHEMA = "MoreInfo_";
        protected const string NOME_FILE_SCHEMA_NOTIFICHE = "MoreInfo_Notifiche_";
        protected const string NOME_FILE_SCHEMA_BASE = "baseMoreInfo.xsd";
        protected const string NOME_FILE_SCHEMA_BASE_2022 = "Metadati.xsd";
        protected const string NOME_FILE_SCHEMA_BASE_METADATI = "baseMoreInfoMetadati.xsd";
        protected const string NOME_FILE_SCHEMA_XSD_SINCRO = "XSD_SINCRO.xsd";
        protected const string NOME_FILE_SCHEMA_XSD_SINCRO_2022 = "PIndex.xsd";
        /// <summary>
        /// Outcome strings for the deposit receipt. The older format uses "VERSATO" and "NON
        /// VERSATO", while the 2022 format uses "OK" and "KO". Only the positive values are public,
        /// so callers outside the hierarchy can test for success.
        /// </summary>
        protected const string C_ESITO_VERSATO_KO = "NON VERSATO";
        public const string C_ESITO_VERSATO_OK = "VERSATO";
        protected const string C_ESITO_VERSATO_2022_KO = "KO";
        public const string C_ESITO_VERSATO_2022_OK = "OK";
        /// <summary>
        /// Outcome strings for archiving and for the control step, kept as literal text that is
        /// compared or written as is.
        /// </summary>
        protected const string C_ESITO_ARCHIVIATO_KO = "NON ARCHIVIATO";
        protected const string C_ESITO_ARCHIVIATO_OK = "ARCHIVIATO";
        public const string C_ESITO_CONTROLLO_OK = "CONTROLLO_SUPERATO";
        protected const string C_ESITO_CONTROLLO_KO = "CONTROLLO_NON_SUPERATO";
        /// <summary>
        /// Document-type prefix for notifications and the schema id text. The misspelled constant
        /// name is used as it stands.
        /// </summary>
        protected const string C_TIPO_DOCUMENTO_NTIFICHE = "NOTIFICHE_";
        protected const string TAG_SCHEMA_ID = "local";

        /// <summary>
        /// Public mutable static flag that starts as true. It is shared by every caller in the
        /// process, so setting it affects all later packaging runs.
        /// </summary>
        public static bool bAttivaNuovaConservazione = true;

        /// <summary>
        /// Permette di aggiornare lo stato dell'operzione in corso in una progressbar 
        /// </summary>
        /// <param name="_TotaleDaElaborare"></param>
        /// <param name="_NumeroElaborati"></param>
        /// <param name="_DescrizioneFase"></param>
        public static void SaveElaborazioneStato(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            // The event field is copied to a local before the null test so that a handler removed
            // by another thread between the test and the call cannot cause a null invocation.
            EventHandler<EventArgsElaborazione> handler = OnElaborazioneStato;
            if (handler != null)
            {
                // The sender is null because the event is static. For example,
                // SaveElaborazioneStato(200, 50, "Firma") delivers arguments saying that 50 of 200
                // items are done in the phase "Firma".
                handler(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _DescrizioneFase));
            }
            return;
        }

        /// <summary>
        /// Ricava l'idPacchetto del lotto in base alle regole sul lotto
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <returns></returns>
        public static string GetIdPacchetto(int CodLotto)
        {
            // The custom format pads to nine digits: lot 42 gives "000000042". A longer number is
            // printed in full, and -5 gives "-000000005".
            return String.Format("{0:000000000}", CodLotto);
        }

        /// <summary>
        /// Ricava il path del package 
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="_tipoPacchetto"></param>
        /// <returns></returns>
        protected static string GetCartellaPacchetto(int CodLotto, TipoPacchetto _tipoPacchetto)
        {
            try
            {
                // The newly constructed object is replaced at once by the record that
                // GetRecordParametri returns, so only the stored parameters are used.
                ClsASFDParametri objparametri = new ClsASFDParametri();
                objparametri = ClsASFDParametri.GetRecordParametri();
                ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(CodLotto);

                string Path = objparametri.PathPacchettiVersamento;
                // The folder name starts from the lot's tax year and gets a suffix by package
                // type. For example, year 2023 gives "2023_PDV" for a deposit package and
                // "2023_PDA" for an archive package. A distribution package, or any other value,
                // keeps the bare year.
                string sData = objLotto.AnnoImpostaZalveNix.ToString();
                switch (_tipoPacchetto)
                {
                    case TipoPacchetto.PacchettoVersamento:
                        sData = sData + "_PDV";
                        break;
                    case TipoPacchetto.PacchettoArchiviazione:
                        sData = sData + "_PDA";
                        break;
                    case TipoPacchetto.PacchettoDistribuzione:
                        break;
                    default:
                        break;
                }
                // Percorso: cartella pacchettof + yyyy + Pacchetto + idPacchetto 
                string FolderPDV = System.IO.Path.Combine(Path, sData);
                // With base "D:\Pacchetti", year 2023, lot 42 and a deposit package, the result is
                // "D:\Pacchetti\2023_PDV\2023_PDV_000000042". This is the same path
                // CreaCartellaPacchetto creates, but nothing here checks or creates it.
                sData = sData + "_" + String.Format("{0:000000000}", CodLotto);
                return System.IO.Path.Combine(FolderPDV, sData);
            }
            catch (Exception ex)
            {
                // Any exception, such as a missing parameter record or lot, is logged, and the
                // empty string is returned instead of a path. Callers must treat "" as failure.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GetCartellaPacchetto - Lotto: " + CodLotto.ToString(), ex.ToString());
                return "";
            }
        }
        
        /// <summary>
        /// Controlla ed effettua le creazioni delle directory
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathCreato"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        protected static bool CreaCartellaPacchetto(int CodLotto, TipoPacchetto _tipoPacchetto, ref string PathCreato, ref string Errore)
        {
            try
            {
                ClsASFDParametri objparametri = new ClsASFDParametri();
                objparametri = ClsASFDParametri.GetRecordParametri();
                // The base path must be configured and must exist. Each check that fails sets
                // Errore, writes a not-deposited log entry and returns false before any folder is
                // touched.
                if (string.IsNullOrEmpty(objparametri.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errConservazione_PathPacchettiVersamento_NonValorizzato);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(objparametri.PathPacchettiVersamento, true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errCartella_Inesistente, objparametri.PathPacchettiVersamento);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(CodLotto);
                // A lot without a company code is rejected whether the code is null or empty.
                if (objLotto.CodiceAnagraficaDittaZalveNix == null || objLotto.CodiceAnagraficaDittaZalveNix == "")
                {
                    Errore = "Ditta impronta informatica non valorizzata nel lotto";
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                string sPathBase = objparametri.PathPacchettiVersamento;
                string sData = objLotto.AnnoImpostaZalveNix.ToString();
                // Only deposit and archive packages are built here. A distribution package is
                // refused with its own error and log type. A value not listed in the switch falls
                // through and uses the bare year as the folder name.
                switch (_tipoPacchetto)
                {
                    case TipoPacchetto.PacchettoVersamento:
                        sData = sData + "_PDV";
                        break;
                    case TipoPacchetto.PacchettoArchiviazione:
                        sData = sData + "_PDA";
                        break;
                    case TipoPacchetto.PacchettoDistribuzione:
                        Errore = clsErrori.GetErrorDescription(enumErrore.errConservazione_PacchettoDistribuzione_NonGestito);
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                        return false;
                }

                // Cartella dell'anno e tipo pacchetto
                string FolderPacchetto = System.IO.Path.Combine(sPathBase, sData);
                // The year-and-type folder is created if it does not exist yet, and reused if it
                // does.
                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(sPathBase, sData, true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errCartella_CreazioneNonRiuscita, FolderPacchetto);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                // Cartella del pacchetto: non deve essere già presente
                sData = sData + "_" + String.Format("{0:000000000}", CodLotto);
                // The lot's own folder must not exist yet. This stops a second run from writing
                // into a package already produced for the same lot. The error message names the
                // parent folder.
                if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(System.IO.Path.Combine(FolderPacchetto, sData), true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errCartella_PacchettoGiaEsistente, FolderPacchetto);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                // The package folder is created only after the existence check has passed.
                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(FolderPacchetto, sData, true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errCartella_CreazioneNonRiuscita, FolderPacchetto);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                // PathCreato is set only on success. On every failure path it keeps whatever value
                // the caller passed in.
                FolderPacchetto = System.IO.Path.Combine(FolderPacchetto, sData);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_CreataPath, RisultatoOperazione.Effettuato, CodLotto.ToString(), clsErrori.GetErrorDescription(enumErrore.msgConservazione_CartellaPacchettoCreata, FolderPacchetto));
                PathCreato = FolderPacchetto;
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaCartellaPacchetto - Lotto: " + CodLotto.ToString(), ex.ToString());
                // On an exception, Errore receives the full exception text, including the stack,
                // and not a description from clsErrori.
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Controlli iniziali prima dell'esecuzione del pacchetto di versamento
        /// </summary>
        /// <param name="Errore"></param>
        /// <returns></returns>
        protected static bool ControlliIniziali(int CodLotto, ref string Errore)
        {
            try
            {
                // The checks run in a fixed order and stop at the first failure. The first three
                // repeat the configuration checks that CreaCartellaPacchetto also performs.
                ClsASFDParametri objparametri = new ClsASFDParametri();
                objparametri = ClsASFDParametri.GetRecordParametri();
                // The parameter giving the category used for receipts must have a value before any
                // deposit.
                if (!objparametri.idCategorieRicevute.HasValue)
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errConservazione_CategoriaRicevute_NonValorizzata);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                if (string.IsNullOrEmpty(objparametri.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errConservazione_PathPacchettiVersamento_NonValorizzato);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaCartella(objparametri.PathPacchettiVersamento, true))
                {
                    Errore = clsErrori.GetErrorDescription(enumErrore.errCartella_Inesistente, objparametri.PathPacchettiVersamento);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }

                ClsASLottiTestata objLotto = ClsASLottiTestata.GetByPk(CodLotto);
                // The lot's company code is checked through ChekDittaZalveNixormatica. Its message
                // is then prefixed with an explanation and logged together with the code itself.
                if (!ClsASLottiTestata.ChekDittaZalveNixormatica(objLotto.CodiceAnagraficaDittaZalveNix, "", false, ref Errore))
                {
                    Errore = "Il lotto in elaborazione non ha una ditta impronta informatica selezionata. Err: " + Errore;
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_FileNonFirmatiInLotto, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore, objLotto.CodiceAnagraficaDittaZalveNix);
                    return false;
                }

                // The detailed record checks run only when the lot carries a non-empty company
                // code. If the earlier check accepts an empty code, these checks are skipped
                // entirely.
                if (!string.IsNullOrEmpty(objLotto.CodiceAnagraficaDittaZalveNix))
                {
                    ClsASZalveNixAnagrafiDitte objDitta = ClsASZalveNixAnagrafiDitte.GetByPk(objLotto.CodiceAnagraficaDittaZalveNix);
                    if (objDitta == null)
                    {
                        Errore = "La ditta impronta informatica non è valorizzata";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                        return false;
                    }
                    if (string.IsNullOrEmpty(objDitta.RespConserv_CodFiscale))
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: il codice fiscale del responsabile conservazione non è correttamente valorizzato";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                        return false;
                    }
                    // The holder's type decides which fields are required. "G" needs a VAT number
                    // and a company name. Any other value is treated as a natural person and needs
                    // a surname, a first name and a fiscal code.
                    if (objDitta.TitContab_TipoSoggetto == "G")
                    {
                        if (string.IsNullOrEmpty(objDitta.TitContab_PartitaIva))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: la partita iva non è correttamente valorizzata";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                            return false;
                        }
                        if (string.IsNullOrEmpty(objDitta.TitContab_Denominazione))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: la denominazione non è correttamente valorizzata";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                            return false;
                        }
                    }
                    else
                    {
                        if (string.IsNullOrEmpty(objDitta.TitContab_Cognome))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il cognome non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                            return false;
                        }
                        if (string.IsNullOrEmpty(objDitta.TitContab_Nome))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il nome non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                            return false;
                        }
                        if (string.IsNullOrEmpty(objDitta.TitContab_CodFiscale))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il codice fiscale non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                            return false;
                        }
                    }
                    // The person responsible for conservation needs a surname when the type is
                    // "F", and a company name for any other type, including an empty one.
                    if (string.IsNullOrEmpty(objDitta.RespConserv_Cognome) && objDitta.RespConserv_TipoSoggetto == "F")
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: il nome e/o il cognome del responsabile conservazione non sono correttamente valorizzati";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                        return false;
                    }
                    if (string.IsNullOrEmpty(objDitta.RespConserv_Denominazione) && objDitta.RespConserv_TipoSoggetto != "F")
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: La denominazione del responsabile della conservazione non è valorizzata.";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                        return false;
                    }
                }

                // The lot is blocked if any notification linked to its active invoices has no file
                // name, as reported by ChekNotificheSDISenzaNomefile.
                if (ClsASLottiTestata.ChekNotificheSDISenzaNomefile(CodLotto))
                {
                    Errore = "Errore: esistono delle notifiche associate alle fatture attive del lotto che non hanno valorizzato il nome file. ";
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ControlliIniziali. Lotto: " + CodLotto.ToString(), ex.ToString());
                // Exceptions are logged under the procedure-error type, and the full exception
                // text is returned in Errore.
                Errore = ex.ToString();
                return false;
            }
        }

        public static bool IsValid(XElement element, bool bImpersonator, ref string Errore, params string[] schemas)
        {
            bool bRet = false;
            // Validation runs without impersonation when impersonation is not requested or when
            // framework security is off. Otherwise it runs inside an Impersonator scope that is
            // disposed after the check.
            if (bImpersonator == false || ClsFramework.SicurezzaAbilitata == false)
            {
                bRet = IsValidImpersonate(element, schemas, ref Errore);
            }
            else
            {
                using (Impersonator objImpersona = new Impersonator())
                {
                    // If the impersonated user is not valid, no validation happens and the method
                    // returns false with Errore unchanged.
                    if (objImpersona.bUtenteValido)
                    {
                        bRet = IsValidImpersonate(element, schemas, ref Errore);
                    }
                }
            }
            // The result is true only when IsValidImpersonate ran and found no validation event.
            return bRet;
        }

        private static bool IsValidImpersonate(XElement element, string[] schemas, ref string error)
        {
            try
            {
                // Setup the validator.   
                XmlSchemaSet xmlSchema = new XmlSchemaSet();
                // Each entry in schemas is opened with XmlReader.Create, so entries are file paths
                // or URIs. A missing file raises an exception, which ends up in the catch block.
                XmlReader xmlSchemaReader = null;
                // Schemas are added with a null target namespace, so each schema's own
                // targetNamespace is used. Several schema files can therefore be combined, for
                // example a base schema and a type-specific one.
                foreach (var item in schemas)
                {
                    xmlSchemaReader = XmlReader.Create(item);
                    xmlSchema.Add(null, xmlSchemaReader);
                }

                // XDocument copies the element if it already belongs to another tree, so
                // validating it here does not detach it from the caller's document.
                XDocument document = new XDocument(element);
                bool errored = false;
                // The handler marks failure for any validation event, warning or error. The event
                // details are discarded and the caller gets only a generic message.
                document.Validate(xmlSchema, (o, e) =>
                {
                    errored = true;
                });
                if (errored)
                {
                    error = "Validazione non superata";
                    return false;
                }
                return true;
            }
            catch (System.Exception ex)
            {
                // Schema loading or parsing failures come back as the exception text rather than
                // as the generic validation message.
                error = ex.ToString();
                return false;
            }
        }

        protected static RapportoDiVersamento InitRicevuta(ClsDigitalSign _objDigitalSign, ClsASLottiTestata lotto, Lanveren.BusinessObject.GestoreFramework.ClsTipoDocumento tipoDocumento)
        {
            // Builds a receipt object for one lot and document type, filling its general data from
            // the software parameters, the signer's certificate and the lot.
            RapportoDiVersamento objRapporto = new RapportoDiVersamento();
            objRapporto.DatiGenerali = new RapportoDiVersamentoDatiGenerali();
            objRapporto.DatiGenerali.CreatingApplication = new RapportoDiVersamentoDatiGeneraliCreatingApplication();
            objRapporto.DatiGenerali.CreatingApplication.Name = ClsParametri.getNomeSoftware();
            objRapporto.DatiGenerali.CreatingApplication.Version = ClsParametri.GetVersionedbCompleta().ToString();
            objRapporto.DatiGenerali.CreatingApplication.Producer = ClsParametri.getProduttoSoftware();
            // The deposit time is the moment the receipt is built. The outcome starts as NON
            // VERSATO, so a receipt counts as deposited only if a caller later replaces it.
            objRapporto.DatiGenerali.DataVersamento = DateTime.Now;

            // Controllo di default
            objRapporto.DatiGenerali.EsitoVersamento = C_ESITO_VERSATO_KO;
            objRapporto.DatiGenerali.Firma = new RapportoDiVersamentoDatiGeneraliFirma();
            Boolean bLockedCert = false;
            if ( _objDigitalSign != null)
            { 
                // The fiscal code is uppercased before the "CF:" and "IT:" markers are removed, so
                // lowercase markers are also removed. For example, "cf:abc123" becomes
                // "TINIT-ABC123".
                objRapporto.DatiGenerali.Firma.CodFiscale = "TINIT-" + _objDigitalSign.GetCodiceFiscale().ToUpper().Replace("CF:","").Replace("IT:","");
                // GetProprietario also reports through its out argument whether the certificate is
                // locked, but that value is not used. Without a signing object, the Firma element
                // stays empty.
                objRapporto.DatiGenerali.Firma.NomeCognome = _objDigitalSign.GetProprietario(out bLockedCert);
            }
            objRapporto.DatiGenerali.ID = lotto.Codice.ToString();
            objRapporto.DatiGenerali.CodiceDitta = ClsFramework.CodiceDitta;
            objRapporto.DatiGenerali.TipoDocumento = tipoDocumento.TestaTipoDocumento.Descrizione;
            // The type-document code is read through .Value, so the document type must have a
            // code. A null nullable value throws InvalidOperationException.
            objRapporto.DatiGenerali.CodiceTipoDocumento = tipoDocumento.TestaTipoDocumento.Codice.Value;
            objRapporto.DatiGenerali.ClasseRaggruppamento = lotto.ClasseRaggruppamento;
            objRapporto.DatiGenerali.CodiceAnagraficaDittaZalveNix = lotto.CodiceAnagraficaDittaZalveNix;
            return objRapporto;
        }

        protected static bool CreaMetadatiEssenziali(ClsDocumento doc, string tipoDocumento, string sPathCompletoFile, string RespConserv_CodFiscale, string RespConserv_Cognome, MoreInfoBase info, bool bnotifica, ref string Errore)
        {
            // Fills the caller's info object in place. The recipient is the person responsible for
            // conservation, identified by fiscal code and surname.
            info.MetadatiIndici = new MoreInfoBaseMetadatiIndici();
            info.MetadatiIndici.Metadati = new MoreInfoBaseMetadatiIndiciMetadati();
            info.MetadatiIndici.Metadati.Oggetto = tipoDocumento;
            info.MetadatiIndici.Metadati.Destinatario = new MoreInfoBaseMetadatiIndiciMetadatiDestinatario();
            info.MetadatiIndici.Metadati.Destinatario.CodiceFiscale = RespConserv_CodFiscale;
            info.MetadatiIndici.Metadati.Destinatario.NomeCognome = RespConserv_Cognome;

            // These locals receive the signer data found in the file's signature.
            string sCodiceFiscaleTrobvato = "";
            string sCognomeTrovato = "";
            string sNomeTrovato = "";
            string sPaese = "";

            // The signer lookup decides the path. If the file is not signed, only a notification
            // may continue, and it is marked as unsigned. Any other document stops here with the
            // error the lookup produced.
            bool isFirmato = true;

            //    Trova firmatraio
            if (!doc.TrovaCodiceFiscaleByFirma(sPathCompletoFile, true, out sCodiceFiscaleTrobvato, out sCognomeTrovato, out sNomeTrovato, out sPaese, ref Errore))
            {
                isFirmato = false;
                if (!bnotifica)
                {
                    return false;
                }
                // This marker goes into the first-name variable, which is not copied into info
                // afterwards, so it does not appear in the metadata.
                sNomeTrovato = " NON FIRMATA";
            }

            // The producer's fiscal code gets a country prefix unless it already contains one. For
            // example, country "IT" and code "ABC" give "IT:ABC", while "IT:ABC" is kept as it is.
            info.MetadatiIndici.Metadati.SoggettoProduttore = new MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore();

            // Modifica del Paese
            if (!sCodiceFiscaleTrobvato.Contains(sPaese + ":"))
            {
                info.MetadatiIndici.Metadati.SoggettoProduttore.CodiceFiscale = sPaese + ":" + sCodiceFiscaleTrobvato;
            }
            else
            {
                info.MetadatiIndici.Metadati.SoggettoProduttore.CodiceFiscale = sCodiceFiscaleTrobvato;
            }

            info.MetadatiIndici.Metadati.SoggettoProduttore.NomeCognome = sCognomeTrovato;
            // The closing date is taken only for signed files. TrovaInfoByFirma overwrites Errore
            // through its out argument, and a failed lookup returns false.
            if (isFirmato)
            {
                DateTime? dataChiusura = new DateTime?();
                if (!doc.TrovaInfoByFirma(sPathCompletoFile, true, out dataChiusura, out Errore))
                {
                    return false;
                }
                // The date is read through .Value, so a successful lookup must supply a date.
                info.MetadatiIndici.Metadati.DataChiusura = dataChiusura.Value;
            }

            return true;
        }

        /// <summary>
        /// Creazione della string dell'indice di conservazione
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="_tipoSerilizer"></param>
        /// <param name="FileXmlWrite"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        protected static bool SerializizerObjectToString(object obj, Type _tipoSerilizer, ref string FileXmlWrite, ref string Errore)
        {
            try
            {
                // The scratch file sits in the App folder under the application path and is
                // overwritten on every call.
                string sPath_File = System.IO.Path.Combine(System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), NOME_FILE_INDICE_TMP);
                XmlSerializer objXMls = new XmlSerializer(_tipoSerilizer);
                XmlSerializerNamespaces ns = new XmlSerializerNamespaces();
                // The namespace is registered with the prefix "sincro", so the serialized elements
                // carry that prefix instead of a default namespace.
                ns.Add("sincro", "http://www.uni.com/U3011/sincro/");
                // StreamWriter with Encoding.UTF8 writes a byte-order mark. File.ReadAllText
                // detects the mark and leaves it out of the returned string.
                using (System.IO.StreamWriter wr = new System.IO.StreamWriter(sPath_File, false, Encoding.UTF8))
                {
                    using (System.Xml.XmlTextWriter textWriter = new System.Xml.XmlTextWriter(wr))
                    {
                        objXMls.Serialize(textWriter, obj, ns);
                    }
                }

                FileXmlWrite = System.IO.File.ReadAllText(sPath_File);
                // XmlSerializer encodes spaces in names as "_x0020_". Replacing that sequence
                // restores real spaces, so a name like "Data_x0020_Chiusura" reads "Data
                // Chiusura".
                FileXmlWrite = FileXmlWrite.ToString().Replace("_x0020_", " ");
                // The scratch file is deleted once its text is in FileXmlWrite. An exception skips
                // the deletion, and the next call overwrites the file.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(sPath_File, false);

                return true;
            }
            catch (System.Exception ex)
            {
                // The log entry is labelled "GeneraIndice" rather than with this method's name.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GeneraIndice", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Firma del file indice - Con all'interno una copia di tutti i metadati di conservazione
        /// </summary>
        /// <param name="PathPacchetto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <param name="bApplicaMarcheTemporali"></param>
        /// <param name="codLotto"></param>
        /// <param name="PathFileDaFirmare"></param>
        /// <param name="PathFileFirmato"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        protected static bool FirmaFileIndice(string PathPacchetto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, int codLotto, string PathFileDaFirmare, string PathFileFirmato, ref string Errore)
        {
            try
            {

                // Signs the plain index into PathFileFirmato, applying timestamps only if
                // requested. If signing reports failure, a fixed message is returned and the
                // unsigned file stays on disk.
                if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, PathFileDaFirmare, PathFileFirmato, bApplicaMarcheTemporali, true))
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }
                // The unsigned index is deleted only after a successful signature, so the signed
                // file is left as the package's index.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(PathFileDaFirmare, true);

                return true;
            }
            catch (System.Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "FirmaFileIndice", "FirmaFileIndice: Err " + ex.ToString());
                Errore = ex.ToString();
                // On an exception, the whole package folder is deleted, so a half-built package
                // does not remain. PathPacchetto is used only here.
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathPacchetto, true);
                return false;
            }
        }

        /// <summary>
        /// Aggiorna la tabella dei metadati di conservazione per uno specifico tipo di documento
        /// </summary>
        /// <param name="CodicetipoDocumento"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool AggiornaStruturaTabellaIndiciConservazione(Int32 CodicetipoDocumento, ref string Errore)
        {
            try
            {
                // Delegates to the data layer, which sets Errore itself. Only exceptions are
                // logged here.
                return Model.DB.AS_IndiciConser.AggiornaStruturaTabellaIndiciConservazione(CodicetipoDocumento, ref Errore);
            }
            catch (System.Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "AggiornaStruturaTabellaIndiciConservazione : " + CodicetipoDocumento.ToString(), ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        protected static string GetNomeIndicePdA(Int32 CodLotto)
        {
            // For example, lot 42 gives "000000042_IPdA.xml.p7m".
            return GetIdPacchetto(CodLotto) + "_IPdA.xml.p7m";
        } 
    

        protected static bool EstraiInfoFile(string Path_File, bool bImpersonate, ref string CodFiscale, ref string Nome, ref string Cognome, ref string Paese, ref DateTime dataChiusura, ref string simpronta, ref string Errore)
        {
            // The four text outputs are cleared first. dataChiusura and simpronta change only when
            // their step is reached, so an early failure leaves them as the caller passed them.
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";

            ClsDocumento objImpronta = new ClsDocumento(null);
            // TrovaImprontaFile reports failure through Errore, and any non-empty text counts as
            // failure.
            object impronta = objImpronta.TrovaImprontaFile(Path_File, out Errore, bImpersonate);

            if (Errore != string.Empty)
            {
                return false;
            }
            // The hash must be a byte array. BitConverter writes bytes as "0A-FF", and removing
            // the dashes gives "0AFF", a continuous uppercase hex string.
            simpronta = BitConverter.ToString((byte[])impronta).Replace("-", "").Replace(" ", "");
            //    Trova firmatraio
            if (!objImpronta.TrovaCodiceFiscaleByFirma(Path_File, bImpersonate, out CodFiscale, out Nome, out Cognome, out Paese, ref Errore))
            {
                return false;
            }

            // Modifica del Paese
            if (!CodFiscale.Contains(Paese + ":"))
            {
                // The country prefix is added unless already present. For example, "IT" and "ABC"
                // give "IT:ABC".
                CodFiscale = Paese + ":" + CodFiscale;
            }

            // The certificate lookup also overwrites Errore through an out argument.
            DateTime? dt = new DateTime?();
            // Trova informazioni sul Certificato
            if (!objImpronta.TrovaInfoByFirma(Path_File, bImpersonate, out dt, out Errore))
            {
                return false;
            }

            // The closing date is updated only when the certificate supplies one. Otherwise the
            // caller's value stays.
            if (dt.HasValue)
            {
                dataChiusura = dt.Value;
            }

            return true;
        }

        protected static void LoadIndiceChiaroPDV2022(string sPathVersamentoIndiceChiaro, out XNamespace ad, out XElement root)
        {
            // Loads the plain index and returns the namespace of the 2022 format, which callers
            // then pass to GetElementFile to build element names.
            ad = "http://www.uni.com/U3011/sincro-v2/";
            root = XElement.Load(sPathVersamentoIndiceChiaro);
        }

        protected static void LoadIndiceChiaroPDV(string sPathVersamentoIndiceChiaro, out XNamespace ad, out XElement root)
        {
            // Same as the 2022 loader but with the older namespace, so the returned root works
            // with element names built from that namespace.
            ad = "http://www.uni.com/U3011/sincro/";
            root = XElement.Load(sPathVersamentoIndiceChiaro);
        }

        protected static bool GetElementFile(XElement rootXml, string KeyFile, XNamespace ad, out XElement xmlElemenFind, ref string error)
        {
            // The found element is null on every failure path.
            xmlElemenFind = null;
            try
            {
                // FileGroup elements are scanned in document order, and the first group containing
                // any File with a matching ID decides the result. Later groups are not examined
                // after that.
                foreach (XElement xeF in rootXml.Elements(ad + "FileGroup").Select(el => el))
                {
                    // A File without an ID child yields null from the string cast, so it never
                    // matches a non-null key.
                    IEnumerable<XElement> xFile = xeF.Elements(ad + "File").Where(el => (string)el.Element(ad + "ID") == KeyFile);
                    if (xFile != null && xFile.Count() > 0)
                    {
                        // Exactly one match in the group returns that element. Two or more matches
                        // for the same ID in a group are reported as duplicates and end the search
                        // with false.
                        if (xFile.Count() == 1)
                        {
                            foreach (XElement xeFind in xFile)
                            {
                                xmlElemenFind = xeFind;
                                return true;
                            }
                        }
                        else
                        {
                            // Messages are appended to the caller's error text, each ending with a
                            // newline, so several lookups can collect their errors in one string.
                            error = error + clsErrori.GetErrorDescription(enumErrore.errXML_JARXML_Esistono_più_file_con_ID_uguale, KeyFile) + Environment.NewLine;
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", clsErrori.GetErrorDescription(enumErrore.errXML_JARXML_Esistono_più_file_con_ID_uguale, KeyFile));
                            return false;
                        }
                    }
                }
                // Reached only when no group holds a File with the key.
                error = error + clsErrori.GetErrorDescription(enumErrore.errXML_JARXML_Non_Esiste_file_con_ID_richiesto, KeyFile) + Environment.NewLine;
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato, "", clsErrori.GetErrorDescription(enumErrore.errXML_JARXML_Esistono_più_file_con_ID_uguale, KeyFile));
                return false;
            }
            catch (System.Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "ChekMetadati.  ", ex.ToString());
                error = error + ex.ToString();
                return false;
            }

        }

        public static bool ValorizzaNomiFile(ClsASLottiTestata _lotto, ref List<DocumentoConservazione> elencoDocumentiLotto, ref string err)
        {
            // Convenience overload that shows error messages to the user.
            return ValorizzaNomiFile(_lotto, true, ref elencoDocumentiLotto, ref err);
        }
        public static bool ValorizzaNomiFile(ClsASLottiTestata _lotto, bool BViewMessaggio, ref List<DocumentoConservazione> elencoDocumentiLotto, ref string err)
        {
            string PathFilexmlDaFirmare = "";
            try
            {
                // The caller's list is replaced at once, so on failure the caller holds an empty
                // or partly filled list and not its previous contents.
                elencoDocumentiLotto = new List<DocumentoConservazione>();
                // A non-empty err means the base folder of signed lots could not be resolved.
                string pathCompleto = ClsASFDParametri.getCartellaBaseLottiFirmati(out err);
                if (err != String.Empty)
                    return false;

                string LottiFolder = "Lotto" + "_" + _lotto.CodDescrittivo;
                string pPopupath = System.IO.Path.Combine(pathCompleto, LottiFolder);
                // The signed index of a lot is expected in a fixed place. For example,
                // CodDescrittivo "A7" gives "<base>\Lotto_A7\FileImpronte.xml.p7m.tsd".
                string pathFileDaRitrovare = pPopupath + "\\" + "FileImpronte.xml.p7m.tsd";

                if (!Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileDaRitrovare, true))
                {
                    if (BViewMessaggio)
                        ClsException.GestException(enumErrore.errFile_Inesistente, enumErrorType.ERRORE);
                    err = clsErrori.GetErrorDescription(enumErrore.errFile_Inesistente, pathFileDaRitrovare) + Environment.NewLine;
                    return false;
                }

                // The extension passed to the extractor is ".tsd", taken from the fixed file name
                // above.
                string eVERIFICA = System.IO.Path.GetExtension(pathFileDaRitrovare);

                // The inner XML is extracted from the signed and timestamped file into a separate
                // file whose path comes back in PathFilexmlDaFirmare. That file is deleted at the
                // end on both the success and the exception path.
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFileDaRitrovare, out PathFilexmlDaFirmare, eVERIFICA, true, true))
                {
                    if (BViewMessaggio)
                        ClsException.GestException(enumErrore.errfileBF_FileFirmato_Illeggibile, enumErrorType.ERRORE);
                    err = clsErrori.GetErrorDescription(enumErrore.errfileBF_FileFirmato_Illeggibile, pathFileDaRitrovare) + Environment.NewLine;
                    return false;
                }

                XElement document = XElement.Load(PathFilexmlDaFirmare);
                // The expected structure is root, then Categoria, then Documento, with NomeFile
                // and a hash element under each Documento.
                var GruppiCategoria = from el in document.Elements("Categoria") select el;
                foreach (var TagCat in GruppiCategoria)
                {
                    var GruppiTag = from el in TagCat.Elements("Documento") select el;
                    foreach (var itemtag in GruppiTag)
                    {
                        DocumentoConservazione tempItem = new DocumentoConservazione();
                        // A Documento without NomeFile is skipped, and so is one that has neither
                        // hash element.
                        XElement item = itemtag.Element("NomeFile");
                        if (item != null)
                        {
                            tempItem.nomeFile = item.Value;
                            // The SHA1 hash is used when present. SHA256 is read only when SHA1 is
                            // absent.
                            XElement item2 = itemtag.Element("Impronta_SHA1");
                            if (item2 != null)
                            {
                                // Spaces are removed and the text is uppercased so it compares
                                // with hashes built by BitConverter. For example, "ab cd" becomes
                                // "ABCD".
                                tempItem.ImprontaHash = item2.Value.ToString().Replace(" ", "").Trim().ToUpper();
                                elencoDocumentiLotto.Add(tempItem);
                            }
                            else
                            {
                                item2 = itemtag.Element("Impronta_SHA256");
                                if (item2 != null)
                                {
                                    tempItem.ImprontaHash = item2.Value.ToString().Replace(" ", "").Trim().ToUpper();
                                    elencoDocumentiLotto.Add(tempItem);
                                }
                            }
                        }
                    }
                }
                if (Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFilexmlDaFirmare, false))
                {
                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(PathFilexmlDaFirmare, false);
                }
                return true;
            }
            catch (Exception e)
            {
                // The exception text is appended to err, and the extracted XML is removed if it
                // was already created.
                err = err + Environment.NewLine + e.ToString();
                if (!String.IsNullOrEmpty(PathFilexmlDaFirmare) && Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFilexmlDaFirmare, false))
                {
                    Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(PathFilexmlDaFirmare, false);
                }
                return false;
            }
        }

        protected static bool SerializizerObjectToString_2022(object obj, Type _tipoSerilizer, ref string FileXmlWrite, ref string Errore)
        {
            try
            {
                // Same as SerializizerObjectToString, including the shared scratch file, but with
                // the 2022 namespace.
                string sPath_File = System.IO.Path.Combine(System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), NOME_FILE_INDICE_TMP);
                XmlSerializer objXMls = new XmlSerializer(_tipoSerilizer);
                XmlSerializerNamespaces ns = new XmlSerializerNamespaces();
                // Only the namespace differs from the older serializer, so the output uses the
                // same "sincro" prefix bound to the 2022 URI.
                ns.Add("sincro", "http://www.uni.com/U3011/sincro-v2/");
                using (System.IO.StreamWriter wr = new System.IO.StreamWriter(sPath_File, false, Encoding.UTF8))
                {
                    using (System.Xml.XmlTextWriter textWriter = new System.Xml.XmlTextWriter(wr))
                    {
                        objXMls.Serialize(textWriter, obj, ns);
                    }
                }

                FileXmlWrite = System.IO.File.ReadAllText(sPath_File);
                FileXmlWrite = FileXmlWrite.ToString().Replace("_x0020_", " ");
                Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.DeleteFile(sPath_File, false);

                return true;
            }
            catch (System.Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "GeneraIndice", ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        protected static string GetID_Documento(ClsDocumento doc)
        {
            // Uses the framework's company code. The document must have a category and an id,
            // since both are read through .Value.
            return GetID_Documento(ClsFramework.CodiceDitta, doc.IdCategoria.Value, doc.IdDocumento.Value);
        }

        protected static string GetID_Documento(string CodiceDitta, int idcategoria, int iddoc)
        {
            // For example, company "D01", category 5 and document 123 give "D01_5_123".
            return CodiceDitta + "_" + idcategoria.ToString() + "_" + iddoc.ToString();
        }

        protected static bool CreaMetadatiDocumentoInformatico(ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsASLottiTestata objLotto, ClsDocumento doc, byte[] impronta, ClsTipoDocumento tipoDocumento, string sPathCompletoFile, ref DocumentoInformaticoType info, string Tipologiadocumentale, string KeyPadre, byte[] ImprontaPadre, string sPNomeFile, ref string Errore)
        {
            // Metadata comes back as a DataTable whose column names are dotted paths such as
            // "DatiDiRegistrazione.NumeroDocumento". Every later read uses row 0, so a column that
            // is present needs at least one row.
            DataTable dtMetadati = new DataTable();
            Model.DB.EntityDinamica.GetMetadatiDocumento(tipoDocumento.TestaTipoDocumento.Codice.Value.ToString(), ClsFramework.CodiceDitta, doc.IdCategoria.Value.ToString(), doc.IdDocumento.Value.ToString(), ref dtMetadati, ref Errore);

            // The ref argument is replaced with a new object, so any earlier content from the
            // caller is discarded.
            info = new global::DocumentoInformaticoType();
            info.IdDoc = new IdDocType();

            // The algorithm label is fixed to SHA-256, so the hash passed in must be computed with
            // it.
            info.IdDoc.ImprontaCrittograficaDelDocumento = new ImprontaCrittograficaDelDocumentoType();
            info.IdDoc.ImprontaCrittograficaDelDocumento.Algoritmo = "SHA-256";
            info.IdDoc.ImprontaCrittograficaDelDocumento.Impronta = impronta;
            info.IdDoc.Identificativo = GetID_Documento(doc);

            // The document must carry a body value named Modo_Formazione_BF. Its trimmed,
            // lowercased letter, "a" to "d", picks one of four formation modes. Any other letter
            // leaves the enum at its default value.
            String stipologia = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Modo_Formazione_BF")).Valore.Trim().ToLower();
            switch (stipologia)
            {
                case "a":
                    info.ModalitaDiFormazione = ModalitaDiFormazioneType.creazionetramiteutilizzodistrumentisoftwarecheassicurinolaproduzionedidocumentineiformatiprevistiinallegato2;
                    break;
                case "b":
                    info.ModalitaDiFormazione = ModalitaDiFormazioneType.acquisizionediundocumentoinformaticoperviatelematicaosusupportoinformaticoacquisizionedellacopiaperimmaginesusupportoinformaticodiundocumentoanalogicoacquisizionedellacopiainformaticadiundocumentoanalogico;
                    break;
                case "c":
                    info.ModalitaDiFormazione = ModalitaDiFormazioneType.memorizzazionesusupportoinformaticoinformatodigitaledelleinformazionirisultantidatransazionioprocessiinformaticiodallapresentazionetelematicadidatiattraversomodulioformulariresidisponibiliadutente;
                    break;
                case "d":
                    info.ModalitaDiFormazione = ModalitaDiFormazioneType.generazioneoraggruppamentoancheinviaautomaticadiuninsiemedidatioregistrazioniprovenientidaunaopiùbanchedatiancheappartenentiapiùsoggettiinteroperantisecondounastrutturalogicapredeterminataememorizzatainformastatica;
                    break;
            }

            info.TipologiaDocumentale = Tipologiadocumentale;
            info.DatiDiRegistrazione = new DatiDiRegistrazioneType();

            // The flow type comes from the document type: "E", "U" or "I". Any other value leaves
            // the default.
            switch (tipoDocumento.TestaTipoDocumento.TipologiaFlusso)
            {
                case "E":
                    info.DatiDiRegistrazione.TipologiaDiFlusso = TipologiaDiFlussoType.E;
                    break;
                case "U":
                    info.DatiDiRegistrazione.TipologiaDiFlusso = TipologiaDiFlussoType.U;
                    break;
                case "I":
                    info.DatiDiRegistrazione.TipologiaDiFlusso = TipologiaDiFlussoType.I;
                    break;
                default:
                    break;
            }
            // Number and date are taken from the metadata when those columns exist. The date cast
            // requires a real DateTime value in that cell.
            NoRegistroType numero_regInterno = new NoRegistroType();
            info.DatiDiRegistrazione.TipoRegistro = new TipoRegistroType();
            if (dtMetadati.Columns.Contains("DatiDiRegistrazione.NumeroDocumento"))
                numero_regInterno.NumeroDocumento = dtMetadati.Rows[0]["DatiDiRegistrazione.NumeroDocumento"].ToString();
            if (dtMetadati.Columns.Contains("DatiDiRegistrazione.DataRegistrazione"))
                numero_regInterno.DataDocumento = (DateTime)dtMetadati.Rows[0]["DatiDiRegistrazione.DataRegistrazione"];

            // For LUL documents without a number, the number is built from the date as year and
            // month without padding. For example, 15 March 2023 gives "2023-3". With no date
            // column, the default date gives "1-1".
            if (string.IsNullOrEmpty(numero_regInterno.NumeroDocumento))
            {
                if (tipoDocumento.TestaTipoDocumento.LUL)
                {
                    numero_regInterno.NumeroDocumento = numero_regInterno.DataDocumento.Year.ToString() + "-" + numero_regInterno.DataDocumento.Month.ToString();
                }
            }
            info.DatiDiRegistrazione.TipoRegistro.Item = numero_regInterno;

            info.ChiaveDescrittiva = new ChiaveDescrittivaType();
            info.ChiaveDescrittiva.Oggetto = tipoDocumento.TestaTipoDocumento.Descrizione;

            // The attachment count is always written as "0".
            info.Allegati = new AllegatiType();
            info.Allegati.NumeroAllegati = "0";

            info.Riservato = false;
            info.IdentificativoDelFormato = new IdentificativoDelFormatoType();
            // The format comes from the file name with ".tsd" and ".p7m" removed. For example,
            // "Fattura.PDF.p7m.tsd" becomes "fattura.pdf", so the format is "PDF".
            string EstensioneFisica = System.IO.Path.GetExtension(System.IO.Path.GetFileName(sPathCompletoFile).ToLower().Replace(".tsd", "").Replace(".p7m", ""));
            info.IdentificativoDelFormato.Formato = EstensioneFisica.Replace(".", "").ToUpper();
            info.IdentificativoDelFormato.ProdottoSoftware = new ProdottoSoftwareType();
            info.IdentificativoDelFormato.ProdottoSoftware.NomeProdotto = "Non rilevabile";
            info.IdentificativoDelFormato.ProdottoSoftware.Produttore = "Non rilevabile";
            info.IdentificativoDelFormato.ProdottoSoftware.VersioneProdotto = "Non rilevabile";


            info.Verifica = new VerificaType();
            // The signed flag comes from the document itself, not from the file extension.
            info.Verifica.FirmatoDigitalmente = doc.IsFirmato;

            // EstensioneFisica has already had ".tsd" removed, so the timestamp is detected from
            // the extension of the original file.
            if (System.IO.Path.GetExtension(sPathCompletoFile).ToLower() == ".tsd")
                info.Verifica.MarcaturaTemporale = true;
            else
                info.Verifica.MarcaturaTemporale = false;

            // Electronic seal and image-copy conformity are always declared false.
            info.Verifica.SigillatoElettronicamente = false;
            info.Verifica.ConformitaCopieImmagineSuSupportoInformatico = false;

            // The document name comes from sPNomeFile, which may differ from the physical path
            // used for the format.
            info.NomeDelDocumento = System.IO.Path.GetFileName(sPNomeFile);

            // The version defaults to "1". A version column replaces it with its own text, and the
            // cast requires an int value.
            info.VersioneDelDocumento = "1";
            if (dtMetadati.Columns.Contains("VersioneDelDocumento"))
            {
                info.VersioneDelDocumento = dtMetadati.Rows[0]["VersioneDelDocumento"].ToString();

                // Modification tracking is added only for versions above 1, and each tracking
                // field is filled only if its column exists.
                if ((int)dtMetadati.Rows[0]["VersioneDelDocumento"] > 1)// Informazioni aggiuntive nel caso 
                {
                    info.TracciatureModificheDocumento = new TracciatureModificheDocumentoType();
                    if (dtMetadati.Columns.Contains("TracciatureModificheDocumento.TipoModifica"))
                    {
                        switch (dtMetadati.Rows[0]["TracciatureModificheDocumento.TipoModifica"].ToString().ToLower().Trim())
                        {
                            case "annullamento":
                                info.TracciatureModificheDocumento.TipoModifica = TipoModificaType.Annullamento;
                                break;
                            case "rettifica":
                                info.TracciatureModificheDocumento.TipoModifica = TipoModificaType.Rettifica;
                                break;
                            case "integrazione":
                                info.TracciatureModificheDocumento.TipoModifica = TipoModificaType.Integrazione;
                                break;
                            case "annotazione":
                                info.TracciatureModificheDocumento.TipoModifica = TipoModificaType.Annotazione;
                                break;
                            // An unknown modification type writes a message into Errore and leaves
                            // TipoModifica at its default. The method goes on and still returns
                            // true.
                            default:
                                Errore = "TracciatureModificheDocumento.TipoModifica non ciorrettamente valorizzata. Valori ammessi:Annullamento,Rettifica,Integrazione,Annotazione";
                                break;
                        }
                    }
                    if (dtMetadati.Columns.Contains("TracciatureModificheDocumento.SoggettoAutoreDellaModifica.CodiceFiscale"))
                    {
                        info.TracciatureModificheDocumento.SoggettoAutoreDellaModifica = new PFType();
                        info.TracciatureModificheDocumento.SoggettoAutoreDellaModifica.CodiceFiscale = dtMetadati.Rows[0]["TracciatureModificheDocumento.SoggettoAutoreDellaModifica.CodiceFiscale"].ToString();
                    }

                    if (dtMetadati.Columns.Contains("TracciatureModificheDocumento.DataModifica"))
                    {
                        info.TracciatureModificheDocumento.DataModifica = (DateTime)dtMetadati.Rows[0]["TracciatureModificheDocumento.DataModifica"];
                    }

                    if (dtMetadati.Columns.Contains("TracciatureModificheDocumento.IdDocVersionePrecedente"))
                    {
                        info.TracciatureModificheDocumento.IdDocVersionePrecedente = new IdDocType();
                        info.TracciatureModificheDocumento.IdDocVersionePrecedente.Identificativo = dtMetadati.Rows[0]["TracciatureModificheDocumento.IdDocVersionePrecedente"].ToString();

                    }
                }
            }

            // Pacchetto di paternità
            if (KeyPadre != string.Empty)
            {
                // When a parent key is given, the document is linked to its primary document with
                // the parent's hash. The algorithm label is not set on this hash.
                info.IdIdentificativoDocumentoPrimario = new IdDocType();
                info.IdIdentificativoDocumentoPrimario.Identificativo = KeyPadre;
                // Posso aggiungere anche l'impronta di SHA-256 di File pdf (se requeisto pdf/a) 
                info.IdIdentificativoDocumentoPrimario.ImprontaCrittograficaDelDocumento = new ImprontaCrittograficaDelDocumentoType();
                info.IdIdentificativoDocumentoPrimario.ImprontaCrittograficaDelDocumento.Impronta = ImprontaPadre;
            }

            // objSog24 describes the company holding the records and objSog23 the counterparty.
            // Either one can stay null when no branch applies.
            object objSog24 = null;
            object objSog23 = null;
            
            // Aggiunta info sull'autore
            if (objDittaImpInf.TitContab_CodiceUnivoco.Trim().Length == 6)//codice unico pa
            {
                PAIType obj = new global::PAIType();
                obj.IPAAmm = new global::CodiceIPAType();
                obj.IPAAmm.CodiceIPA = objDittaImpInf.TitContab_CodiceUnivoco.Trim();
                obj.IPAAmm.Denominazione = objDittaImpInf.TitContab_Denominazione;
                objSog24 = obj;
            }
            else if (objDittaImpInf.TitContab_TipoSoggetto == "G")
            {
                // For a company, the VAT number is prefixed with "IT" unless it already starts
                // with it, and then with "VAT". Both "01234567890" and "IT01234567890" give
                // "VATIT01234567890". A value of two characters or fewer gets only "VAT".
                objSog24 = new PGType { DenominazioneOrganizzazione = objDittaImpInf.TitContab_Denominazione };
                string p = objDittaImpInf.TitContab_PartitaIva.Trim();
                if (p.Length > 2)
                    if (p.Substring(0, 2).ToUpper() != "IT")
                        p = "IT" + p;
                p = "VAT" + p;
                ((PGType)objSog24).CodiceFiscale_PartitaIva = p;
            }
            else
            {
                // Any holder that is neither a public body nor a company becomes a natural person.
                // The fiscal code gets "IT" and then "TIN", so "ABC123" becomes "TINITABC123".
                objSog24 = new global::PFType();
                string s = objDittaImpInf.TitContab_CodFiscale.Trim();
                if (s.Length > 2)
                    if (s.Substring(0, 2).ToUpper() != "IT")
                        s = "IT" + s;
                s = "TIN" + s;
                ((PFType)objSog24).CodiceFiscale = s;
                ((PFType)objSog24).Cognome = objDittaImpInf.TitContab_Cognome;
                ((PFType)objSog24).Nome = objDittaImpInf.TitContab_Nome;               
            }


            // A counterparty is read from the metadata only when the company acts as recipient or
            // sender, compared without regard to case.
            if (tipoDocumento.TestaTipoDocumento.RuoloDitta.ToLower() == "Destinatario".ToLower() || tipoDocumento.TestaTipoDocumento.RuoloDitta.ToLower() == "Mittente".ToLower())
            {

                string Codice = "";
                string codicePA = "";
                string Partitaiva = "";
                string Denominazione = "";
                string Cognome = "";
                string Nome = "";
                // Columns are matched by case-insensitive substrings of their names. If several
                // columns match, the last non-empty value wins.
                foreach (DataColumn item in dtMetadati.Columns)
                {
                    if (item.ColumnName.ToLower().Contains("Soggetto.nominativo".ToLower()))
                    {
                        if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                            Denominazione = dtMetadati.Rows[0][item.ColumnName].ToString();
                    }
                    if (item.ColumnName.ToLower().Contains("Soggetto.nome".ToLower()))
                    {
                        if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                            Nome = dtMetadati.Rows[0][item.ColumnName].ToString();
                    }
                    if (item.ColumnName.ToLower().Contains("Soggetto.Cognome".ToLower()))
                    {
                        if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                            Cognome = dtMetadati.Rows[0][item.ColumnName].ToString();
                    }
                    // The code's length decides its kind. Six characters means a public
                    // administration code, 16 or more means a fiscal code, and any other non-empty
                    // length is taken as a VAT number.
                    if (item.ColumnName.ToLower().Contains("Soggetto.codice".ToLower()))
                    {
                        if (dtMetadati.Rows[0][item.ColumnName].ToString().Length == 6)
                        {
                            if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                                codicePA = dtMetadati.Rows[0][item.ColumnName].ToString();
                        }
                        else if (dtMetadati.Rows[0][item.ColumnName].ToString().Length >= 16)
                        {
                            if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                                Codice = dtMetadati.Rows[0][item.ColumnName].ToString();
                        }
                        else
                        {
                            if (dtMetadati.Rows[0][item.ColumnName].ToString() != "")
                                Partitaiva = dtMetadati.Rows[0][item.ColumnName].ToString();
                        }

                    }
                }
            

                // Priority is public administration code, then VAT number, then fiscal code. With
                // none of them, the counterparty stays null.
                if (codicePA != string.Empty)
                {
                    PAIType obj = new global::PAIType();
                    obj.IPAAmm = new global::CodiceIPAType();
                    obj.IPAAmm.CodiceIPA = codicePA.Trim();
                    obj.IPAAmm.Denominazione = Denominazione;
                    objSog23 = obj;
                }
                else if (Partitaiva != string.Empty)
                {
                    // The VAT number gets the same "IT" and "VAT" prefixes as the holder's.
                    PGType dittadaControllare1Pa = new PGType { DenominazioneOrganizzazione = Denominazione };
                    string p = Partitaiva.Trim();
                    if (p.Length > 2)
                        if (p.Substring(0, 2).ToUpper() != "IT")
                            p = "IT" + p;
                    p = "VAT" + p;
                    dittadaControllare1Pa.CodiceFiscale_PartitaIva = p;
                    objSog23 = dittadaControllare1Pa;
                }
                else if (Codice != string.Empty)
                {
                    global::PFType dittadaControllare1PF = new PFType();
                    string s = Codice.Trim();
                    if (s.Length > 2)
                        if (s.Substring(0, 2).ToUpper() != "IT")
                            s = "IT" + s;
                    s = "TIN" + s;
                    dittadaControllare1PF.CodiceFiscale = s;
                    dittadaControllare1PF.Cognome = Cognome;
                    dittadaControllare1PF.Nome = Nome;
                    // A missing surname or first name falls back to the company name, so a person
                    // record is never left without both.
                    if (Cognome == "")
                    {
                        dittadaControllare1PF.Cognome = Denominazione;
                    }
                    if (Nome == "")
                    {
                        dittadaControllare1PF.Nome = Denominazione;
                    }

                    objSog23 = dittadaControllare1PF;
                }
            }
          
            // st carries the holder company and ds the counterparty. Both are created here, and
            // the switch fills whichever the role needs.
            List<RuoloType> dto = new List<RuoloType>();
            RuoloType st = new RuoloType();
            RuoloType ds = new RuoloType();

            // For "mittente" the holder goes into TipoSoggetto12Type and the counterparty into
            // TipoSoggetto11Type. "destinatario" swaps the two, and "autore" wraps only the holder
            // in TipoSoggetto31Type.
            switch (tipoDocumento.TestaTipoDocumento.RuoloDitta.ToLower())
            {
                case "mittente":
                    global::TipoSoggetto12Type soggetto12 = new TipoSoggetto12Type();
                    soggetto12.Item = objSog24;
                    st.Item = soggetto12;

                    TipoSoggetto11Type soggetto11 = new TipoSoggetto11Type();
                    soggetto11.Item = objSog23;
                    ds.Item = soggetto11;
                    break;

                case "destinatario":
                    TipoSoggetto11Type soggetto112 = new TipoSoggetto11Type();
                    soggetto112.Item = objSog24;
                    st.Item = soggetto112;

                    TipoSoggetto12Type soggetto12a = new TipoSoggetto12Type();
                    soggetto12a.Item = objSog23;
                    ds.Item = soggetto12a;
                    break;

                case "autore":
                    global::TipoSoggetto31Type soggetto31 = new TipoSoggetto31Type();
                    soggetto31.Item = objSog24;
                    st.Item = soggetto31;
                    break;
            }

            // The Soggetti array is built from st followed by ds, in that order.
            dto.Add(st);
            if (ds != null)
                dto.Add(ds);

            info.Soggetti = dto.ToArray();

            return true;
        }

        protected static string GetNomefilePIndex(ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsASLottiTestata objLotto, bool bFirmato = false)
        {
            // The file name is "PIndex" followed by the identifier from GetID_PIndex.
            string ret = "";
            ret = "PIndex";

            // GetID_PIndex appends the holder's VAT number, or its fiscal code when the VAT number
            // is empty, and then the lot code, descriptive code and tax year.
            ret = GetID_PIndex(objDittaImpInf, objLotto, ret);

            // ".p7m" is appended only for the signed variant.
            ret = ret + ".xml";
            if (bFirmato)
            {
                ret = ret + ".p7m";
            }
            // The whole name is uppercased. For example, VAT "01234567890", code 42, "a7" and year
            // 2023 give "PINDEX01234567890_42_A7_2023.XML".
            return ret.ToUpper();
        }

        protected static string GetID_PIndex(ClsASZalveNixAnagrafiDitte objDittaImpInf, ClsASLottiTestata objLotto, string ret)
        {
            // Only an empty VAT string switches to the fiscal code.
            if (objDittaImpInf.TitContab_PartitaIva != string.Empty)
                ret = ret + objDittaImpInf.TitContab_PartitaIva;
            else ret = ret + objDittaImpInf.TitContab_CodFiscale;
            // The parts are joined with underscores. For example, "PIndex" and VAT "01234567890"
            // for lot 42 "a7" 2023 give "PIndex01234567890_42_a7_2023".
            ret = ret + "_" + objLotto.Codice.ToString() + "_" + objLotto.CodDescrittivo + "_" + objLotto.AnnoImpostaZalveNix.ToString();
            return ret;
        }
    }

}
