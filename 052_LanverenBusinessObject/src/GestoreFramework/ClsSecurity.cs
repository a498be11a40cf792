/*
 * Validates logins, resolves user permissions and loads, checks and stores the software license,
 * keeping the current license in the static infoLicenza that every instance shares. A login goes
 * from ImpostaDatiLogin into ValidaLoginBusinessFile, which runs the database update scripts,
 * checks versions, calls ValidaLogin for the password and account rules, then checks group
 * membership, the company and the user's permission on it before storing the user in ClsFramework
 * globals. A license arrives from a text file (LeggiLicenzaDaFile) or the KEY_ tables
 * (LeggiLicenzaDaDB), is accepted only if a check code recomputed from its fields matches, and is
 * saved by ScriviLicenzaSuDB. Module checks combine the license, per-user module activations and a
 * table of active connections that caps concurrent use per module. Most permission results pass
 * through ChekPermessoVisibilita, which lowers write to read for users enabled on the viewer
 * module.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Data.SqlClient;
using Microsoft.Win32;
using System.Linq;
using System.Net;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Management;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Reflection;
using System.Security.Principal;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFramework.WS;
using System.Data;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /*
     *CLASSE CHE MANTIENE LA GESTIONE DELLA SICUREZZA E DELL'AUTENTICAZIONE
     **/
    public class ClsSecurity : Cls_Base
    {
        /// <summary>
        /// Sender handed to the ClsSecurity instances that static methods such as
        /// ValidaLoginBusinessFile and ChekPermessoVisibilita create internally; the class only
        /// reads it, so it holds whatever the host set before those calls.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// Fixed text placed before the customer fields in CreaStringaChiave; changing any
        /// character changes every computed check code, so every stored or file license would then
        /// fail IsLicenzaValida.
        /// </summary>
        public const String C_Hash1 = "1asudchn539rm&òsjkq8/mweopdm(jmqwlm£$jkacà,'klacn?nqwdk-jqwoc.FGr47jJM(%&$%&nàkjIKYGv&/)45vb7BIu90ij?^àòsuiohn@qaion uiBJQSXS";
        /// <summary>
        /// Fixed text placed between the customer block and the reseller block of the key string;
        /// the same rule as C_Hash1 applies: any edit invalidates all existing licenses.
        /// </summary>
        public const String C_Hash2 = "askdfoiwen1347540)(/$ksdiopjfw562390/&$()DPAfjwop8237&$()=?<-.,,KIJPOhJNOIWFSD923790$&/)?>+é°ç:_,hnòoqwdn934dfj$)=/bnp7qmsxse";
        /// <summary>
        /// Fixed text placed between the reseller block and the version, module list and expiry
        /// date in the key string; editing it invalidates all existing licenses.
        /// </summary>
        public const String C_Hash3 = "ajxdgdfbhe6494%%/(JHGFT(P?=;Ksksi7356jn£)?=:;ujhidqwe755$&/()=sldjoì'0326nwx. losd92378GT%(/)n&/rGik8/BI5'09)m*é°òPàééçIKnd82";
        /// <summary>
        /// Appended after every license field in the key string, so an empty field still
        /// contributes a separator and fields cannot shift into one another without changing the
        /// hash input.
        /// </summary>
        public const String C_Separatore = "|";
        /// <summary>
        /// Joins module entries such as "BF01(5)" in CreaListaModuliDaElenco; it must stay the same
        /// character that CreaListaModuliDaStringa splits on and that TrimEnd removes.
        /// </summary>
        public const String C_SeparatoreModuli = "-";

        /// <summary>
        /// Form name stored with each active connection row; CC_Init and CC_Delete both turn null
        /// into "", so the row written for a process and the row later deleted for it carry the
        /// same key.
        /// </summary>
        public static string cc_PK_NomeForm = null;

        public object BITS_TO_A_BYTE;

        public object BYTES_TO_A_WORD;

        public object BITS_TO_A_WORD;

        // Chiave utilizzata per identificare la corretta licenza di BF
        private const string CHIAVE_LANVEREN = "fas56ytgre47h656hre45ygwn65468j7n54bssafxcw357k9kh038jb984tg9888tu48u85u48tdòsmkvmojw9urgv9349g939guj3mv34g5v0m290837mcgm7h2hghqefvmm8321f8mm12c8943jc10924tm90c1j59gh91j09gj9j8qoirj8gf1d38gf13rff90k3r1f0wefjjq84jfodajfdojs98f3jq94jfasjdfj99ajdfjcjvnmùz+mxcv90a08vujawdjfjlkasldfjkldfhhj764i76krthyjsgbzxbenòòàyfèqcfASDJFNNXCjnsdofj390fjlwkmdsdpfj0fdsjfsdjfiopjsdojfosigfajjhhygyugtfyawwadfgvhhbjpkèpikè0kèkdvfbnowjg394gh240hghuewufvnq2731148657850rnvq07cxjifkjqnlfdasdjcnlbdfexzw707234r1jgfekrgbmkxmfvbmnùthàgjrkeythe9trhsjgjsfgnv395nv24nnnsehnzdvfwqerglasdfgljkaetqrtuhhusdfgjnjvsdfvkllskjdvnimoxcvnvnwjknvsldfnvuinvir4enginwefvjnksldnvksjndvssmvdnvfrzxcnvunvwreuhvifovhsdkvhuiw499435thwerjkgjkesfnzzzriywerfywkerfhjefmnsdf5slekjghlwerughwoiertyjuluiopòr68e56uw4tgsefgwerg45y5utyuiwry3575i68iytetysaefrq356i8896tyuikrfnsfvadsfq34gwretgerhtjtyk7k874ejuertje658rhtjsfhwryaefrghngadhnfngnnerwagnuwu9serfugv98w4398y5893j084j9yjiavhzsncvnsgnèmdorfhjo0q97ergh7h07h07345gjajfdvdfjviua8874w78t6";

        /// <summary>
        /// Per-instance copy of the module registry built when the object is created;
        /// GetNomeModuloFromId and GetDescrizioneModuloFromId search this copy, whereas
        /// GetIdFromNomeModulo builds a fresh list on every call.
        /// </summary>
        public List<ClsAnagModulo> gAnagModuli = CaricaAnagraficaModuli();

        public int[] m_lOnBits = new int[30];

        public int[] m_l2Power = new int[30];

        /// <summary>
        /// Reason text left by IsLicenzaScaduta (version or date problem, or exception text) and by
        /// GetHardwareId; LeggiLicenzaDaFile shows it to the user when the license is expired.
        /// </summary>
        private string DescrizioneErrore = string.Empty;

        /// <summary>
        /// Lazy cache of all language messages, filled by Messaggi; it stays null when loading
        /// throws, so the next call tries again instead of keeping an empty list.
        /// </summary>
        public static List<FW_MessaggiLing> gMessaggi = null;

        /// <summary>
        /// When true, InsertConnessioneAttiva treats a full connection limit on the GestConsFE or
        /// GestioneFEBundle module as success: it clears queued errors, switches messages to no
        /// interface and inserts no connection rows.
        /// </summary>
        public static bool cc_NoMessLicenzaArchAutomBundle_94_96 { get; set; } = false;

        /// <summary>
        /// When true, a full connection limit on the Visualizzatore or ModuloBase module is treated
        /// as success in InsertConnessioneAttiva, with errors cleared and nothing inserted.
        /// </summary>
        public static bool cc_NoMessLicenza_BF_S { get; set; } = false;

        /// <summary>
        /// Set by InsertConnessioneAttiva when a module's connection limit stops the login;
        /// ImpostaDatiLogin reads it to avoid adding a generic wrong-login message on top of the
        /// limit error. Being static and reset by every constructor, it only reflects the last
        /// check if no ClsSecurity was created in between.
        /// </summary>
        public static bool CC_Failed { get; set; } = false;

        /// <summary>
        /// License data shared by all instances, starting with empty strings and a null module
        /// list. LeggiLicenzaDaDB treats a non-empty CodiceControllo as already loaded, and
        /// LeggiLicenzaDaFile writes file values straight into this object.
        /// </summary>
        public static ClsDatiLicenza infoLicenza = ResetDatiLicenza();

        /// <summary>
        /// When false, SendEmail returns at once, so no login notification mail is sent for any
        /// event.
        /// </summary>
        public static bool AttivaNotificaEmailLogin { get; set; } = true;

        /// <summary>
        /// Creating an instance clears CC_Failed, so permission or module helpers that build a new
        /// ClsSecurity also erase a previously recorded connection-limit failure.
        /// </summary>
        public ClsSecurity(object senderPerGestore = null) : base(senderPerGestore)
        {
            CC_Failed = false;
        }

        /// <summary>
        /// Set only by TabellaEsistente: true after it was called with the private key constant,
        /// false after any other name.
        /// </summary>
        public static bool bChiaveLanveRenValida { get; set; } = false;

        /// <summary>
        /// When the name equals CHIAVE_LANVEREN the method sets bChiaveLanveRenValida and answers
        /// false without touching the database; any other name clears the flag and asks
        /// EntityDinamica whether the table exists.
        /// </summary>
        public static bool TabellaEsistente(string NomeTab)
        {
            if (NomeTab == CHIAVE_LANVEREN)
            {
                bChiaveLanveRenValida = true;
                return false;
            }
            else
            {
                bChiaveLanveRenValida = false;
                return EntityDinamica.IsTabellaEsistente(NomeTab);
            }
        }

        /// <summary>
        /// Returns a license with empty strings rather than nulls so that ToUpper, Split and Equals
        /// in CreaStringaChiave and IsLicenzaScaduta do not throw on a license that was never
        /// loaded; ModuliAcquistati stays null, which IsModuloPresenteSuLic tests before its main
        /// loop.
        /// </summary>
        private static ClsDatiLicenza ResetDatiLicenza()
        {
            return new ClsDatiLicenza
            {
                CodiceControllo = string.Empty,
                ComuneCliente = string.Empty,
                ComuneRivenditore = string.Empty,
                DataScadenza = string.Empty,
                ModuliAcquistati = null,
                PivaCliente = string.Empty,
                PivaRivenditore = string.Empty,
                ProvCliente = string.Empty,
                ProvRivenditore = string.Empty,
                RagSocCliente = string.Empty,
                RagSocRivenditore = string.Empty,
                VersioneProgramma = string.Empty,
                Codice = string.Empty
            };
        }

        /// <summary>
        /// Returns the shared static object itself, not a copy, so any field a caller changes is
        /// seen by every instance; LeggiParametriBuildLicenza relies on this to clear
        /// CodiceControllo and force a reload.
        /// </summary>
        public ClsDatiLicenza GetdatiLicenza()
        {
            return infoLicenza;
        }

        /// <summary>
        /// Builds the fixed registry that maps license codes to enumModuli ids and descriptions, as
        /// a new list on every call. Codes found in a license file but not listed here make
        /// GetIdFromNomeModulo return Nessuno, which CreaListaModuliDaStringa rejects, so adding a
        /// sellable module means adding an entry here.
        /// </summary>
        public static List<ClsAnagModulo> CaricaAnagraficaModuli()
        {
            List<ClsAnagModulo> aListaAnagraficaModuli = new List<ClsAnagModulo>();
            ClsAnagModulo AnaModuliBF00 = new ClsAnagModulo()
            {
                CodModulo = "BF00",
                Descrizione = "Visualizzatore",
                IdModulo = ClsStrutture.enumModuli.Visualizzatore,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF00);
            ClsAnagModulo AnaModuliBF01 = new ClsAnagModulo
            {
                CodModulo = "BF01",
                Descrizione = "Modulo Base",
                IdModulo = ClsStrutture.enumModuli.ModuloBase,
                NumRigheDes = 2
            };
            aListaAnagraficaModuli.Add(AnaModuliBF01);
            ClsAnagModulo AnaModuliBF03 = new ClsAnagModulo
            {
                CodModulo = "BF03",
                Descrizione = "Integrazione con MS Outlook e E-Mail Integrata",
                IdModulo = ClsStrutture.enumModuli.AddInOutlook,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF03);
            ClsAnagModulo AnaModuliBF04 = new ClsAnagModulo
            {
                CodModulo = "BF04",
                Descrizione = "Firma Digitale e Conservazione Digitale",
                IdModulo = ClsStrutture.enumModuli.FirmaDigitale,
                NumRigheDes = 2
            };
            aListaAnagraficaModuli.Add(AnaModuliBF04);
            ClsAnagModulo AnaModuliBF06 = new ClsAnagModulo
            {
                CodModulo = "BF06",
                Descrizione = "Fattura Elettronica PA/PR Attiva/Passiva",
                IdModulo = ClsStrutture.enumModuli.FatturaElettronicaActive,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF06);
            ClsAnagModulo AnaModuliBF09 = new ClsAnagModulo
            {
                CodModulo = "BF09",
                Descrizione = "Workflow Documentale",
                IdModulo = ClsStrutture.enumModuli.WorkflowDocumentale,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF09);
            ClsAnagModulo AnaModuliBF10 = new ClsAnagModulo
            {
                CodModulo = "BF10",
                Descrizione = "Integrazione con Business Easy/Excellence",
                IdModulo = ClsStrutture.enumModuli.Business,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF10);
            ClsAnagModulo AnaModuliBF13 = new ClsAnagModulo
            {
                CodModulo = "BF13",
                Descrizione = "Integrazione con Intermediari",
                IdModulo = ClsStrutture.enumModuli.Intermediari,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF13);
            ClsAnagModulo AnaModuliBF19 = new ClsAnagModulo
            {
                CodModulo = "BF19",
                Descrizione = "Console NSO",
                IdModulo = ClsStrutture.enumModuli.SopPortDistribDigitali,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF19);
            // AttivazionePc is false only for this entry, and InsertConnessioneAttiva skips this
            // code when it counts and records active connections.
            ClsAnagModulo AnaModuliBF_S = new ClsAnagModulo
            {
                CodModulo = "BF_S",
                Descrizione = "App Server",
                IdModulo = ClsStrutture.enumModuli.BFModuloAppServer,
                NumRigheDes = 1,
                AttivazionePc = false
            };
            aListaAnagraficaModuli.Add(AnaModuliBF_S);
            // Bundle module: IsModuloPresenteSuLic, IsUtenteAbilitatoModulo and
            // IsModuloAssegnatoUtente accept it in place of ModuloBase, FatturaElettronicaActive,
            // Business and FirmaDigitale.
            ClsAnagModulo AnaModuliBF94 = new ClsAnagModulo
            {
                CodModulo = "BF94",
                Descrizione = "Gestione e Conservazione Digitale Fattura Elettronica PA/PR Attiva/Passiva",
                IdModulo = ClsStrutture.enumModuli.GestConsFE,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF94);
            // Bundle module accepted in place of ModuloBase, FatturaElettronicaActive and
            // Business, but unlike GestConsFE not in place of FirmaDigitale.
            ClsAnagModulo AnaModuliBF96 = new ClsAnagModulo
            {
                CodModulo = "BF96",
                Descrizione = "Gestione Fattura Elettronica PA/PR Attiva/Passiva",
                IdModulo = ClsStrutture.enumModuli.GestioneFEBundle,
                NumRigheDes = 1
            };
            aListaAnagraficaModuli.Add(AnaModuliBF96);

            return aListaAnagraficaModuli;
        }

        /// <summary>
        /// Only forwards the flag to ClsFramework.gBypassControlliDocFascicoli; the checks it
        /// disables are read there, not in this class.
        /// </summary>
        public static void SetBypassControlliDocFascicoli(bool bDisabilitaControlli)
        {
            ClsFramework.gBypassControlliDocFascicoli = bDisabilitaControlli;
        }

        /// <summary>
        /// Shortest overload: enables the module check and passes the defaults of the longer
        /// overloads.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW,
            ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, true, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Adds the module-check switch and leaves ByPassControlliTuttiModuli false.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo,
            ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, bCheckModulo, false, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Adds the switch that skips all module checks and leaves the program-update check active.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo, bool ByPassControlliTuttiModuli,
            ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, bCheckModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, false);
        }

        /// <summary>
        /// Returns true only when ValidaLoginBusinessFile accepts the login; the wrong-login notice
        /// is shown only when CC_Failed is false, because a connection-limit failure has already
        /// queued its own message. Exceptions are reported and give false.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo, bool ByPassControlliTuttiModuli,
            ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword, bool SaltaControlloAggiornamento)
        {
            string loginScelto;
            string pwdScelto;
            bool ricaricaPermessi = false;
            bool esitoFunz = false;
            try
            {
                loginScelto = utente;
                pwdScelto = password;
                // The true argument asks ValidaLoginBusinessFile to show its messages on screen
                // instead of only queuing them.
                if (ClsSecurity.ValidaLoginBusinessFile(loginScelto, pwdScelto, ditta, out ricaricaPermessi,
                    true, bChekPSW, bCheckModulo, ByPassControlliTuttiModuli,
                    provenienza, ref RichiediCambioPassword, SaltaControlloAggiornamento))
                {
                    esitoFunz = true;
                }
                else if (!CC_Failed)
                {
                    // Reached for every other rejection, including wrong password, unknown company
                    // or missing group, so the user sees one generic informational message.
                    ClsException.GestException(enumErrore.clsSecurity_ErrLoginerrato,
                                               enumErrorType.INFORMAZIONE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaDatiLogin");
            }
            return esitoFunz;
        }

        /// <summary>
        /// Sets the process-wide ClsFramework defaults and the paths of the placeholder files shown
        /// when a document is missing, removed or not viewable; InizializzaDatiAvvio runs it before
        /// logging in.
        /// </summary>
        public static void InizializzaFramework()
        {
            ClsFramework.indiceArrayMessaggi = 0;
            // GetPathApplicazione returns the folder with its trailing separator, and Path.Combine
            // then adds each file name to it.
            ClsFramework.pATH_APPLICAZIONE = GetPathApplicazione();
            ClsFramework.gtipoProgramma = ClsStrutture.enumTipoProgramma.windows;
            ClsFramework.gtitoloProgramma = "Business File";
            ClsFramework.gIsLanciatoDaSDK = false;
            ClsFramework.gIsLanciatoStandaloneDaEsterno = false;
        
            ClsFramework.mSGBOXTITLE = "LANVEREN - Business File";
            ClsFramework.NO_FILE = Path.Combine(ClsFramework.pATH_APPLICAZIONE, "LanveRen_SystemFile_NoFile.pdf");
            ClsFramework.FILE_RIMOSSO_DA_FILESYSTEM = Path.Combine(ClsFramework.pATH_APPLICAZIONE, "LanveRen_SystemFile_FileRimosso.pdf");
            ClsFramework.NO_PERMESSO_VISUALIZZAZIONE = Path.Combine(ClsFramework.pATH_APPLICAZIONE, "LanveRen_SystemFile_NoPermessoVisualizzazione.pdf");
            ClsFramework.JPG_FITTIZIO_PER_CREAZIONE_FILE = Path.Combine(ClsFramework.pATH_APPLICAZIONE, "LanveRen_Intestazione_CreaFile.jpg");
        }

        /// <summary>
        /// Loads messages once; the first load runs the database update scripts before reading,
        /// ignoring their error text, and any exception is swallowed so callers receive null and
        /// retry next time.
        /// </summary>
        public static List<FW_MessaggiLing> Messaggi()
        {
            try
            {
                if (gMessaggi == null)
                {
                    string errFix;
                    // The error output is not checked here; a failed script run still lets the
                    // message table be read.
                    AggiornaDatabaseFix(out errFix);
                    gMessaggi = FW_MessaggiLing.GetListaPerApplication();
                }
            }
            catch 
            {
            }
            return gMessaggi;
        }

        /// <summary>
        /// Looks up a message by code for the current ClsFramework.CodiceLingua, comparing codes
        /// case-insensitively; returns null when messages cannot be loaded or no entry matches that
        /// code and language.
        /// </summary>
        public static string GetMsg(string codMsg)
        {
            FW_MessaggiLing msg = null;
            if (Messaggi() != null && Messaggi().Count > 0)
            {
                // Upper-casing both sides makes "abc-1" and "ABC-1" match; the language must match
                // exactly, so a code present only in another language still yields null.
                msg = Messaggi().Find(m => m.NN_CodLingua == ClsFramework.CodiceLingua && m.codMsg.ToUpper() == codMsg.ToUpper());
            }

            if (msg != null)
            {
                return msg.Testo;
            }
            return null;
        }

        /// <summary>
        /// Reads the last user, company and language from recent.txt in the roaming folder as
        /// "user|company|language", always returning true. Output starts as admin, DEFAULT and 1; a
        /// missing file is created with those values.
        /// </summary>
        public bool FileRecent(out string utente, out string ditta, out short lingua)
        {
            utente = "admin";
            ditta = "DEFAULT";
            lingua = 1;
            string path = "";
            try
            {
                path = Path.Combine(ClsFramework.PATH_ROAMING_USER, "recent.txt");
            }
            catch
            {
                // If the roaming path cannot be built the defaults are returned as a success, so
                // callers always get usable values.
                return true;
            }
            string nomeMacchina = GetNomeMacchina();
            try
            {
                if (System.IO.File.Exists(path))
                {
                    string testo = System.IO.File.ReadAllText(path);
                    // The file must hold at least three parts; fewer parts or a non-numeric
                    // language throw and send control to the catch block.
                    string[] txt = testo.Split('|');
                    utente = txt[0];
                    ditta = txt[1];
                    // Fields are assigned one by one, so a failure here keeps the user and company
                    // already read. Example: content "u1|D2" sets utente "u1" and ditta "D2", then
                    // txt[2] throws and the catch rewrites the file as "u1|D2|1".
                    lingua = Convert.ToInt16(txt[2]);
                }
                else
                {
                    // First run on this profile: the defaults are written so the next read finds a
                    // well-formed file.
                    System.IO.File.WriteAllText(path, string.Format("{0}|{1}|{2}", utente, ditta, lingua));
                }
            }
            catch
            {
                // Overwrites a malformed file with the values held so far; if this write itself
                // fails the exception reaches the caller.
                System.IO.File.WriteAllText(path, string.Format("{0}|{1}|{2}", utente, ditta, lingua));
            }
            return true;
        }

        /// <summary>
        /// Saves the chosen user, company and language for the next start, writing only when user
        /// and company are non-empty and the language is not zero, so an incomplete choice keeps
        /// the previous file.
        /// </summary>
        public bool FileRecent(string utente, string ditta, short lingua)
        {
            try
            {
                string nomeMacchina = GetNomeMacchina();
                string path = Path.Combine(ClsFramework.PATH_ROAMING_USER, "recent.txt");

                // A zero language or empty user or company leaves the existing file untouched
                // instead of storing a value the reader would later replace with defaults.
                if (!string.IsNullOrEmpty(utente)
                    && !string.IsNullOrEmpty(ditta)
                    && lingua != 0)
                {
                    System.IO.File.WriteAllText(path, string.Format("{0}|{1}|{2}", utente, ditta, lingua));
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "FileRecent");
            }
            return false;
        }

        /// <summary>
        /// Sets ClsFramework.CodiceLingua from the recent file; since the reading overload of
        /// FileRecent returns true in every case, the language comes from the file when it is well
        /// formed and is 1 otherwise.
        /// </summary>
        public bool ImpostaFrameworkCodLinguaFromRecentFile()
        {
            try
            {
                // A separate instance is disposed at the end; its constructor also resets
                // CC_Failed.
                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    string utfRecent, codDittaRecent;
                    short idLinguaRecent;
                    if (sec.FileRecent(out utfRecent, out codDittaRecent, out idLinguaRecent))
                    {
                        ClsFramework.CodiceLingua = idLinguaRecent;
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostaFrameworkCodLinguaFromRecentFile");
                return false;
            }
            return false;
        }

        /// <summary>
        /// Overload that turns password checking on.
        /// </summary>
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                ref bool RichiediCambioPassword)
        {
            InizializzaDatiAvvio(utente, password, ditta, true, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Overload that leaves the module checks enabled.
        /// </summary>
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, bool bChekPSW, ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                ref bool RichiediCambioPassword)
        {
            InizializzaDatiAvvio(utente, password, ditta, bChekPSW, false, provenienza, ref RichiediCambioPassword);
        }
        
        /// <summary>
        /// Startup entry point: sets framework defaults first, because login validation and the
        /// language file use ClsFramework paths, then logs in with module checks on; the login
        /// result is not returned, only RichiediCambioPassword and the queued messages report it.
        /// </summary>
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, bool bChekPSW, bool ByPassControlliTuttiModulib,
                                                ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            
            try
            {
                InizializzaFramework();

                ClsSecurity.ImpostaDatiLogin(utente, password, ditta, bChekPSW, true, ByPassControlliTuttiModulib, provenienza, ref RichiediCambioPassword);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InizializzaDatiAvvio");
            }
        }

        /// <summary>
        /// Returns the folder of the executing assembly with a trailing separator, for example
        /// "C:\App\" for "C:\App\core.dll"; it cuts the file name's length from the full path.
        /// </summary>
        public static string GetPathApplicazione()
        {
            string path = Assembly.GetExecutingAssembly().Location;
            // Splitting on both backslash and the platform separator finds the file name whichever
            // of the two the location uses.
            string[] listaPath = path.Split(new char[] { '\\', Path.DirectorySeparatorChar });
            string exe = listaPath[listaPath.Count() - 1];
            path = path.Substring(0, path.Length - exe.Length);
            return path;
        }

        /// <summary>
        /// Sends a login-event notice to the user's address using the stored SMTP parameters;
        /// nothing is sent when notices are off or the parameters cannot be read, and every
        /// exception is swallowed so mail trouble never changes the login outcome.
        /// </summary>
        public static void SendEmail(String SmtpEmailTo, String login, ClsStrutture.enumEventoLog _e, String testo)
        {
            try
            {
                if (!AttivaNotificaEmailLogin) return;
                String SmtpEmailClient = "";
                String SmtpServer = "";
                String SmtpEmailFrom = "";
                String SmtpServerUser = "";
                String SmtpEmailDisplayName = "";
                String SmtpServerPassword = "";
                if (Parametri.GetParametriEmailSend(ref SmtpEmailClient, ref SmtpServer, ref SmtpEmailFrom, ref SmtpServerPassword,
                                                    ref SmtpEmailDisplayName, ref SmtpServerUser))
                {
                    String pass = "", err = "";
                    // The stored SMTP password is encrypted; its decrypted form goes to the mail
                    // helper, and a decryption error is not checked.
                    ClsEncryptionSecurity.DecryptData(SmtpServerPassword, ref pass, ref err);
                    // The body is rebuilt from the GDPR login-error template with the login and
                    // the original reason text filled in.
                    testo = clsErrori.GetErrorDescription(enumErrore.GDPR_LOGIN_ERRATO_DESCRIZIONE_EMAIL, login, testo);
                    // The subject is a fixed prefix followed by the event name, for example the
                    // text of enumEventoLog.accesso_negato.
                    ClsHelperEmail.InvioEmail(SmtpEmailClient, SmtpServer, SmtpEmailFrom, pass, SmtpEmailDisplayName, SmtpEmailTo, "SEGNALAZIONE DA BUSINESS FILE: " + _e.ToString(), testo, ref SmtpServerUser);
                }
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Runs ClsFramework.TestConnessione on every read, so each access costs a fresh connection
        /// test.
        /// </summary>
        public static bool IsConnessioneAttiva
        {
            get
            {
                return ClsFramework.TestConnessione();
            }
        }

        /// <summary>
        /// Maps a Windows account name to the application login and the company code stored for the
        /// Outlook add-in; returns false when the database version or program version checks fail,
        /// when the query throws or when no user matches.
        /// </summary>
        public static bool GetBFUserByWindowsUserName(string windowsUsername, out string loginScelto, out string codDittaScelta)
        {
            loginScelto = string.Empty;
            codDittaScelta = string.Empty;
            //Versione database
            if (!ClsFramework.IsVersionedatabaseCorretta())
                return false;
            if (!ClsFramework.IsProgrammaAggiornato())
                return false;

            /* Nuovo codice con utilizzo del @
             * 
             * */
            using (SqlCommand command = new SqlCommand())
            {
                // The name is passed as a parameter, not concatenated; TOP 1 means that when
                // several users share the same Windows account only the first row returned is
                // used.
                string strQueryUtenti = @"SELECT TOP 1 * 
                                 FROM Utenti 
                                 WHERE WindowsUser = @windowsUsername";

                command.CommandText = strQueryUtenti;
                SqlParameter param = new SqlParameter("@windowsUsername", windowsUsername);
                command.Parameters.Add(param);
                Utenti_Collection utenti = new Utenti_Collection();
                
                try 
                {
                    utenti = Utenti.GetByDataReader(command);
                }
                catch 
                {
                    return false;
                }

                if (utenti != null && utenti.Count > 0)
                {
                    loginScelto = utenti[0].Login;
                    codDittaScelta = utenti[0].idDittaOutlookAddin;
                }
                else
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Checks one account in a fixed order: exists, not disabled, then (when asked) password
        /// match, expiry, complexity and inactivity. The first failing check reports, may write a
        /// GDPR log and mails the user, then returns false; the return value and bLoginValido
        /// always agree. Success records the login time and may request a password change.
        /// </summary>
        public static bool ValidaLogin(string strLogin, string strPassDecryptata, out bool bLoginValido, bool bControllaPssword,
                                       ClsStrutture.enumTipoProvenienzaLog provenienza,
                                       ref bool PasswordScaduta, ref bool PasswordStrong, ref bool ObbligoCambioPws)
        {
            string msg = string.Empty;
            ObbligoCambioPws = false;
            // Stays at the default value unless the license has ModuloBase, the GDPR module is
            // active and the parameter is 1 (Normale) or 2 (Admin); any non-default value makes
            // every denial below write a GDPR log entry.
            ClsStrutture.TipoLog TipoLogAccessi = default(ClsStrutture.TipoLog);

            try
            {
                using (ClsSecurity clsS = new ClsSecurity(null))
                {
                    if (clsS.IsModuloPresenteSuLic(ClsStrutture.enumModuli.ModuloBase))
                    {
                        if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                        {
                            GDPR_Parametri p = GDPR_Parametri.GetFirst();
                            if (p.TipologiaLogAccessi.HasValue)
                            {
                                if (p.TipologiaLogAccessi.Value == 1) TipoLogAccessi = ClsStrutture.TipoLog.Normale;
                                if (p.TipologiaLogAccessi.Value == 2) TipoLogAccessi = ClsStrutture.TipoLog.Admin;
                            }
                        }
                    }
                }
                // Lookup by primary key; an unknown login goes to the else branch, which logs but
                // sends no mail since there is no address.
                Utenti utente = Utenti.GetByPk(strLogin);
                if (utente != null)
                {
                    // Trim makes "S " count as disabled too.
                    if (utente.Disattivo.Trim() == "S")
                    {
                        msg = GetMsg("E1AF605B-5CA3-4034-A4DD-9338640FCD26");
                        ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                        bLoginValido = false;
                        if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                        {
                            GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                        }
                        SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                        return false;
                    }
                    // With password checking off, the expiry, complexity and inactivity checks are
                    // skipped as well, and PasswordScaduta and PasswordStrong keep the values the
                    // caller passed in.
                    if (bControllaPssword)
                    {
                        string pwdCrypt = "";
                        string truncated = "";
                        // The typed password is encrypted and compared with the stored encrypted
                        // value, so this relies on EncryptDataOne giving the same output for the
                        // same input; when encryption fails the truncated value is added to the
                        // message.
                        if (!ClsEncryptionSecurity.EncryptDataOne(strPassDecryptata, ref pwdCrypt, ref truncated))
                        {
                            bLoginValido = false;
                            msg = GetMsg("9BD6CEFD-386A-4DE9-8CE7-467D38AEDE98") + Environment.NewLine + truncated;
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                        if (pwdCrypt != utente.Password)
                        {
                            bLoginValido = false;
                            msg = GetMsg("9BD6CEFD-386A-4DE9-8CE7-467D38AEDE98");
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                        // A false result rejects the login outright, while a true result may still
                        // set PasswordScaduta, which later only forces a password change.
                        if (!ClsEncryptionSecurity.ChkScadenzaPWD(utente.DataModificaPassword, ref PasswordScaduta, ref msg))
                        {
                            bLoginValido = false;
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                        // A false result rejects the login; PasswordStrong set to false with a
                        // true result only forces a password change later.
                        if (!ClsEncryptionSecurity.ChkComplessitaPWD(strPassDecryptata, strLogin, false, ref PasswordStrong, ref msg))
                        {
                            bLoginValido = false;
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                        bool bisDisabled = false;
                        // A false result rejects immediately; a true result with bisDisabled set
                        // means the account exceeded the allowed inactivity and is handled below.
                        if (!ClsEncryptionSecurity.ChkUltimoAccesso(utente.DataUltimoLogin, ref bisDisabled, ref msg))
                        {
                            bLoginValido = false;
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                        // The account is saved as disabled before rejecting, so later attempts
                        // stop at the Disattivo check even with the right password; the Update
                        // error is ignored.
                        if (bisDisabled)
                        {
                            string err = "";
                            utente.Disattivo = "S";
                            utente.Update(ref err);
                            msg = GetMsg("E1AF605B-5CA3-4034-A4DD-9338640FCD26");
                            ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                            bLoginValido = false;
                            if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                            {
                                GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                            }
                            SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato, msg);
                            return false;
                        }
                    }
                    // A pending forced change does not block the login; it only sets
                    // ObbligoCambioPws so the caller can ask for a new password.
                    if (utente.ObbligoCambioPwd == "S")
                    {
                        SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato,
                                 "Cambio password obbligatorio");
                        ObbligoCambioPws = true;
                    }
                    // Storing the login time before returning is what the inactivity check
                    // measures from next time; the save error is ignored, so a failed update still
                    // lets the login through.
                    utente.DataUltimoLogin = DateTime.Now;
                    string errd = "";
                    utente.Update(ref errd);
                    // Expired or weak passwords found above are folded into the same forced-change
                    // flag that ValidaLoginBusinessFile turns into RichiediCambioPassword.
                    if (PasswordScaduta || !PasswordStrong || ObbligoCambioPws)
                    {
                        SendEmail(utente.email, utente.Login, ClsStrutture.enumEventoLog.accesso_negato,
                                 "Cambio password obbligatorio");
                        ObbligoCambioPws = true;
                    }
                    bLoginValido = true;
                    return true;
                }
                else
                {
                    // Unknown login: same disabled-account message as a real disabled user, logged
                    // when GDPR logging is on but not mailed.
                    msg = GetMsg("E1AF605B-5CA3-4034-A4DD-9338640FCD26");
                    ClsException.GestException(msg, enumErrorType.ERRORE, "ValidaLogin");
                    bLoginValido = false;
                    if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                    {
                        GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                    }
                    return false;
                }
            }
            catch (Exception ex)
            {
                // Any exception denies the login; the GDPR entry then uses whatever message was
                // built before the exception, possibly empty.
                ClsException.GestException(ex, enumErrorType.ERRORE, "ValidaLogin");
                bLoginValido = false;
                if (TipoLogAccessi != default(ClsStrutture.TipoLog))
                {
                    GDPR_Log.InsertLog(provenienza, strLogin, "", ClsStrutture.enumEventoLog.accesso_negato, msg);
                }
                return false;
            }
        }

        /// <summary>
        /// Checks a login against a hash sent by a client: the stored password is decrypted, hashed
        /// with CreateMD5 (lowercase hex) and compared with the lowercased input, so "ABCD..." and
        /// "abcd..." both match. On success passworddb returns the decrypted password; on mismatch
        /// it is emptied.
        /// </summary>
        public bool ValidaLoginByMD5(string username, string passwordMd5, out string passworddb, out string errore)
        {
            string UtentepasswordMd5 = string.Empty;
            errore = string.Empty;
            passworddb = string.Empty;
            try
            {
                Utenti utente = Utenti.GetByPk(username);
                if (utente != null)
                {
                    ClsEncryptionSecurity.DecryptData(utente.Password, ref passworddb, ref errore);
                    UtentepasswordMd5 = passworddb;
                    UtentepasswordMd5 = CreateMD5(UtentepasswordMd5);
                    if (!passwordMd5.ToLower().Equals(UtentepasswordMd5))
                    {
                        passworddb = string.Empty;
                        errore = "La password inserita non è corretta";
                        ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginByMD5");
                        return false;
                    }
                    else
                        return true;
                }
                else
                {
                    errore = GetMsg("E1AF605B-5CA3-4034-A4DD-9338640FCD26");
                    ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginByMD5");
                    return false;
                }
            }
            catch (Exception ex)
            {
                passworddb = string.Empty;
                errore = "Errore. Eccezione: " + ex.ToString();
                ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginByMD5");
                return false;
            }
        }

        /// <summary>
        /// Checks a client-supplied SHA-2 value through ClsEncryptionSecurity.IsUtenteValidoWcf;
        /// every rejection and exception is reported through ClsException and described in errore.
        /// </summary>
        public bool ValidaLoginBySHA2(string username, string passwordSha2, out string errore)
        {
            string UtentepasswordSha2 = string.Empty;
            bool ObbligoCambioPws = false;
            errore = string.Empty;
            try
            {
                if (ClsEncryptionSecurity.IsUtenteValidoWcf(username, passwordSha2, ref ObbligoCambioPws, ref errore) == false)
                {
                    ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginBySHA2");
                    return false;
                }
                else
                {
                    if (!ObbligoCambioPws)
                    {
                        errore = "La password inserita non è corretta";
                        ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginBySHA2");
                        return false;
                    }
                    else
                        return true;
                }
            }
            catch (Exception ex)
            {
                errore = "Errore. Eccezione: " + ex.ToString();
                ClsException.GestException(errore, enumErrorType.ERRORE, "ValidaLoginBySHA2");
                return false;
            }
        }

        /// <summary>
        /// Returns 32 lowercase hex characters; ASCII encoding turns each non-ASCII character into
        /// '?', so client and server must hash the same way for such passwords to match.
        /// </summary>
        public static string CreateMD5(string input)
        {
            using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
            {
                byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes(input);
                byte[] hash = md5.ComputeHash(inputBytes);
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    sb.Append(hash[i].ToString("x2"));
                }
                return sb.ToString();
            }
        }

        /// <summary>
        /// Returns the SHA-256 digest as 64 lowercase hex characters of the ASCII bytes, with the
        /// same '?' substitution for non-ASCII characters as CreateMD5.
        /// </summary>
        public static string CreateSHA2(string input)
        {
            using (System.Security.Cryptography.SHA256 sha256 = System.Security.Cryptography.SHA256.Create())
            {
                byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes(input);
                byte[] hash = sha256.ComputeHash(inputBytes);
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    sb.Append(hash[i].ToString("x2"));
                }
                return sb.ToString();
            }
        }

        /// <summary>
        /// Hashes with SHA-512 over UTF-16 little-endian bytes and returns 128 lowercase hex
        /// characters, so its output for a given input never equals CreateSHA2's.
        /// </summary>
        public static string ComputeHashSHA2(string input)
        {
            byte[] data = new UnicodeEncoding().GetBytes(input);
            using (SHA512Managed sha = new SHA512Managed())
            {
                StringBuilder output = new StringBuilder();
                foreach (byte b in sha.ComputeHash(data))
                {
                    output.Append(string.Format("{0:x2}", b));
                }
                return output.ToString();
            }
        }

        
        /// <summary>
        /// Overload that enables the module check.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword,
                                                   ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                   ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, true, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Overload that leaves ByPassControlliTuttiModuli false.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta,
                                                  out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo,
                                                  ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                  ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, bControllaModulo, false, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Overload that keeps the program-update check.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta,
                                                   out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, bool ByPassControlliTuttiModuli,
                                                   ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                   ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, bControllaModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, false);
        }

        /// <summary>
        /// Overload that keeps the database update-script run.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, bool ByPassControlliTuttiModuli,
                                                   ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                   ref bool RichiediCambioPassword, bool SaltaControlloAggiornamento)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, bControllaModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, SaltaControlloAggiornamento, false);
        }

        /// <summary>
        /// Full login check: update scripts, optional post of version data, database and program
        /// version, ValidaLogin, group membership, company existence and user permission on it. On
        /// success it stores login, company and admin flag in ClsFramework, then checks module
        /// entitlement, which reads the current login from ClsFramework and so must come after the
        /// store. Any exception returns false silently.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, bool ByPassControlliTuttiModuli,
                                                   ClsStrutture.enumTipoProvenienzaLog provenienza,
                                                   ref bool RichiediCambioPassword, bool SaltaControlloAggiornamento, bool bSaltaControlloApplicazioneFix)
        {
            ClsStrutture.enumPermessi permesso;
            bool bEsitoFunz = false;
            bool bEsisteUtente;
            bool PasswordScaduta = false;
            bool PasswordStrong = true;
            bool ObbligoCambioPws = false;
            string errFix = null;
            bIsAmministratore = false;
            RichiediCambioPassword = false;
            try
            {
                // Eseguo sempre il check del fix almeno al primo accesso
                if (!bSaltaControlloApplicazioneFix && !AggiornaDatabaseFix(out errFix))
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.FinestraErrori;
                        ClsException.GestException(errFix, enumErrorType.ERRORE, "ValidaLoginBusinessFile");
                    }
                    else
                    {
                        ClsException.AddErrore(errFix, "ValidaLoginBusinessFile");
                    }
                    return false;
                }
                // The version post runs only when the marker file exists in the application
                // folder, and its result does not affect the login.
                if (File.Exists(ClsFramework.PathApplicazione + "VELTADEXWs.txt"))
                {
                    CallWebservicePostinfo(out errFix);
                }
                /*
                 * Controllo sulla compatibilità del database dati con la versione del programma corrente
                 * 
                 * */
                if (!ClsFramework.IsVersionedatabaseCorretta())
                {
                    return false;
                }

                if (!SaltaControlloAggiornamento && !ClsFramework.IsProgrammaAggiornato())
                {
                    return false;
                }
                /*
                 * Funzioni per gestione debug da db.
                 */
                ClsDebug.SetAttivaDebug();
                //Controllo password
                if (!ValidaLogin(loginScelto, pwdNonCodificataScelta, out bEsisteUtente, bControllaPassword, provenienza,
                                 ref PasswordScaduta, ref PasswordStrong, ref ObbligoCambioPws))
                {
                    return bEsitoFunz;
                }
                // Expired, weak or forced passwords do not stop the login; the caller is told to
                // ask for a new password.
                if ((PasswordScaduta || !PasswordStrong) || ObbligoCambioPws)
                {
                    RichiediCambioPassword = true;
                }
                if (!bEsisteUtente)
                {
                    return bEsitoFunz;
                }

                // Verifico che l'utente appartenga ad almeno un gruppo
                Gruppi_AssociazioneUtenti_Collection gruppiUtente = Gruppi_AssociazioneUtenti.GetBy_Utente(loginScelto);
                if (gruppiUtente == null || gruppiUtente.Count == 0)
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_UtenteNonAppartieneGruppo, enumErrorType.INFORMAZIONE,
                                                    new string[] { loginScelto });
                        return false;
                    }
                    else
                    {
                        ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.clsSecurity_UtenteNonAppartieneGruppo,
                                                    new string[] { loginScelto }), "ValidaLoginBusinessFile");
                        return false;
                    }
                }
                // The chosen company must exist before permissions on it are computed.
                if (Ditte.GetByPk(codDittaScelta) == null)
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_DittaInesistente, enumErrorType.INFORMAZIONE,
                                                   new string[] { codDittaScelta });
                        return false;
                    }
                    else
                    {
                        ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.clsSecurity_DittaInesistente
                                                , new string[] { codDittaScelta }), "ValidaLoginBusinessFile");
                        return false;
                    }
                }
                // With the module check off the user is granted write without looking at group
                // rights on the company.
                if (bControllaModulo)
                {
                    permesso = GetPermessoUtenteVersoDitta(loginScelto, codDittaScelta);
                }
                else
                {
                    permesso = ClsStrutture.enumPermessi.SCRITTURA;
                }
                // Only read or write allow the login; NEGATO and CopiaFILE both end in the
                // no-rights message.
                if (permesso == ClsStrutture.enumPermessi.SCRITTURA || permesso == ClsStrutture.enumPermessi.LETTURA)
                {
                    /*
                     * Controllo se l'utente che si autentica al sistema è amministratore o meno.
                     */
                    if (IsUtenteAmministratore(loginScelto))
                    {
                        bIsAmministratore = true;
                    }
                    else
                    {
                        bIsAmministratore = false;
                    }
                    // GDPR access logging happens only when the login differs from the user
                    // already stored, so validating the current user again writes no second entry.
                    if (ClsFramework.gLogin != loginScelto)
                    {
                        ClsStrutture.TipoLog TipoLogAccessi = default(ClsStrutture.TipoLog);
                        using (ClsSecurity clsS = new ClsSecurity(null))
                        {
                            if (clsS.IsModuloPresenteSuLic(ClsStrutture.enumModuli.ModuloBase))
                            {
                                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                                {
                                    GDPR_Parametri p = GDPR_Parametri.GetFirst();
                                    if (p.TipologiaLogAccessi.HasValue)
                                    {
                                        if (p.TipologiaLogAccessi.Value == 1) TipoLogAccessi = ClsStrutture.TipoLog.Normale;
                                        if (p.TipologiaLogAccessi.Value == 2) TipoLogAccessi = ClsStrutture.TipoLog.Admin;
                                    }
                                }
                            }
                        }
                        // Admin logging records every access; Normale logging records only
                        // accesses by administrators.
                        if (TipoLogAccessi == ClsStrutture.TipoLog.Admin || (TipoLogAccessi == ClsStrutture.TipoLog.Normale && bIsAmministratore))
                        {
                            GDPR_Log.InsertLog(provenienza, loginScelto, codDittaScelta, ClsStrutture.enumEventoLog.accessso_al_database, "");
                        }
                    }

                    //Dopo la validazione dell'utente e dei permessi, leggo l'ID della lingua preferita dell'utente dopo l'ok dell'id
                    using (ClsSecurity sec = new ClsSecurity(null))
                    {
                        sec.ImpostaFrameworkCodLinguaFromRecentFile();
                    }

                    //Tutte le validazioni sono passate correttamente, quindi salvo l'utente per tutto il gestionale
                    ClsFramework.gLogin = loginScelto;
                    ClsFramework.gCodiceDitta = codDittaScelta;
                    ClsFramework.gIsAmministratore = bIsAmministratore;
                }
                else
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_OperatoreNoDirittiPerDitta, enumErrorType.INFORMAZIONE,
                                                                            new string[] { loginScelto, codDittaScelta });
                    }
                    return bEsitoFunz;
                }

                /** CONTROLLO SULLA PRESENZA DEI MODULI BASE **/
                if (!ByPassControlliTuttiModuli)
                {
                    ClsSecurity c = new ClsSecurity(senderStatico);
                    //Controllo modulo di base
                    if (bControllaModulo)
                    {
                        // The single | evaluates both module checks, so both run their license and
                        // connection logic even when the first already succeeds; the login needs
                        // either the base module or the viewer.
                        if (!(c.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloBase, false) | c.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Visualizzatore, false)))
                        {
                            // The message type follows bVisMsgNoSuccesso; errors already queued by
                            // the module checks are joined into one text and shown before the
                            // prerequisites message.
                            ClsException.TipoMessaggio = bVisMsgNoSuccesso == true ? ClsStrutture.enumMessaggeType.FinestraErrori : ClsStrutture.enumMessaggeType.NoInterface;
                            List<ClsErrore> listaErrori = ClsException.GetListaMessaggiErrore();
                            if (listaErrori.Count > 0)
                            {
                                String messaggi = null;
                                listaErrori.ForEach(x => { messaggi += x.Descrizione + Environment.NewLine; });
                                // Visualizzo gli errori
                                ClsException.GestException(messaggi, enumErrorType.ERRORE, "ValidaLoginBusinessFile");
                            }
                            ClsException.GestException(enumErrore.clsSecurity_ModuliBasePrerequisitiBF01_BF00, enumErrorType.INFORMAZIONE,
                                                                                                                c.GetNomeModuloFromId(ClsStrutture.enumModuli.Visualizzatore),
                                                                                                                c.GetNomeModuloFromId(ClsStrutture.enumModuli.ModuloBase),
                                                                                                                ClsFramework.Login);
                            return false;
                        }
                        // On a Windows Server system the viewer alone is not enough: the base
                        // module is required.
                        if (IsWindowsServerOS())
                        {
                            if (!c.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.ModuloBase, false))
                            {
                                if (bVisMsgNoSuccesso)
                                {
                                    ClsException.GestException(enumErrore.clsSecurity_ModuliBasePrerequisitiBF12, enumErrorType.ATTENZIONE,
                                                                                        c.GetNomeModuloFromId(ClsStrutture.enumModuli.ModuloBase));
                                }
                                return false;
                            }
                        }
                    }
                }
                bEsitoFunz = true;
            }
            catch (Exception ex)
            {
                bEsitoFunz = false;
                return bEsitoFunz;
            }
            return bEsitoFunz;
        }

        /// <summary>
        /// Delegates to clsUtilitySecurity, which decides whether the running system is a server
        /// edition.
        /// </summary>
        public static bool IsWindowsServerOS()
        {
            return clsUtilitySecurity.IsWindowsServerOS();
        }

        /// <summary>
        /// Changes a password after comparing the trimmed old password with the decrypted stored
        /// one; the new password is trimmed before encryption, so leading and trailing spaces are
        /// never stored.
        /// </summary>
        public static bool ChangePassword(string username, string oldPassword, string newPassword)
        {
            Utenti utente = Utenti.GetByPk(username);
            if (utente != null)
            {
                if (oldPassword.Trim() == ClsCrypt.GetPasswordDecrypt(username, utente.Password))
                {
                    utente.Password = ClsCrypt.GetPasswordEncrypt(username, newPassword.Trim());
                    string err = "";
                    utente.Update(ref err);
                    return true;
                }
                ClsException.GestException(enumErrore.clsSecurity_ErrCambioPasswordNonCompletata, enumErrorType.INFORMAZIONE);
            }
            else
            {
                ClsException.GestException(enumErrore.clsSecurity_ErrUtenteInesistente, enumErrorType.INFORMAZIONE);
            }
            return false;
        }

        /// <summary>
        /// Case-sensitive ordinal comparison; a null first argument throws, while a null
        /// confirmation simply returns false.
        /// </summary>
        public static bool ValidaPassword(string strPassword, string strConfermaPassword)
        {
            if (strPassword.Equals(strConfermaPassword))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Reads the company's own rights on a base table ("T") or a UII category ("C"); other
        /// object types look up an empty type code. Write wins over read, a missing row or an
        /// exception gives NEGATO, and the result then passes the viewer downgrade.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoDitta(string codiceDitta, ClsStrutture.enumTipoDiOggetto tipoTabella, long codice)
        {
            ClsStrutture.enumPermessi permesso;
            string tipoTab = string.Empty;
            try
            {
                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaTabellaDiBase)
                {
                    tipoTab = "T";
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaUII)
                {
                    tipoTab = "C";
                }

                DirittiDitta dirittiDitta = DirittiDitta.GetByPk(codiceDitta, tipoTab, codice);

                if (dirittiDitta != null)
                {
                    if (dirittiDitta.Scrittura == "S")
                    {
                        permesso = ClsStrutture.enumPermessi.SCRITTURA;
                    }
                    else if (dirittiDitta.Lettura == "S")
                    {
                        permesso = ClsStrutture.enumPermessi.LETTURA;
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.NEGATO;
                    }
                }
                else
                {
                    permesso = ClsStrutture.enumPermessi.NEGATO;
                }
            }
            catch (Exception ex)
            {
                permesso = ClsStrutture.enumPermessi.NEGATO;
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso ditta verso categorie o tabelle di base:" +
                ex.ToString(), enumErrorType.ERRORE, "GetPermessoDitta");
             }
            // Controllo sulla visibilita
            return ChekPermessoVisibilita(permesso);
        }

        /// <summary>
        /// Grants at most read: EntityDinamica returns a non-zero value when the user can reach the
        /// base table indirectly; the admin flag is computed first and passed along.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoIndirettoTabBase(string codiceDitta, string utente, int codiceTabBase)
        {
            string strQuery = string.Empty;
            ClsStrutture.enumPermessi permesso;
            try
            {
                // Imposto subito negato, non ho ancora iniziato
                permesso = ClsStrutture.enumPermessi.NEGATO;
                if(EntityDinamica.GetPermessoIndirettoTabBase(IsUtenteAmministratore
                    (utente), codiceDitta, utente, codiceTabBase) !=0)
                {
                    permesso = ClsStrutture.enumPermessi.LETTURA;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso indiretto tabella di base:" +
                ex.ToString(), enumErrorType.ERRORE, "GetPermessoIndirettoTabBase");
                permesso = ClsStrutture.enumPermessi.NEGATO;
            }

            return permesso;
        }

        /// <summary>
        /// Lowers write to read when the current user is enabled on the viewer module; other values
        /// pass unchanged. It builds a new ClsSecurity per call, which resets CC_Failed and runs
        /// the viewer license and connection check each time.
        /// </summary>
        private static ClsStrutture.enumPermessi ChekPermessoVisibilita(ClsStrutture.enumPermessi permessi)
        {
            ClsSecurity clsS = new ClsSecurity(senderStatico);
            // The viewer check bypasses the temporary check file in IsUtenteAbilitatoModulo, so it
            // always goes through the license and connection tables.
            if (clsS.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Visualizzatore, false))
            {
                // Con il modulo visualizzatore la scrittura viene ridotta a lettura
                if (permessi == ClsStrutture.enumPermessi.SCRITTURA) return ClsStrutture.enumPermessi.LETTURA;
            }
            return permessi;
        }

        /// <summary>
        /// True when the group rights query returns any row for this user, company and category
        /// ("C") code.
        /// </summary>
        public static bool PermessoCopiaFile(string utente, string codiceDitta, int codice)
        {
            DataTable lista = DirittiGruppi.GetPermessiCopiafile(utente,
                                                                   codiceDitta, "C", codice);
            if (lista.Rows.Count != 0)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Resolves the user's right on a base table, UII category or folder. Company rights come
        /// first for tables and categories; folders must exist and belong to the company.
        /// Administrators then get the company right or, on folders, write; other users go through
        /// their groups' rows. Example: group write, user write on the company, company read only
        /// on the category gives LETTURA.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermesso(string utente, string codiceDitta,
            ClsStrutture.enumTipoDiOggetto tipoTabella, int codice)
        {
            ClsStrutture.enumPermessi permesso = ClsStrutture.enumPermessi.NEGATO;
            string codiciGruppi = string.Empty;
            ClsStrutture.enumPermessi permessoDitta = ClsStrutture.enumPermessi.NEGATO;
            ClsStrutture.enumPermessi permessoIndiretto;
            ClsStrutture.enumPermessi permessoUtenteDitta;

            try
            {
                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaTabellaDiBase ||
                  tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaUII)
                {
                    permessoDitta = GetPermessoDitta(codiceDitta, tipoTabella, codice);
                    // When the company itself has no right, tables fall back to the indirect
                    // permission and categories are denied; the admin and group steps are not
                    // reached.
                    if (permessoDitta == ClsStrutture.enumPermessi.NEGATO)
                    {
                        if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaTabellaDiBase)
                        {
                            permessoIndiretto = GetPermessoIndirettoTabBase(codiceDitta, utente, codice);
                        }
                        else
                            permessoIndiretto = ClsStrutture.enumPermessi.NEGATO;

                        return ChekPermessoVisibilita(permessoIndiretto);
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.CategoriaFascicolo)
                {
                    Fascicoli_Testa fascicoli = Fascicoli_Testa.GetByPk(codice);
                    if (fascicoli == null)
                    {
                        permesso = ClsStrutture.enumPermessi.NEGATO;
                        return permesso;
                    }
                    if (fascicoli.CodiceDitta != codiceDitta)
                    {
                        permesso = ClsStrutture.enumPermessi.NEGATO;
                        return permesso;
                    }
                }

                // Administrators skip group rights: tables and categories take exactly the company
                // right, folders get write.
                if (IsUtenteAmministratore(utente))
                {
                    if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaTabellaDiBase ||
                  tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaUII)
                    {
                        permesso = permessoDitta;
                    }
                    else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.CategoriaFascicolo)
                    {
                        permesso = ClsStrutture.enumPermessi.SCRITTURA;
                    }
                    return ChekPermessoVisibilita(permesso);
                }
                // A non-admin user without groups is denied.
                if (!Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out codiciGruppi))
                {
                    permesso = ClsStrutture.enumPermessi.NEGATO;
                    return permesso;
                }
                // For categories, group write is capped by the user's right on the company and,
                // when that is write, by the company right on the category.
                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaUII)
                {
                    DataTable tabella1;
                    tabella1 = DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "C", codice);

                    if (tabella1.Rows.Count != 0)
                    {
                        if (tabella1.Rows[0]["Scrittura"].ToString() == "S")
                        {
                            permessoUtenteDitta = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                            if (permessoUtenteDitta == ClsStrutture.enumPermessi.SCRITTURA)
                            {
                                permesso = permessoDitta;
                            }
                            else if (permessoUtenteDitta == ClsStrutture.enumPermessi.LETTURA)
                            {
                                permesso = ClsStrutture.enumPermessi.LETTURA;
                            }
                            else if (permessoUtenteDitta == ClsStrutture.enumPermessi.CopiaFILE)
                            {
                                permesso = ClsStrutture.enumPermessi.CopiaFILE;
                            }
                            else
                            {
                                permesso = ClsStrutture.enumPermessi.NEGATO;
                            }
                        }
                        else if (tabella1.Rows[0]["CopiaFile"].ToString() == "S")
                        {
                            permesso = ClsStrutture.enumPermessi.CopiaFILE;
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.LETTURA;
                        }
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.NEGATO;
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.categoriaTabellaDiBase)
                {
                    DataTable tabella1;
                    // For base tables, group write is capped by the user-company right; a missing
                    // group row falls back to the indirect permission instead of denying.
                    tabella1 = DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "T", codice);
                    if (tabella1.Rows.Count != 0)
                    {
                        if (Convert.ToString(tabella1.Rows[0]["Scrittura"]) == "S")
                        {
                            permessoUtenteDitta = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                            if (permessoUtenteDitta == ClsStrutture.enumPermessi.SCRITTURA)
                            {
                                permesso = permessoDitta;
                            }
                            else if (permessoUtenteDitta == ClsStrutture.enumPermessi.LETTURA)
                            {
                                permesso = ClsStrutture.enumPermessi.LETTURA;
                            }
                            else
                            {
                                permesso = ClsStrutture.enumPermessi.NEGATO;
                            }
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.LETTURA;
                        }
                    }
                    else
                    {
                        permesso = GetPermessoIndirettoTabBase(codiceDitta, utente, codice);
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.CategoriaFascicolo)
                {
                    DataTable tabella1;
                    // For folders, group write becomes exactly the user's right on the company;
                    // other rows give read.
                    tabella1 = DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "F", codice);
                    if (tabella1.Rows.Count != 0)
                    {
                        if (tabella1.Rows[0]["Scrittura"].Equals("S"))
                        {
                            permesso = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.LETTURA;
                        }
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.NEGATO;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception denies, and the denial still passes through the viewer check.
                permesso = ClsStrutture.enumPermessi.NEGATO;
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso utente verso oggetti " +
                 ex.ToString(), enumErrorType.ERRORE, "GetPermesso");
            }
            return ChekPermessoVisibilita(permesso);
        }

        /// <summary>
        /// Administrators get write; users without groups are denied. Otherwise the first row
        /// returned for their groups on the company decides: Scrittura "S" gives write, any other
        /// value read, and no rows deny; when groups disagree, the row order of
        /// GetByGruppi_Permessi decides.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoUtenteVersoDitta(string utente, string codiceDitta){
            string codiciGruppi = string.Empty;
            ClsStrutture.enumPermessi permesso;
            try
            {
                if (IsUtenteAmministratore(utente))
                {
                    permesso = ClsStrutture.enumPermessi.SCRITTURA;
                    return ChekPermessoVisibilita(permesso);
                }

                if(!Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente,out codiciGruppi))
                {
                    permesso = ClsStrutture.enumPermessi.NEGATO;
                    return permesso;
                }

                DataTable dt = DirittiGruppiDitta.GetByGruppi_Permessi(codiciGruppi,codiceDitta);
                if (dt.Rows.Count != 0)
                {
                    {
                        if (dt.Rows[0]["Scrittura"].Equals("S"))
                        {
                            permesso = ClsStrutture.enumPermessi.SCRITTURA;
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.LETTURA;
                        }
                    }
                }
                else
                {
                    permesso = ClsStrutture.enumPermessi.NEGATO;
                }
                return ChekPermessoVisibilita(permesso);
           }
           catch (Exception ex)
           {
               permesso = ClsStrutture.enumPermessi.NEGATO;
               ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso utente verso ditta:" +
                ex.ToString(), enumErrorType.ERRORE, "GetPermessoUtenteVersoDitta");
               return permesso;
           }
        }

        /// <summary>
        /// True only if the user exists, has groups and the first group returned by
        /// Gruppi_Anagrafe.GetBy_Gruppi carries flagAmministratore "S"; later groups are not looked
        /// at. An unknown user also triggers the missing-user message from EsistenzaUtente.
        /// </summary>
        public static bool IsUtenteAmministratore(string loginUtente)
        {
            string codiciGruppi;
            bool isAmm = false;
            try
            {
                if (!EsistenzaUtente(loginUtente))
                {
                    return isAmm;
                }

                if(!Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(loginUtente,out codiciGruppi))
                {
                    return isAmm;
                }

                Gruppi_Anagrafe_Collection collezioneGruppi = new Gruppi_Anagrafe_Collection();
                collezioneGruppi = Gruppi_Anagrafe.GetBy_Gruppi(codiciGruppi);
                if (collezioneGruppi.Count() > 0)
                {
                    if (collezioneGruppi[0].flagAmministratore.Equals("S"))
                    {
                        isAmm = true;
                    }
                    else
                    {
                        isAmm = false;
                    }
                }
                else
                {
                    return isAmm;
                }
                return isAmm;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteAmministratore");
                return isAmm;
            }
        }

        /// <summary>
        /// Besides answering, shows the missing-user error with the program title when the login is
        /// unknown; exceptions are reported and count as not existing.
        /// </summary>
        static private bool EsistenzaUtente(string loginUtente)
        {
            bool esiste = false;
            try
            {
                Utenti utente = Utenti.GetByPk(loginUtente);
                if (utente == null)
                {
                    ClsException.GestException(enumErrore.clsSecurity_ErrUtenteInesistenteInProgramma,
                                            enumErrorType.ERRORE, ClsFramework.gtitoloProgramma);
                }
                else
                {
                    esiste = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica esistenza utente:" + ex.ToString(),
                                enumErrorType.ERRORE, "EsistenzaUtente");
            }
            return esiste;
        }

        /// <summary>
        /// License-only check for the given module, without bundle substitution and without looking
        /// at per-user activations or connections.
        /// </summary>
        public bool IsModuloPresenteSuLic(ClsStrutture.enumModuli IdModulo)
        {
            bool bCheckBoundle = false;
            return IsModuloPresenteSuLic(IdModulo, bCheckBoundle);
        }

        /// <summary>
        /// Resolves the module code through the registry, then looks for it among the purchased
        /// modules. With bCheckBoundle true, GestConsFE also covers ModuloBase,
        /// FatturaElettronicaActive, Business and FirmaDigitale, and GestioneFEBundle covers the
        /// first three.
        /// </summary>
        public bool IsModuloPresenteSuLic(ClsStrutture.enumModuli IdModulo, bool bCheckBoundle)
        {
            try
            {
                string nomeModulo = GetNomeModuloFromId(IdModulo);
                // An id missing from the registry gives an attention message and false.
                if (nomeModulo.Equals(string.Empty))
                {
                    ClsException.GestException(enumErrore.clsSecurity_ModuloNonPresente, enumErrorType.ATTENZIONE);
                    return false;
                }
                // Controllo standard se il cliente possiede i moduli
                if (infoLicenza != null && infoLicenza.ModuliAcquistati != null)
                {
                    for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                    {
                        if (nomeModulo == infoLicenza.ModuliAcquistati[i].CodModulo)
                        {
                            return true;
                        }
                    }
                }
                // Controllo particolare in caso di bundle
                // Verifico inizialmente se è uno tra i moduli Bundle
                if (bCheckBoundle)
                {
                    string nomeModulo94 = GetNomeModuloFromId(ClsStrutture.enumModuli.GestConsFE);
                    if (IdModulo == ClsStrutture.enumModuli.ModuloBase || IdModulo == ClsStrutture.enumModuli.FatturaElettronicaActive
                        || IdModulo == ClsStrutture.enumModuli.Business || IdModulo == ClsStrutture.enumModuli.FirmaDigitale)
                    {
                        for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                        {
                            if (nomeModulo94 == infoLicenza.ModuliAcquistati[i].CodModulo)
                            {
                                return true;
                            }
                        }
                    }
                    string nomeModulo96 = GetNomeModuloFromId(ClsStrutture.enumModuli.GestioneFEBundle);
                    if (IdModulo == ClsStrutture.enumModuli.ModuloBase || IdModulo == ClsStrutture.enumModuli.FatturaElettronicaActive
                        || IdModulo == ClsStrutture.enumModuli.Business)
                    {
                        for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                        {
                            if (nomeModulo96 == infoLicenza.ModuliAcquistati[i].CodModulo)
                            {
                                return true;
                            }
                        }
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsModuloPresenteSuLic");
            }
            return false;
        }

        /// <summary>
        /// Exact, case-sensitive code match against a freshly built registry; unknown codes give
        /// Nessuno, which callers treat as invalid.
        /// </summary>
        public ClsStrutture.enumModuli GetIdFromNomeModulo(string nomeModulo)
        {
            ClsAnagModulo modulo = CaricaAnagraficaModuli().Find(m => m.CodModulo.Equals(nomeModulo));
            if (modulo != null)
            {
                return modulo.IdModulo;
            }
            return ClsStrutture.enumModuli.Nessuno;
        }

        /// <summary>
        /// Static version of GetIdFromNomeModulo for static callers such as
        /// InsertConnessioneAttiva.
        /// </summary>
        public static ClsStrutture.enumModuli GetIdModuloLicenza(string nomeModulo)
        {
            ClsAnagModulo modulo = CaricaAnagraficaModuli().Find(m => m.CodModulo.Equals(nomeModulo));
            if (modulo != null)
            {
                return modulo.IdModulo;
            }
            return ClsStrutture.enumModuli.Nessuno;
        }

        /// <summary>
        /// Returns the registry description for a code, or "" when the code is unknown.
        /// </summary>
        public string GetDescrizioneFromNomeModulo(string nomeModulo)
        {
            ClsAnagModulo modulo = CaricaAnagraficaModuli().Find(m => m.CodModulo.Equals(nomeModulo));
            if (modulo != null)
            {
                return modulo.Descrizione;
            }
            return "";
        }

        /// <summary>
        /// Returns the code of the first registry entry with this id, or "" for an unknown id;
        /// several callers test for "" to reject the id.
        /// </summary>
        public string GetNomeModuloFromId(ClsStrutture.enumModuli IdModulo)
        {
            for (int i = 0; i < gAnagModuli.Count; i++)
            {
                if (gAnagModuli[i].IdModulo == IdModulo)
                {
                    return gAnagModuli[i].CodModulo;
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// Same search as GetNomeModuloFromId, returning the description instead of the code.
        /// </summary>
        public string GetDescrizioneModuloFromId(ClsStrutture.enumModuli IdModulo)
        {
            for (int i = 0; i < gAnagModuli.Count; i++)
            {
                if (gAnagModuli[i].IdModulo == IdModulo)
                {
                    return gAnagModuli[i].Descrizione;
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// On an exception the exception text is returned, and CC_Init and CC_Delete then use that
        /// text as the machine name in connection rows.
        /// </summary>
        public string GetNomeMacchina()
        {
            try
            {
                return Environment.MachineName;
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }

        /// <summary>
        /// First IPv4 address of this host; when there is none, FirstOrDefault returns null,
        /// ToString throws and the exception text is returned instead of an address.
        /// </summary>
        public string GetIPAddress()
        {
            try
            {
                return Dns.GetHostEntry(Dns.GetHostName()).AddressList
                          .FirstOrDefault(ip => ip.AddressFamily == AddressFamily.InterNetwork).ToString();
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }

        /// <summary>
        /// Reads the volume serial number of drive C through WMI; on failure returns "" and leaves
        /// the reason in DescrizioneErrore.
        /// </summary>
        public string GetHardwareId()
        {
            string drive = "C";
            string serialeVolume = string.Empty;
            try
            {
                ClsStrutture.enumMessaggeType tipoMessaggio = ClsException.TipoMessaggio;
                ManagementObject disco = new ManagementObject("win32_logicaldisk.deviceid=\"" + drive + ":\"");
                disco.Get();
                serialeVolume = disco["VolumeSerialNumber"].ToString();
                ClsException.TipoMessaggio = tipoMessaggio;
                DescrizioneErrore = string.Empty;
                return serialeVolume;
            }
            catch (Exception ex)
            {
                DescrizioneErrore = "Si è verificata la seguente eccezione nella routine di ottenimento HardwareId: " + ex.ToString();
                return serialeVolume;
            }
        }

        public static string GetProcessOwner(int processId)
        {
            using (ManagementObjectSearcher searcher = new ManagementObjectSearcher(string.Format("Select * from Win32_Process Where ProcessId = {0}", processId)))
            {
                using (ManagementObjectCollection processi = searcher.Get())
                {
                    foreach (ManagementObject processo in processi)
                    {
                        string[] proprietario = new string[] { string.Empty, string.Empty };
                        if (Convert.ToInt32(processo.InvokeMethod("GetOwner", proprietario)) == 0)
                        {
                            return proprietario[1] + "\\" + proprietario[0];
                        }
                    }
                }
            }
            return null;
        }

        public long DriveSerialNumber(string Drive)
        {
            return 0L;
        }

        /// <summary>
        /// Overload passing true for the bundle flag.
        /// </summary>
        public int GetNumUtentiAcquistatiModulo(string nomeModulo)
        {
            return GetNumUtentiAcquistatiModulo(nomeModulo, true);
        }

        /// <summary>
        /// Returns the purchased seat count for a module code, for example 5 for a license entry
        /// "BF01(5)", or 0 when the code is not in the license.
        /// </summary>
        public int GetNumUtentiAcquistatiModulo(string nomeModulo, bool bChekBoundle)
        {
            int numUtenti = 0;
            if (infoLicenza == null)
            {
                LeggiLicenzaDaDB();
            }
            if (infoLicenza != null)
            {
                for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                {
                    if (!infoLicenza.ModuliAcquistati[i].CodModulo.Equals(string.Empty)
                        && infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo)
                    {
                        numUtenti = infoLicenza.ModuliAcquistati[i].NumUtenti;
                        break;
                    }
                }
            }
            return numUtenti;
        }

        /// <summary>
        /// Returns the seat count of the first purchased entry matching whichever bundle code is
        /// enabled by its flag, or 0 when neither matches.
        /// </summary>
        private static int GetUtenti94_96(string nomeModulo94, string nomeModulo96, bool bModulo94, bool bModulo96)
        {
            for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
            {
                if (!infoLicenza.ModuliAcquistati[i].CodModulo.Equals(string.Empty))
                {
                    if (bModulo94 && infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo94)
                    {
                        return infoLicenza.ModuliAcquistati[i].NumUtenti;
                    }
                    if (bModulo96 && infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo96)
                    {
                        return infoLicenza.ModuliAcquistati[i].NumUtenti;
                    }
                }
            }
            return 0;
        }

        /// <summary>
        /// Counts web users through Utenti.GetNumUtentiWeb.
        /// </summary>
        public int GetNumUtentiAttiviModuloWeb()
        {
            return Utenti.GetNumUtentiWeb();
        }

        /// <summary>
        /// Counts activation rows for license 1 and this module, that is, users the module is
        /// assigned to, not live connections.
        /// </summary>
        public int GetNumUtentiAttiviModulo(string nomeModulo)
        {
            int numUtenti = 0;
            KEY_ModuliAttivati_Collection moduliAttivati = KEY_ModuliAttivati.GetById_NomeModulo(1, nomeModulo);
            if (moduliAttivati != null)
            {
                numUtenti = moduliAttivati.Count;
            }
            return numUtenti;
        }

        /// <summary>
        /// Marks the temporary check as off and deletes the file, so an expired or unreadable check
        /// file is not evaluated again.
        /// </summary>
        private void setControllatoDisabilitato(string _path)
        {
            ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
            File.Delete(_path);
        }

        /// <summary>
        /// Reads bfckIni.ini in the application folder, which holds an encrypted date. A date of
        /// today or tomorrow sets the check to enabled, and IsUtenteAbilitatoModulo then grants
        /// every module except the viewer without license checks. A missing file or any exception
        /// sets it to disabled.
        /// </summary>
        private void ReadFileTmpChek()
        {
            try
            {
                string pathFile = Path.Combine(ClsSecurityDB.PATH_APPLICAZIONE, "bfckIni.ini");
                if (!File.Exists(pathFile))
                {
                    ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
                    return;
                }
                string contenuto = File.ReadAllText(pathFile, Encoding.UTF8);
                string testoDecriptato = "";
                string err = "";
                if (!ClsEncryptionSecurity.DecryptData(contenuto, ref testoDecriptato, ref err))
                {
                    setControllatoDisabilitato(pathFile);
                }
                DateTime dataControllo;
                if (!DateTime.TryParse(testoDecriptato, out dataControllo))
                {
                    setControllatoDisabilitato(pathFile);
                    return;
                }
                // Il controllo è valido solo per la data odierna o per il giorno successivo
                if (dataControllo == DateTime.Now.Date || dataControllo == DateTime.Now.Date.AddDays(1))
                {
                    ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoAbilitato;
                    return;
                }
                setControllatoDisabilitato(pathFile);
            }
            catch (Exception)
            {
                ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
            }
        }

        /// <summary>
        /// Treats the license as expired when its major version is lower than the installed one or
        /// its date is past. Example: installed "12.3" gives 1200, license "11.0" gives 1100, so it
        /// is expired. The date must be dd/mm/yyyy; an empty date means no expiry, and any parse
        /// error counts as expired.
        /// </summary>
        public bool IsLicenzaScaduta()
        {
            string[] parti;
            bool bScaduta = false;
            try
            {
                DescrizioneErrore = string.Empty;
                string versioneInstallata = ClsFramework.Versione_StringConPunto();
                parti = versioneInstallata.Split('.');
                int versioneProgramma = Convert.ToInt32(parti[0].Trim()) * 100;
                parti = infoLicenza.VersioneProgramma.Split('.');
                int versioneLicenza = Convert.ToInt32(parti[0].Trim()) * 100;
                if (versioneLicenza < versioneProgramma)
                {
                    DescrizioneErrore = "La licenza appartiene alla versione " + infoLicenza.VersioneProgramma + " di " + ClsFramework.gtitoloProgramma
                                        + ". Non è valida per la versione " + versioneInstallata + " di " + ClsFramework.gtitoloProgramma
                                        + " installata su questa macchina.";
                    bScaduta = true;
                }
                if (!infoLicenza.DataScadenza.Equals(string.Empty))
                {
                    parti = infoLicenza.DataScadenza.Split('/');
                    // A date without exactly two slashes is expired at once, without the day
                    // comparison.
                    if (parti.Length != 3)
                    {
                        DescrizioneErrore = "Formato della data di scadenza non valido (richiesto: GG/MM/AAAA).";
                        bScaduta = true;
                        return bScaduta;
                    }
                    int giorno = Convert.ToInt32(parti[0]);
                    int mese = Convert.ToInt32(parti[1]);
                    int anno = Convert.ToInt32(parti[2]);
                    // Two-digit years are read as 2000 plus the value, so "31/12/25" becomes
                    // 2025-12-31.
                    if (anno < 1000)
                    {
                        anno = 2000 + anno;
                    }
                    // Builds a year-month-day string so Convert.ToDateTime reads day and month in
                    // a fixed order; times are left out, so the license stays valid through the
                    // whole expiry day.
                    string dataScadenza = anno.ToString() + "-" + (mese < 10 ? "0" : "") + mese.ToString() + "-" + (giorno < 10 ? "0" : "") + giorno.ToString();

                    DateTime oggi = DateTime.Now;
                    int annoOggi = oggi.Year;
                    if (annoOggi < 1000)
                    {
                        annoOggi = 2000 + annoOggi;
                    }
                    string dataOggi = annoOggi.ToString() + "-" + (oggi.Month < 10 ? "0" : "") + oggi.Month.ToString() + "-" + (oggi.Day < 10 ? "0" : "") + oggi.Day.ToString();

                    if (Convert.ToDateTime(dataScadenza) < Convert.ToDateTime(dataOggi))
                    {
                        DescrizioneErrore = "La licenza è scaduta il " + infoLicenza.DataScadenza;
                        bScaduta = true;
                    }
                }
                return bScaduta;
            }
            catch (Exception ex)
            {
                bScaduta = true;
                DescrizioneErrore = ex.ToString();
            }
            return bScaduta;
        }

        /// <summary>
        /// Replaces the stored license with infoLicenza by queuing commands that run in a single
        /// ExecuteTransaction call at the end. It widens the check-code column, deletes the old
        /// license and purchased modules, inserts the new ones with Id 1, removes activations for
        /// modules no longer licensed and reassigns base modules to administrators.
        /// </summary>
        public bool ScriviLicenzaSuDB()
        {
            try
            {
                TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();
                // Widens CODICECONTROLLO to 64 characters when it is shorter, before the new
                // license row is inserted.
                string strAllargaCodiceControllo = " IF (SELECT  top 1 CAST(  syscolumns.length As int) FROM  sysobjects JOIN syscolumns \tON sysobjects.id = syscolumns.id   JOIN systypes   ON syscolumns.xtype = systypes.xtype     WHERE sysobjects.name='KEY_DATILICENZA'  and \t syscolumns.name='CODICECONTROLLO' ) < 64 ALTER TABLE [dbo].[KEY_DATILICENZA] ALTER COLUMN [CODICECONTROLLO] [varchar] (64)   NOT NULL";
                comandi.AddCommand(strAllargaCodiceControllo);

                KEY_DatiLicenza_Collection licenzeEsistenti = KEY_DatiLicenza.GetAllCollection();
                if (licenzeEsistenti != null && licenzeEsistenti.Count > 0)
                {
                    // Only the first existing license row is deleted; the new row reuses Id 1.
                    comandi.AddCommand(licenzeEsistenti[0].GetDeleteCommand());
                }
                foreach (KEY_ModuliAcquistati moduloAcquistato in KEY_ModuliAcquistati.GetAllCollection())
                {
                    comandi.AddCommand(moduloAcquistato.GetDeleteCommand());
                }

                KEY_DatiLicenza nuovaLicenza = new KEY_DatiLicenza
                {
                    CodiceControllo = infoLicenza.CodiceControllo,
                    ComuneCliente = infoLicenza.ComuneCliente,
                    ComuneRivenditore = infoLicenza.ComuneRivenditore,
                    DataScadenza = infoLicenza.DataScadenza,
                    PartIvaCliente = infoLicenza.PivaCliente,
                    PartIvaRivenditore = infoLicenza.PivaRivenditore,
                    ProvCliente = infoLicenza.ProvCliente,
                    ProvRivenditore = infoLicenza.ProvRivenditore,
                    RagSocCliente = infoLicenza.RagSocCliente,
                    RagSocRivenditore = infoLicenza.RagSocRivenditore,
                    VersioneProgramma = infoLicenza.VersioneProgramma,
                    Id = 1,
                    Codice = infoLicenza.Codice
                };
                comandi.AddCommand(nuovaLicenza.GetInsertCommand());

                foreach (ClsDatiModulo modulo in infoLicenza.ModuliAcquistati)
                {
                    KEY_ModuliAcquistati nuovoModulo = new KEY_ModuliAcquistati
                    {
                        NomeModulo = modulo.CodModulo,
                        UtentiAcquistati = modulo.NumUtenti,
                        Id = 1
                    };
                    comandi.AddCommand(nuovoModulo.GetInsertCommand());
                }

                // Elimino le attivazioni dei moduli non più presenti in licenza
                foreach (KEY_ModuliAttivati moduloAttivato in KEY_ModuliAttivati.GetAllCollection())
                {
                    // Activations are matched to licensed modules case-insensitively, so "bf01" in
                    // the activation table counts as licensed for "BF01".
                    if (infoLicenza.ModuliAcquistati.FindAll(x => x.CodModulo.ToLower() == moduloAttivato.NomeModulo.ToLower()).Count == 0)
                    {
                        KEY_ModuliAttivati daEliminare = new KEY_ModuliAttivati
                        {
                            NomeModulo = moduloAttivato.NomeModulo,
                            Id = moduloAttivato.Id,
                            Login = moduloAttivato.Login
                        };
                        comandi.AddCommand(daEliminare.GetDeleteCommand());
                    }
                }

                // Attivo i moduli base per gli utenti amministratori
                bool bVisualizzatore = false;
                bool bModuloBase = false;
                bool bModulo94 = false;
                bool bModulo96 = false;
                bool bDaRiattivare = false;
                string nomeModuloDaAttivare = null;
                // For every user belonging to a group flagged as administrator, the licensed
                // modules are scanned for viewer, base and the two bundle modules.
                using (ClsSecurity sec = new ClsSecurity(this))
                {
                    foreach (Utenti utente in Utenti.GetAllCollection())
                    {
                        foreach (Gruppi_Anagrafe gruppo in Gruppi_Anagrafe.GetAllCollection())
                        {
                            if (gruppo.flagAmministratore == "S" && Gruppi_AssociazioneUtenti.GetByPk(gruppo.CodGruppo, utente.Login) != null)
                            {
                                foreach (ClsDatiModulo modulo in infoLicenza.ModuliAcquistati)
                                {
                                    string codModulo = modulo.CodModulo;
                                    if (sec.GetIdFromNomeModulo(codModulo) == ClsStrutture.enumModuli.Visualizzatore)
                                    {
                                        bVisualizzatore = true;
                                        nomeModuloDaAttivare = codModulo;
                                        bDaRiattivare = true;
                                    }
                                    if (sec.GetIdFromNomeModulo(codModulo) == ClsStrutture.enumModuli.ModuloBase)
                                    {
                                        bVisualizzatore = false;
                                        bModuloBase = true;
                                        nomeModuloDaAttivare = codModulo;
                                        bDaRiattivare = true;
                                    }
                                    if (sec.GetIdFromNomeModulo(codModulo) == ClsStrutture.enumModuli.GestConsFE)
                                    {
                                        bModulo94 = true;
                                        nomeModuloDaAttivare = codModulo;
                                        bDaRiattivare = true;
                                    }
                                    if (sec.GetIdFromNomeModulo(codModulo) == ClsStrutture.enumModuli.GestioneFEBundle)
                                    {
                                        bModulo96 = true;
                                        nomeModuloDaAttivare = codModulo;
                                        bDaRiattivare = true;
                                    }
                                    // A delete of the admin's activation is queued for each
                                    // matching module; then one insert follows for the module
                                    // matched last in license order, for example BF94 in a list
                                    // ordered BF00, BF01, BF94.
                                    if (bDaRiattivare)
                                    {
                                        KEY_ModuliAttivati attivazioneDaEliminare = new KEY_ModuliAttivati
                                        {
                                            NomeModulo = codModulo,
                                            Id = 1,
                                            Login = utente.Login,
                                            DataAttivazione = DateTime.Now
                                        };
                                        comandi.AddCommand(attivazioneDaEliminare.GetDeleteCommand());
                                        bDaRiattivare = false;
                                    }
                                }
                                if (bVisualizzatore | bModuloBase | (bModulo94 | bModulo96))
                                {
                                    KEY_ModuliAttivati nuovaAttivazione = new KEY_ModuliAttivati
                                    {
                                        NomeModulo = nomeModuloDaAttivare,
                                        Id = 1,
                                        Login = utente.Login,
                                        DataAttivazione = DateTime.Now
                                    };
                                    comandi.AddCommand(nuovaAttivazione.GetInsertCommand());
                                }
                            }
                        }
                    }
                }
                // Nothing reaches the database before this call; an exception while building
                // commands leaves the stored license unchanged.
                TnetSql.ExecuteTransaction(comandi);
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ScriviLicenzaSuDB");
            }
            return false;
        }

        /// <summary>
        /// Overload that shows error messages.
        /// </summary>
        public bool LeggiLicenzaDaDB()
        {
            return LeggiLicenzaDaDB(true);
        }

        /// <summary>
        /// Loads the license from the KEY_ tables into infoLicenza unless CodiceControllo is
        /// already set, in which case it returns true at once without rechecking expiry; clearing
        /// that field forces a reload. After loading it checks the code and then the expiry date.
        /// </summary>
        public bool LeggiLicenzaDaDB(bool bViewMessagge)
        {
            try
            {
                if (infoLicenza.CodiceControllo != "")
                {
                    return true;
                }
                KEY_DatiLicenza_Collection datiLicenza = KEY_DatiLicenza.GetAllCollection();
                // Only the first license row is used.
                if (datiLicenza != null && datiLicenza.Count > 0)
                {
                    infoLicenza.CodiceControllo = datiLicenza[0].CodiceControllo;
                    infoLicenza.ComuneCliente = datiLicenza[0].ComuneCliente;
                    infoLicenza.ComuneRivenditore = datiLicenza[0].ComuneRivenditore;
                    infoLicenza.DataScadenza = datiLicenza[0].DataScadenza;
                    infoLicenza.PivaCliente = datiLicenza[0].PartIvaCliente;
                    infoLicenza.PivaRivenditore = datiLicenza[0].PartIvaRivenditore;
                    infoLicenza.ProvCliente = datiLicenza[0].ProvCliente;
                    infoLicenza.ProvRivenditore = datiLicenza[0].ProvRivenditore;
                    infoLicenza.RagSocCliente = datiLicenza[0].RagSocCliente;
                    infoLicenza.RagSocRivenditore = datiLicenza[0].RagSocRivenditore;
                    infoLicenza.VersioneProgramma = datiLicenza[0].VersioneProgramma;
                    infoLicenza.Codice = datiLicenza[0].Codice;
                }
                else
                {
                    if (bViewMessagge)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_ErrDatiLicenzaMancantiDataBase, enumErrorType.ERRORE);
                    }
                    return false;
                }

                KEY_ModuliAcquistati_Collection moduliAcquistati = KEY_ModuliAcquistati.GetAllCollection();
                // A null module list resets the license to empty; an empty list is accepted and
                // gives a license with no modules.
                if (moduliAcquistati == null)
                {
                    if (bViewMessagge)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_ErrDatiModuliNonPresenti, enumErrorType.ERRORE);
                    }
                    infoLicenza = ResetDatiLicenza();
                    return false;
                }
                infoLicenza.ModuliAcquistati = new List<ClsDatiModulo>();
                foreach (KEY_ModuliAcquistati modulo in moduliAcquistati)
                {
                    ClsDatiModulo datiModulo = new ClsDatiModulo
                    {
                        CodModulo = modulo.NomeModulo,
                        NumUtenti = Convert.ToInt32(modulo.UtentiAcquistati)
                    };
                    infoLicenza.ModuliAcquistati.Add(datiModulo);
                }

                // A stored license whose recomputed code differs is refused, so edits made
                // straight in the tables invalidate it.
                if (!IsLicenzaValida())
                {
                    if (bViewMessagge)
                    {
                        ClsException.GestException(enumErrore.clsSecurity_ErrDatiLicenzaNonCorretti, enumErrorType.ERRORE);
                    }
                    return false;
                }
                if (IsLicenzaScaduta())
                {
                    if (bViewMessagge)
                    {
                        // An empty expiry date cannot expire by date, so expiry here came from the
                        // version check and is reported as incorrect data rather than as an
                        // expired license.
                        if (string.IsNullOrEmpty(infoLicenza.DataScadenza))
                        {
                            ClsException.GestException(enumErrore.clsSecurity_ErrDatiLicenzaNonCorretti, enumErrorType.ERRORE);
                        }
                        else
                        {
                            ClsException.GestException(enumErrore.clsSecurity_ErrLicenzaScaduta, enumErrorType.ERRORE);
                        }
                    }
                    return false;
                }
                return true;
            }
            catch
            {
                // Any exception resets the shared license to empty, so the next call reads the
                // tables again.
                infoLicenza = ResetDatiLicenza();
                return false;
            }
        }

        /// <summary>
        /// Valid when the code recomputed from the current fields equals the stored CodiceControllo
        /// exactly.
        /// </summary>
        public bool IsLicenzaValida()
        {
            string codiceControllo = string.Empty;
            if (CalcolaCodiceControlloDaLic().Equals(infoLicenza.CodiceControllo))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Upper-cases the MD5 digit string of the key string; the result is only digits, so case
        /// does not affect it.
        /// </summary>
        private string CalcolaCodiceControlloDaLic()
        {
            string stringaChiave = string.Empty;
            try
            {
                stringaChiave = CreaStringaChiave();
                return MD5(stringaChiave).ToUpper();
            }
            catch (Exception ex)
            {
                ClsException.GestException("Errore su CalcolaCodiceControlloDaLic: " + ex.ToString(), enumErrorType.ERRORE, "CalcolaCodiceControlloDaLic");
                return string.Empty;
            }
        }

        /// <summary>
        /// Builds the hash input: C_Hash1, customer name, VAT number, town and province, C_Hash2,
        /// the reseller's four fields, C_Hash3, version, module list, expiry, then the client code
        /// without a trailing separator. Fields are upper-cased, so the case used in the license
        /// file does not change the code; changing the order breaks every existing license.
        /// </summary>
        private string CreaStringaChiave()
        {
            try
            {
                string chiave;
                string listaModuli = CreaListaModuliDaElenco();
                chiave = C_Hash1 + infoLicenza.RagSocCliente.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.PivaCliente.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.ComuneCliente.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.ProvCliente.ToUpper() + C_Separatore;
                chiave += C_Hash2;
                chiave = chiave + infoLicenza.RagSocRivenditore.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.PivaRivenditore.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.ComuneRivenditore.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.ProvRivenditore.ToUpper() + C_Separatore;
                chiave += C_Hash3;
                chiave = chiave + infoLicenza.VersioneProgramma.ToUpper() + C_Separatore;
                chiave = chiave + listaModuli.ToUpper() + C_Separatore;
                chiave = chiave + infoLicenza.DataScadenza.ToUpper() + C_Separatore;
                if (!string.IsNullOrEmpty(infoLicenza.Codice))
                {
                    chiave += infoLicenza.Codice.ToUpper();
                }
                return chiave;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CreaStringaChiave");
                return "";
            }
        }

        /// <summary>
        /// Joins the purchased modules in code order as "CODE(seats)" with dashes, for example
        /// "BF01(5)-BF03(2)"; sorting makes the code independent of the order modules were stored
        /// or listed.
        /// </summary>
        private string CreaListaModuliDaElenco()
        {
            string listaModuli = string.Empty;
            try
            {
                foreach (ClsDatiModulo modulo in OrdinaListaModuli(infoLicenza.ModuliAcquistati))
                {
                    if (!modulo.CodModulo.Equals(string.Empty))
                    {
                        listaModuli += modulo.CodModulo;
                        listaModuli = listaModuli + "(" + modulo.NumUtenti.ToString() + ")";
                        listaModuli += C_SeparatoreModuli;
                    }
                }
                // Removes the dash after the last entry; with no modules the list is "".
                listaModuli = listaModuli.TrimEnd('-');
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CreaListaModuliDaElenco");
            }
            return listaModuli;
        }

        /// <summary>
        /// Parses a LIM value such as "BF03(2)-BF01(5)" into modules sorted by code, giving
        /// [BF01/5, BF03/2]. Entries without "(" get 0 seats; empty entries are skipped. An unknown
        /// code or a non-numeric seat count returns null, which makes LeggiLicenzaDaFile fail.
        /// </summary>
        private List<ClsDatiModulo> CreaListaModuliDaStringa(string testo)
        {
            List<ClsDatiModulo> listaModuli = new List<ClsDatiModulo>();
            try
            {
                string[] elementi = testo.Split('-');
                for (int i = 0; i < elementi.Length; i++)
                {
                    ClsDatiModulo modulo = new ClsDatiModulo();
                    string elemento = elementi[i];
                    int indice = elemento.IndexOf('(');
                    // A "(" at position 0 is not taken as a seat count, so "(3)" becomes a code
                    // "(3)" and then fails the registry check.
                    if (indice > 0)
                    {
                        modulo.NumUtenti = 0;
                        modulo.CodModulo = elemento.Substring(0, indice);
                        elemento = elemento.Substring(indice + 1);
                        indice = elemento.IndexOf(')');
                        if (indice > 0)
                        {
                            elemento = elemento.Substring(0, indice);
                            modulo.NumUtenti = Convert.ToInt32(elemento);
                        }
                    }
                    else
                    {
                        modulo.NumUtenti = 0;
                        modulo.CodModulo = elemento;
                    }
                    if (modulo.CodModulo != "")
                    {
                        if (GetIdFromNomeModulo(modulo.CodModulo) == ClsStrutture.enumModuli.Nessuno)
                        {
                            ClsException.GestException(enumErrore.clsSecurity_ErrCodiceModuloNonCorretto, enumErrorType.ERRORE);
                            return null;
                        }
                        listaModuli.Add(modulo);
                    }
                }
                listaModuli = OrdinaListaModuli(listaModuli);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CreaListaModuliDaStringa");
                return null;
            }
            return listaModuli;
        }

        /// <summary>
        /// Selection sort by code using the default string comparer: repeatedly takes the smallest
        /// code, moves it to the new list and removes it from the input. The input list is then
        /// refilled in sorted order, so both lists end up sorted. Duplicate codes are kept; a null
        /// input gives an empty list.
        /// </summary>
        private List<ClsDatiModulo> OrdinaListaModuli(List<ClsDatiModulo> ListaModuli)
        {
            try
            {
                List<ClsDatiModulo> listaOrdinata = new List<ClsDatiModulo>();
                if (ListaModuli != null)
                {
                    while (ListaModuli.Count != 0)
                    {
                        string minCodModulo = ListaModuli.Min(m => m.CodModulo);
                        ClsDatiModulo modulo = ListaModuli.Find(m => m.CodModulo == minCodModulo);
                        listaOrdinata.Add(modulo);
                        ListaModuli.Remove(modulo);
                    }
                }
                foreach (ClsDatiModulo modulo in listaOrdinata)
                {
                    ListaModuli.Add(modulo);
                }
                return listaOrdinata;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "OrdinaListaModuli");
                return null;
            }
        }

        /// <summary>
        /// Returns the decimal value of each hash byte with no padding or separator, for example
        /// bytes 0A and FF give "10255"; this is the form the CHECK value of a license must have,
        /// and it differs from the hex output of CreateMD5.
        /// </summary>
        public string MD5(string sMessage)
        {
            string risultato = string.Empty;
            try
            {
                MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
                byte[] dati = new UTF8Encoding().GetBytes(sMessage);
                byte[] hash = md5.ComputeHash(dati);
                for (int i = 0; i < hash.Length; i++)
                {
                    risultato += hash[i].ToString();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "MD5");
            }
            return risultato;
        }

        /// <summary>
        /// Reads "KEY:value" lines into the shared infoLicenza, then requires valid module codes, a
        /// matching check code, no expiry and a client code equal to the one already stored.
        /// Unknown keys are ignored, and fields absent from the file keep their previous values;
        /// the fields stay in infoLicenza even when validation fails.
        /// </summary>
        public bool LeggiLicenzaDaFile(string path)
        {
            string riga, chiave, valore;
            string[] parti;
            string listaModuli = string.Empty;
            try
            {
                using (StreamReader reader = new StreamReader(path))
                {
                    while ((riga = reader.ReadLine()) != null)
                    {
                        riga = riga.Trim();
                        // Only the text between the first and second colon is kept, so "COR:A:B"
                        // stores "A" and a line without a colon stores "".
                        parti = riga.Split(':');
                        chiave = parti[0].ToUpper();
                        if (parti.Length > 1)
                        {
                            valore = parti[1];
                        }
                        else
                        {
                            valore = "";
                        }
                        switch (chiave)
                        {
                            case "RSC":
                                infoLicenza.RagSocCliente = valore;
                                break;
                            case "PIC":
                                infoLicenza.PivaCliente = valore;
                                break;
                            case "COC":
                                infoLicenza.ComuneCliente = valore;
                                break;
                            case "PRC":
                                infoLicenza.ProvCliente = valore;
                                break;
                            case "RSR":
                                infoLicenza.RagSocRivenditore = valore;
                                break;
                            case "PIR":
                                infoLicenza.PivaRivenditore = valore;
                                break;
                            case "COR":
                                infoLicenza.ComuneRivenditore = valore;
                                break;
                            case "PRR":
                                infoLicenza.ProvRivenditore = valore;
                                break;
                            case "VEP":
                                infoLicenza.VersioneProgramma = valore;
                                break;
                            case "LIM":
                                // Module list and check code are upper-cased when read, matching
                                // the upper-cased values used in the check computation.
                                listaModuli = valore.ToUpper();
                                break;
                            case "DAS":
                                infoLicenza.DataScadenza = valore;
                                break;
                            case "CHECK":
                                infoLicenza.CodiceControllo = valore.ToUpper();
                                break;
                            case "KEYCLI":
                                infoLicenza.Codice = valore;
                                break;
                        }
                    }
                }
                infoLicenza.ModuliAcquistati = CreaListaModuliDaStringa(listaModuli);
                if (infoLicenza.ModuliAcquistati == null)
                {
                    return false;
                }
                if (!IsLicenzaValida())
                {
                    ClsException.GestException(enumErrore.clsSecurity_ErrDatiLicenzaNonCorretti, enumErrorType.INFORMAZIONE);
                    return false;
                }
                if (IsLicenzaScaduta())
                {
                    ClsException.GestException(DescrizioneErrore, enumErrorType.INFORMAZIONE, "LeggiLicenzaDaFile");
                    return false;
                }
                // Il codice cliente della nuova licenza deve coincidere con quello già registrato
                KEY_DatiLicenza_Collection licenzeEsistenti = KEY_DatiLicenza.GetAllCollection();
                // The client code is compared trimmed and case-insensitively, and only when the
                // database already has a non-empty one; a first installation accepts any code.
                if (licenzeEsistenti != null && licenzeEsistenti.Count > 0
                    && licenzeEsistenti[0].Codice != null
                    && licenzeEsistenti[0].Codice.Trim() != string.Empty
                    && licenzeEsistenti[0].Codice.Trim().ToLower() != infoLicenza.Codice.Trim().ToLower())
                {
                    ClsException.GestException(enumErrore.clsSecurity_ErrDatiLicenzaNonCorrettiCodiceCliente, enumErrorType.ERRORE);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LeggiLicenzaDaFile");
                return false;
            }
        }

        /// <summary>
        /// Runs the SQL update scripts through ClsUtility; false comes with the script error or
        /// exception text in err.
        /// </summary>
        public static bool AggiornaDatabaseFix(out string err)
        {
            err = null;
            try
            {
                using (ClsUtility utility = new ClsUtility())
                {
                    if (!utility.EseguiScriptSQL(out err))
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// When VerificaDtUltimoPostInfo says a post is due, sends license data, versions and the
        /// live-user flag to the update service with a 2000 ms timeout. The last-post date is
        /// updated in finally, so a failed send is not retried before the next due time. The final
        /// result depends only on err being empty.
        /// </summary>
        public static bool CallWebservicePostinfo(out string err)
        {
            err = null;
            try
            {
                using (ClsUtility utility = new ClsUtility())
                {
                    if (utility.VerificaDtUltimoPostInfo(out err))
                    {
                        string licenza, vBfMaster, vBfReale;
                        if (!LeggiParametriBuildLicenza(out licenza, out vBfMaster, out vBfReale, out err))
                        {
                            return false;
                        }
                        bool bBfLiveAttivo;
                        if (!VerificaBfLiveAttivo(out bBfLiveAttivo, out err))
                        {
                            return false;
                        }
                        try
                        {
                            using (AggiornamentoBF ws = new AggiornamentoBF())
                            {
                                ws.Timeout = 2000;
                                err = ws.InviaDatiVersione(licenza, vBfMaster, vBfReale, 0, "", "", "", bBfLiveAttivo);
                            }
                        }
                        catch (Exception ex)
                        {
                            err = ex.ToString();
                        }
                        finally
                        {
                            // This call overwrites err, so the value tested afterwards is the one
                            // from updating the date.
                            utility.AggiornaDtUltimoPostInfo(out err);
                        }
                    }
                    if (err?.Length > 0)
                    {
                        return false;
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Produces the license XML and the two version strings for CallWebservicePostinfo from the
        /// license reread from the database.
        /// </summary>
        private static bool LeggiParametriBuildLicenza(out string licenza, out string vBfMaster, out string vBfReale, out string err)
        {
            err = null;
            licenza = null;
            vBfMaster = null;
            vBfReale = null;
            try
            {
                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    ClsDatiLicenza datiLicenza = sec.GetdatiLicenza();
                    // Clearing CodiceControllo on the shared license defeats the cache test in
                    // LeggiLicenzaDaDB, so the following call rereads the tables.
                    datiLicenza.CodiceControllo = string.Empty;
                    sec.LeggiLicenzaDaDB();
                    if (datiLicenza != null)
                    {
                        licenza = string.Format("<DatiLicenza>\r\n<RagSocCliente>{0}</RagSocCliente>\r\n<RagSocRivenditore>{1}</RagSocRivenditore>\r\n<PartIvaCliente>{2}</PartIvaCliente>\r\n<PartIvaRivenditore>{3}</PartIvaRivenditore>\r\n<DataScadenza>{4}</DataScadenza>\r\n<Codice>{5}</Codice></DatiLicenza>",
                                                datiLicenza.RagSocCliente, datiLicenza.RagSocRivenditore, datiLicenza.PivaCliente,
                                                datiLicenza.PivaRivenditore, datiLicenza.DataScadenza, datiLicenza.Codice);
                    }
                    vBfMaster = datiLicenza.VersioneProgramma;
                    // vBfMaster is the licensed version and vBfReale the version installed on this
                    // machine.
                    vBfReale = ClsFramework.VersioneConFix_StringConPunto();
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Sets isAttivo when at least one user has a Windows account and the live flag; the return
        /// value only says whether the users could be read.
        /// </summary>
        private static bool VerificaBfLiveAttivo(out bool isAttivo, out string err)
        {
            err = null;
            isAttivo = false;
            try
            {
                foreach (Utenti utente in Utenti.GetAllCollection())
                {
                    if (!string.IsNullOrEmpty(utente.WindowsUser) && utente.NN_isWinUserToBFlive)
                    {
                        isAttivo = true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Checks the current login, as passed on by the null user.
        /// </summary>
        public bool IsUtenteAbilitatoModulo(ClsStrutture.enumModuli idModulo, bool bImpegnaModuli = false)
        {
            string utenteBusiness = null;
            return IsUtenteAbilitatoModulo(idModulo, utenteBusiness, bImpegnaModuli);
        }

        /// <summary>
        /// Grants a module when the temporary check file is active (except for the viewer), when
        /// the user is directly enabled, or through a bundle: GestConsFE then GestioneFEBundle for
        /// ModuloBase, FatturaElettronicaActive and Business, and GestConsFE alone for
        /// FirmaDigitale. Each attempt runs the full check again, including connection handling.
        /// </summary>
        public bool IsUtenteAbilitatoModulo(ClsStrutture.enumModuli idModulo, string utenteBusiness, bool bImpegnaModuli)
        {
            if (idModulo != ClsStrutture.enumModuli.Visualizzatore)
            {
                // The check file is read only while the flag is still at its default, so it is
                // evaluated at most once unless something resets ClsFramework.gChkFileTmp.
                if (ClsFramework.gChkFileTmp == default(ClsFramework.chkFileTmp))
                {
                    ReadFileTmpChek();
                }
                if (ClsFramework.gChkFileTmp == ClsFramework.chkFileTmp.chkControllatoAbilitato)
                {
                    return true;
                }
            }
            bool bAbilitato = IsUtenteAbilitatoModuloB(idModulo, utenteBusiness, bImpegnaModuli);
            if (bAbilitato)
            {
                return bAbilitato;
            }
            // Verifico i moduli bundle che includono quello richiesto
            if (idModulo == ClsStrutture.enumModuli.ModuloBase || idModulo == ClsStrutture.enumModuli.FatturaElettronicaActive
                || idModulo == ClsStrutture.enumModuli.Business)
            {
                if (IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli.GestConsFE, utenteBusiness, bImpegnaModuli))
                {
                    return true;
                }
                return IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli.GestioneFEBundle, utenteBusiness, bImpegnaModuli);
            }
            if (idModulo == ClsStrutture.enumModuli.FirmaDigitale)
            {
                return IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli.GestConsFE, utenteBusiness, bImpegnaModuli);
            }
            return bAbilitato;
        }

        /// <summary>
        /// Overload that checks the current login.
        /// </summary>
        public bool IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli IdModulo, bool bImpegnaModuli)
        {
            string utenteBusiness = null;
            return IsUtenteAbilitatoModuloB(IdModulo, utenteBusiness, bImpegnaModuli);
        }

        /// <summary>
        /// Resolves the login (the current one, or the internal login mapped from a business user),
        /// requires a readable license, no date expiry and the module or a covering bundle in the
        /// license, then lets CC_Init decide on the per-user activation and the connection limit.
        /// </summary>
        public bool IsUtenteAbilitatoModuloB(ClsStrutture.enumModuli IdModulo, string utenteBusiness, bool bImpegnaModuli)
        {
            try
            {
                string nomeModulo = null;
                string loginUtente = null;
                nomeModulo = GetNomeModuloFromId(IdModulo);
                if (utenteBusiness == null)
                {
                    loginUtente = ClsFramework.Login;
                }
                else
                {
                    BUS_Utenti utenteB = BUS_Utenti.GetByUtenteGestionale(utenteBusiness);
                    if (utenteB != null)
                        loginUtente = utenteB.UtenteBed;
                    else
                        return false;
                }

                if (nomeModulo.Equals(string.Empty))
                {
                    ClsException.GestException("Id Modulo non valido.", enumErrorType.ERRORE, "IsUtenteAbilitatoModuloB");
                    return false;
                }
                if (!LeggiLicenzaDaDB())
                {
                    ClsException.GestException("Errore lettura dati licenza ", enumErrorType.ERRORE, "IsUtenteAbilitatoModuloB");
                    return false;
                }
                // The expiry test runs only when the license has a date, so a license without date
                // but with a lower version is not refused here.
                if (!infoLicenza.DataScadenza.Equals(string.Empty) && IsLicenzaScaduta())
                {
                    return false;
                }
                bool bCheckBoundle = true;
                if (!IsModuloPresenteSuLic(IdModulo, bCheckBoundle))
                {
                    return false;
                }
                return CC_Init(nomeModulo, loginUtente, bImpegnaModuli);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteAbilitatoModuloB");
            }
            return false;
        }

        /// <summary>
        /// Removes this process's active-connection rows through CC_Delete.
        /// </summary>
        public static bool EliminaImpegnoModuliUtente()
        {
            return CC_Delete();
        }

        /// <summary>
        /// Deletes connections through a stored procedure keyed only on machine and process id,
        /// unlike CC_Delete, which also uses OS user, form and session; a launcher-provided IP
        /// replaces the machine name the same way CC_Init does.
        /// </summary>
        public static bool EliminaImpegnoModuliUtenteStoredProcedure()
        {
            try
            {
                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    string nomeMacchina = sec.GetNomeMacchina();
                    int pid = Process.GetCurrentProcess().Id;

                    // Verifico se il processo è una sotto-applicazione di interoperabilità e se ne ottengo il nome della macchina da cui è originata
                    string sbc_ip;
                    if (VerificaEsistenzaProcessID(pid, out sbc_ip))
                        if (sbc_ip != null)
                            nomeMacchina = sbc_ip;

                    ConnessioniAttive.DeleteConnessioneStoredProcedure(nomeMacchina, pid);

                    return true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaImpegnoModuliUtenteStoredProcedure");
            }
            return false;
        }

        /// <summary>
        /// Tells whether the module is assigned to the user in the activation table, with the same
        /// license and bundle rules as IsUtenteAbilitatoModuloB but without creating or checking
        /// connections. With isUtenteBusiness false the utente argument is ignored and the current
        /// login is used.
        /// </summary>
        public bool IsModuloAssegnatoUtente(ClsStrutture.enumModuli idModulo, string utente, bool isUtenteBusiness)
        {
            try
            {
                string nomeModulo = null;
                string loginUtente = null;
                nomeModulo = GetNomeModuloFromId(idModulo);
                if (isUtenteBusiness)
                {
                    BUS_Utenti utenteB = BUS_Utenti.GetByUtenteGestionale(utente);
                    if (utenteB != null)
                        loginUtente = utenteB.UtenteBed;
                    else
                        return false;
                }
                else
                    loginUtente = ClsFramework.Login;

                if (nomeModulo.Equals(string.Empty))
                {
                    ClsException.GestException("Id Modulo non valido.", enumErrorType.ERRORE, "IsModuloAssegnatoUtente");
                    return false;
                }
                if (!LeggiLicenzaDaDB())
                {
                    ClsException.GestException("Errore lettura dati licenza ", enumErrorType.ERRORE, "IsModuloAssegnatoUtente");
                    return false;
                }
                if (!infoLicenza.DataScadenza.Equals(string.Empty))
                {
                    if (IsLicenzaScaduta())
                    {
                        return false;
                    }
                }
                // Controllo se il mio utente possiede la licenza e la data scadenza è corretta
                bool bCheckBoundle = true;
                if (!IsModuloPresenteSuLic(idModulo, bCheckBoundle))
                {
                    return false;
                }

                // License id 1 is the only license the activation table is queried for; a row with
                // a null module name counts as not assigned.
                KEY_ModuliAttivati_Collection aModProf = KEY_ModuliAttivati.GetBy_NomeModulo_Login(1, nomeModulo, loginUtente);
                if (aModProf != null && aModProf.Count > 0 && aModProf[0].NomeModulo != null)
                    return true;
                else
                {
                    if (idModulo == ClsStrutture.enumModuli.ModuloBase || idModulo == ClsStrutture.enumModuli.FatturaElettronicaActive
                    || idModulo == ClsStrutture.enumModuli.Business)
                    {
                        nomeModulo = GetNomeModuloFromId(ClsStrutture.enumModuli.GestConsFE);
                        aModProf = KEY_ModuliAttivati.GetBy_NomeModulo_Login(1, nomeModulo, loginUtente);
                        if (aModProf != null && aModProf.Count > 0 && aModProf[0].NomeModulo != null)
                            return true;
                        nomeModulo = GetNomeModuloFromId(ClsStrutture.enumModuli.GestioneFEBundle);
                        aModProf = KEY_ModuliAttivati.GetBy_NomeModulo_Login(1, nomeModulo, loginUtente);
                        if (aModProf != null && aModProf.Count > 0 && aModProf[0].NomeModulo != null)
                            return true;
                    }
                    else if (idModulo == ClsStrutture.enumModuli.FirmaDigitale)
                    {
                        nomeModulo = GetNomeModuloFromId(ClsStrutture.enumModuli.GestConsFE);
                        aModProf = KEY_ModuliAttivati.GetBy_NomeModulo_Login(1, nomeModulo, loginUtente);
                        if (aModProf != null && aModProf.Count > 0 && aModProf[0].NomeModulo != null)
                            return true;
                    }
                    else
                        return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsModuloAssegnatoUtente");
            }
            return false;
        }

        /// <summary>
        /// Requires an activation row for this module and login. It then builds the connection key
        /// (OS user, machine or launcher IP, form, process id, session), deletes rows of processes
        /// that no longer count as running, and returns true when this process already holds a row;
        /// otherwise InsertConnessioneAttiva decides.
        /// </summary>
        private static bool CC_Init(string nomemodulo, string login, bool bImpegnaModuli)
        {
            try
            {
                if (login == null)
                {
                    return false;
                }
                KEY_ModuliAttivati_Collection modProf = KEY_ModuliAttivati.GetBy_NomeModulo_Login(1, nomemodulo, login);
                if (modProf != null && modProf.Count > 0 && modProf[0].NomeModulo != null)
                {
                    using (ClsSecurity sec = new ClsSecurity(null))
                    {
                        string userW = null;
                        string osUser = null;
                        string nomeMacchina = sec.GetNomeMacchina();
                        string nomeModulo = modProf[0].NomeModulo;
                        string nomeForm = cc_PK_NomeForm == null || cc_PK_NomeForm == string.Empty ? "" : cc_PK_NomeForm;
                        int pid = Process.GetCurrentProcess().Id;
                        int uid = Process.GetCurrentProcess().SessionId;
                        bool bVerificaModuliUtilizzati = true;
                        ClsActiveDirectory.GetCurrentUser(ref userW, ref osUser);

                        // Verifico se il processo è una sotto-applicazione di interoperabilità e se ne ottengo il nome della macchina da cui è originata
                        string sbc_ip;
                        // When this process is a launcher whose command line carries SBC_IP, the
                        // machine name becomes that IP so connections are counted for the
                        // originating PC.
                        if (VerificaEsistenzaProcessID(pid, out sbc_ip))
                            if (sbc_ip != null)
                                nomeMacchina = sbc_ip;

                        //Elimino le connessioni vecchie
                        System.Collections.Generic.List<int> liPidAttivi = Lanveren.Model.DB.ConnessioniAttive.ListPidAttivi(osUser, nomeMacchina);
                        for (int i = 0; i < liPidAttivi.Count; i++)
                        {
                            int pidAttivo = Convert.ToInt32(liPidAttivi[i]);
                            if (!VerificaEsistenzaProcessID(pidAttivo, out sbc_ip))
                            {
                                ConnessioniAttive.EliminaPidAttivi(osUser, nomeMacchina, pidAttivo);
                            }
                        }

                        // A process that already holds its row is accepted without counting seats
                        // again.
                        if (ConnessioniAttive.IsModuloPresente(osUser, nomeMacchina, nomeModulo, nomeForm, pid, uid))
                        {
                            return true;
                        }
                        else
                        {
                            return InsertConnessioneAttiva(osUser, nomeMacchina, nomeForm, pid, uid, login, sec, bVerificaModuliUtilizzati, bImpegnaModuli);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CC_Init");
            }
            return false;
        }

        /// <summary>
        /// Deletes the connection rows of the current process, building the same key as CC_Init,
        /// including the launcher IP substitution, so the rows it inserted match.
        /// </summary>
        private static bool CC_Delete()
        {
            try
            {
                using (ClsSecurity sec = new ClsSecurity(null))
                {
                    string userW = null;
                    string osUser = null;
                    string nomeMacchina = sec.GetNomeMacchina();
                    string nomeForm = cc_PK_NomeForm == null || cc_PK_NomeForm == string.Empty ? "" : cc_PK_NomeForm;
                    int pid = Process.GetCurrentProcess().Id;
                    int uid = Process.GetCurrentProcess().SessionId;

                    ClsActiveDirectory.GetCurrentUser(ref userW, ref osUser);

                    // Verifico se il processo è una sotto-applicazione di interoperabilità e se ne ottengo il nome della macchina da cui è originata
                    string sbc_ip;
                    if (VerificaEsistenzaProcessID(pid, out sbc_ip))
                        if (sbc_ip != null)
                            nomeMacchina = sbc_ip;

                    ConnessioniAttive.DeleteConnessioneUtente(osUser, nomeMacchina, nomeForm, pid, uid);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CC_Delete");
            }
            return false;
        }

        /// <summary>
        /// Checks every module activated for the login, not only the requested one, against
        /// purchased seats. Example: 3 seats with 2 used queues a row; 3 used hits the limit. A
        /// module missing from the license has 0 seats and is never limited. Rows are written only
        /// with bImpegnaModuli, after CC_Delete clears this process's old rows; without it the
        /// result is only an availability check. No activated modules gives false.
        /// </summary>
        private static bool InsertConnessioneAttiva(string utenteWindow, string nomeMacchina, string nomeForm,
                                                   int pid, int uid, string login, ClsSecurity sec,
                                                    Boolean verificaModuliUtilizzati, bool bImpegnaModuli)
        {
            int numModuliUtilizzati = 0;
            int numModuliDaAcquistare = 0;
            DateTime dataOraInizio = DateTime.Now;
            string listaModuli = null;

            DataTable listaModuliAttivi = KEY_ModuliAttivati.GetElencoNomeModuliAttivati(login);
            if (listaModuliAttivi != null)
            {
                if (listaModuliAttivi.Rows.Count > 0)
                {
                    List<ConnessioniAttive> connAttiveListTrans = new List<ConnessioniAttive>();

                    for (int i = 0; i < listaModuliAttivi.Rows.Count; i++)
                    {
                        listaModuli = listaModuliAttivi.Rows[i]["NomeModulo"].ToString();
                        // BF_S non gestibile da queste query
                        if (GetIdModuloLicenza(listaModuli) == ClsStrutture.enumModuli.BFModuloAppServer)
                            continue;
                        numModuliDaAcquistare = sec.GetNumUtentiAcquistatiModulo(listaModuli);
                        if (numModuliDaAcquistare > 0)
                        {
                            // numModuliUtilizzati is refreshed only when the module has seats;
                            // with 0 seats the condition below is true anyway.
                            numModuliUtilizzati = ConnessioniAttive.GetNumModuliUtilizzati(listaModuli, utenteWindow, nomeMacchina, uid);
                        }
                        if (numModuliDaAcquistare > numModuliUtilizzati || numModuliDaAcquistare == 0)
                        {
                            connAttiveListTrans.Add(new ConnessioniAttive()
                            {
                                UtenteWindows = utenteWindow,
                                NomeMacchina = nomeMacchina,
                                NomeModulo = listaModuli,
                                PID = pid,
                                UID = uid,
                                NomeForm = nomeForm,
                                Login = login,
                                DataOraInizio = dataOraInizio
                            });
                        }
                        else
                        {
                            // Controllo modificato in caso di licenza BundleBase_Completo_01
                            // Ammettiamo un unico messaggio in caso di accesso ad un modulo di archiviazione automatica
                            // se ho il bundle sia 94 o 96 non lo controllo + con NoMessLicenzaArchAutomBundle_94_96 :
                            //               1) - Bypasso l'Xml di Barcode escludendo il 94 
                            //               2) - Evito i messaggi di Exception in archiviazione email, non si stoppa il processo
                            if (cc_NoMessLicenzaArchAutomBundle_94_96)
                                if (GetIdModuloLicenza(listaModuli) == ClsStrutture.enumModuli.GestConsFE || GetIdModuloLicenza(listaModuli) == ClsStrutture.enumModuli.GestioneFEBundle)
                                {
                                    ClsException.AzzeraListaMessaggiErrore();
                                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoInterface;
                                    connAttiveListTrans.Clear();
                                    return true;
                                }

                            // Controllo modificato in caso di Bf_S
                            // Ammettiamo un unico messaggio in caso di accesso come app server
                            // se ho il Bf_S non controllo +  :
                            //               1) - Evito messaggi errati durante le operazioni occupa disco : doppia sessione RDP
                            if (cc_NoMessLicenza_BF_S)
                                if (GetIdModuloLicenza(listaModuli) == ClsStrutture.enumModuli.Visualizzatore || GetIdModuloLicenza(listaModuli) == ClsStrutture.enumModuli.ModuloBase)
                                {
                                    ClsException.AzzeraListaMessaggiErrore();
                                    ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoInterface;
                                    connAttiveListTrans.Clear();
                                    return true;
                                }

                            // Normal limit case: the previous messages are replaced by a single
                            // limit message without interface, CC_Failed is set and the loop
                            // stops; the cleared list makes the method return false.
                            ClsException.AzzeraListaMessaggiErrore();
                            // Settaggi messaggi
                            ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoInterface;
                            ClsException.AddErrore(clsErrori.GetErrorDescription(enumErrore.ModuliUtente_LimiteConnessioniAttiveRaggiunto,
                                                                       listaModuli), "InsertConnessioneAttiva");

                            connAttiveListTrans.Clear();
                            CC_Failed = true;
                            break;
                        }
                    }
                    if (connAttiveListTrans.Count > 0)
                    {
                        if (bImpegnaModuli)
                        {
                            CC_Delete();
                            // Old rows of this process are removed first so it never holds two
                            // rows for the same module.
                            connAttiveListTrans.ForEach(x => { x.Insert(); });
                        }
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Tells whether a process id still counts as running. Launcher processes count only when
        /// their command line holds "SBC_IP:" at a position above 0 followed by text that parses as
        /// an IP up to the next colon, returned in sbc_ip. The other listed names always count; any
        /// other name, an exited process or any error gives false.
        /// </summary>
        private static bool VerificaEsistenzaProcessID(int pid, out string sbc_ip)
        {
            sbc_ip = null;
            try
            {
                using (Process p = Process.GetProcessById(pid))
                {
                    if (p != null)
                    {
                        switch (p.ProcessName.ToLower())
                        {
                            // Il processo sbc è da considerare in attività anche se non ha una finestra aperta
                            // perchè chiusa a causa di errore o durante le operazioni di auto-aggiornamento
                            // I nomi possibili sono sbc2015.exe, sbs.exe, sbs64.exe 
                            case "sbc2015":
                            case "sbs":
                            case "sbs64":
                                // Tenta il controllo di esitenza dell'applicativo SBC che lancia il BF
                                // Ottiene parametri d'esecuzione per individuare l'indirizzo IP del PC che trasmette l'XML
                                string CommandLine = null;
                                using (ManagementObjectSearcher commandLineSearcher = new ManagementObjectSearcher(
                                  String.Format("SELECT CommandLine FROM Win32_Process WHERE ProcessId = {0}", p.Id)))
                                {
                                    foreach (ManagementObject commandLineObject in commandLineSearcher.Get())
                                    {
                                        CommandLine += commandLineObject["CommandLine"]?.ToString();
                                    }
                                }
                                if (CommandLine != null)
                                {
                                    // Estrae SBC_IP (se esiste)
                                    const string C_ID = "SBC_IP:";
                                    // Without a colon after the token, Substring receives -1 and
                                    // throws, and the catch turns that into false.
                                    int ind1 = CommandLine.IndexOf(C_ID);
                                    if (ind1 > 0)
                                    {
                                        CommandLine = CommandLine.Substring(ind1 + C_ID.Length);
                                        int ind2 = CommandLine.IndexOf(":");
                                        IPAddress ip;
                                        IPAddress.TryParse(CommandLine.Substring(0, ind2), out ip);
                                        if (ip != null)
                                        {
                                            sbc_ip = ip.ToString();
                                            return true;
                                        }
                                    }
                                }
                                break;
                            // SBS, BusCube e AggiornaTabelleBase sono considerate monitorabili
                            // Gli applicativi ArchiviazioneBarCode, ArchiviazioneEmail sono applicativi Windows Service da considerare sempre in attività sia attivi che non attivi
                            // Gli applicativi FEControllaNotificheConsole, LinkDifferitoConsole sono applicativi Windows Service da considerare sempre in attività sia attivi che non attivi
                            // Gli nomi possibili di BC sono buscube.exe, buscube64.exe
                            // I nomi possibili di BF sono businessfile.exe, businessfile32.exe
                            // Il nomi possibile per l'applicativo ArchiviazioneFileSystem.exe
                            // Il nomi possibile per l'applicativo ArchiviazioneMail.exe
                            // Il nomi possibile per l'applicativo FEControllaNotificheConsole.exe
                            // Il nomi possibile per l'applicativo LinkDifferitoConsole.exe
                            case "buscube":
                            case "buscube64":
                            case "businessfile":
                            case "businessfile32":
                            case "aggiornatabellebase":
                            case "archiviazionebarcode":
                            case "archiviazionefilesystem":
                            case "archiviazionemail":
                            case "fecontrollanotificheconsole":
                            case "linkdifferitoconsole":
                            case "outlookimpostazioni":
                                return true;
                        }
                    }
                }
            }
                // Nell'eventualità il processo non sia più attivo
            catch { }
            return false;
        }


        /// <summary>
        /// Reads the SQL instance and database names through TnetSql; on an exception the names
        /// stay empty and strErrMsg holds the exception text.
        /// </summary>
        public static bool CKIN_GetDbBfInfo(out string SqlIstanceName, out string SqlDbName, ref string strErrMsg)
        {
            SqlIstanceName = "";
            SqlDbName = "";
            strErrMsg = "";
            try
            {
                TnetSql.CKIN_GetDbBfInfo(out SqlIstanceName, out SqlDbName);
                return true;
            }
            catch (Exception ex)
            {
                strErrMsg = ex.ToString();
                return false;
            }
        }

    }
}
