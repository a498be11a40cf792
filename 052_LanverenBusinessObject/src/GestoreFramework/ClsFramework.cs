/*
 * Holds process-wide session state for the business layer, such as login, company and user codes,
 * connection parameters, security settings and paths, in static fields, along with helpers that
 * use that state. Several properties read their value from the database or the parameters table on
 * first access and cache it in the backing field. An empty string or null marks a value as not
 * loaded yet, so only a setter or ForzaLettura_AziendaBusiness forces a fresh read. The update
 * check runs ScriviCartellaAggiornamenti, which copies the shared update folder from the
 * parameters table into a local text file, and then AggiornamentiDisponibili, which compares the
 * counter in the local VELTADEXAggNumber.txt with the counter in that shared folder. Failures are
 * reported through ClsException.GestException and returned as false, not thrown.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Microsoft.Win32;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework;

/// <summary>
/// State and helpers are static; LiberaDaInstid is the only instance member, so it is the only one
/// that needs an object of this class.
/// </summary>
public class ClsFramework : Cls_Base
{
    /// <summary>
    /// Once-per-process guard for AggiornamentiDisponibili: after the first call sets it, later
    /// calls return false at once until TestSwAggiornato is set back to false.
    /// </summary>
    internal static bool bTestSwAggiornato = false;

    /// <summary>
    /// Login name of the session; Login, IsAuthenticated, UtenteBusiness and PATH_LOCAL_USER all
    /// read it, and null or empty counts as not authenticated.
    /// </summary>
    internal static string gLogin = "";

    /// <summary>
    /// Empty means not loaded yet: AziendaBusiness fills it from BUS_Ditte on first read, and
    /// ForzaLettura_AziendaBusiness clears it again.
    /// </summary>
    internal static string gAziendaBusiness = string.Empty;

    internal static string gDittaBusiness = string.Empty;

    internal static string gUtenteBusiness = string.Empty;

    internal static bool gIsActiveDirectoryUser = false;

    internal static bool gIsAmministratore = false;

    /// <summary>
    /// Versione_Double, Versione_StringConPunto and Versione_StringConVirgola use the same digits
    /// as literals instead of reading these three constants, so the value appears in both places.
    /// </summary>
    public const string BF_VERSIONE_LIV1 = "9";

    public const string BF_VERSIONE_LIV2 = "1";

    public const string BF_VERSIONE_LIV3 = "0";

    public static string[] arrayMessaggi = new string[10];

    public const string ESTENSIONE_SCRIPT_DB = ".SQL";

    public const int LARGH_CHAR_PARO = 240;

    public const int LARGH_CHAR_DISPARO = 120;

    public const int LARGH_CHAR_NUMERI_E_DATE = 150;

    public const int LARGHEZZ_PRIMO_CARATTERE = 495;

    public const int MAX_LARGHEZZA_TEXT_E_COMBO = 2930;

    public const string STRINGA_DEFAULT_ANAGRAFE_DITTA_IMPRONTA = "(default)";

    public const string CODICE_TUTTE_LE_ANAGRAFICHE_DITTE_IMPRONTE = "###";

    public const string STRINGA_REG_AGGNUMBER = "AggNumber";

    public const string STRINGA_REG_PATH_AGGIORNAMENTI = "PathAggiornamenti";

    public const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";

    public const string NOME_FILE_PATHAGGIORNAMENTI = "VELTADEXPathAggiornamenti.txt";

    public const string NOME_FILE_ELENCOTAB_NO_BACKUP = "VELTADEX_ELENCOTAB_NO_BACKUP.txt";

    /// <summary>
    /// GetKeyPrincipale opens this key first and falls back to SUBKEY_LOCAL_MACHINE_64 only when
    /// this one is missing.
    /// </summary>
    public const string SUBKEY_LOCAL_MACHINE = "SOFTWARE\\\\LANVEREN";

    public const string SUBKEY_LOCAL_MACHINE_64 = "SOFTWARE\\Wow6432Node\\LANVEREN";

    public const string ChilkatDotNet64 = "x64\\ChilkatDotNet46.dll";

    public const string ChilkatDotNet32 = "x32\\ChilkatDotNet46.dll";

    /// <summary>
    /// Holds the same value that ConnectionDbTimeout returns as a literal.
    /// </summary>
    public const int CONNECTION_TIMEOUT = 4;

    public const string NOME_FILE_CREA_DB = "Crea database BusinessFile";

    public const string CARTELLA_XML = "Agg\\XML";

    public const string CARTELLA_XML_LOTTI = "XML";

    public const string NomeFileTmp = "bfckIni.ini";

    public static object senderFramework;

    public static string gNomeServer;

    public static string gNomeDb;

    public static string gUserid;

    public static string gPasswordDb;

    public static string gTipoDB;

    public static string gCodiceDitta;

    public static short CodiceLingua = 1;

    /// <summary>
    /// Modalità di test interno: i tipi documento EFD non si possono mappare su categorie FD.
    /// </summary>
    public static bool EFD_ModalitaPerTestInternoDiTitoloDaInviare = false;

    internal static string gtitoloProgramma;

    internal static string mSGBOXTITLE;

    internal static string pATH_APPLICAZIONE;

    internal static string pATH_THEME;

    /// <summary>
    /// Set outside this class and exposed read-only through TipoProgramma.
    /// </summary>
    internal static ClsStrutture.enumTipoProgramma gtipoProgramma;

    internal static bool gIsLanciatoDaSDK;

    internal static bool gBypassControlliDocFascicoli;

    internal static bool gIsLanciatoStandaloneDaEsterno;

    /// <summary>
    /// Nullable, so null means the parameter has not been read yet; SicurezzaAbilitata loads it
    /// once and caches it.
    /// </summary>
    internal static bool? gSicurezzaAbilitata = null;

    internal static string gSicurezzaUtente = "";

    internal static string gSicurezzaDominio = "";

    internal static string gSicurezzaPassword = "";

    internal static object gObjDigitalSignPersistente = null;

    /// <summary>
    /// Starts as not checked; the gChkFileTmp property reads and writes it.
    /// </summary>
    internal static chkFileTmp gchkFileTmp = chkFileTmp.chkNonControllato;

    /// <summary>
    /// Every entry in these lists, the last one included, ends with '|', so ".tif|" and ".tiff|"
    /// are different substrings of the list.
    /// </summary>
    public const string FILE_SUPPORTATI = ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|.wbmp|.wmf|.emf|.jp2|.j2k|.jpc|.j2c|.pgx|.pnm|.pgm|.ppm|.ras|.mng|.jng|";

    public const string FILE_CHE_AMMETTONO_INSERIMENTO_PAGINE = ".pdf|";

    public const string FILE_CHE_POSSONO_ESSERE_AGGIUNTI_AD_ALTRI = ".pdf|.bmp|.jpg|.jpeg|.png|.ico|";

    public const string FILE_CHE_AMMETTONO_SPOSTAMENTO_PAGINE = ".pdf|.gif|";

    public const string FILE_CHE_AMMETTONO_CANCELLAZIONE_PAGINE = ".pdf|.gif|";

    public const string FILE_CHE_AMMETTONO_CAMBIAMENTO_ESTENSIONE = ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|";

    public const string ESTENSIONI_SALVATAGGIO_POSSIBILI_FILE_MULTIPAGINA = ".pdf|.gif|.tif|.tiff|";

    public const string ESTENSIONI_SALVATAGGIO_POSSIBILI_FILE_MONOPAGINA = ".pdf|.bmp|.gif|.jpg|.jpeg|.png|.ico|.tif|.tiff|.tga|.pcx|";

    public static long instid;

    public const string INTESTAZIONE_BARCODE_VELTADEX = "NTSP";

    public static string ICONA_PRINCIPALE_BUSINESSFILE;

    public static string ICONA_PRINCIPALE_GISFILE;

    public static string pathPartenzaBrowseForFolder;

    public static int indiceArrayMessaggi;

    public static long gIdeLogPerMessaggi;

    public static string gIntestazioneRigheLogPerMessaggi;

    public static string NO_FILE;

    public static string FILE_RIMOSSO_DA_FILESYSTEM;

    internal static string NO_PERMESSO_VISUALIZZAZIONE;

    public static string JPG_FITTIZIO_PER_CREAZIONE_FILE;

    public static bool TestSwAggiornato
    {
        get
        {
            return bTestSwAggiornato;
        }
        set
        {
            bTestSwAggiornato = value;
        }
    }

    public static string Login => gLogin;

    public static string CodiceDitta => gCodiceDitta;

    /// <summary>
    /// Lazy value keyed on gCodiceDitta: the first read after a reset looks up BUS_Ditte by the
    /// company code and keeps AziendaBusiness. When the record is missing or its value is empty,
    /// the field stays empty and the lookup runs again on the next read.
    /// </summary>
    public static string AziendaBusiness
    {
        get
        {
            if (gAziendaBusiness == string.Empty && gCodiceDitta != string.Empty)
            {
                BUS_Ditte bUS_Ditte = BUS_Ditte.GetByDittaBed(gCodiceDitta);
                if (bUS_Ditte != null)
                {
                    gAziendaBusiness = bUS_Ditte.AziendaBusiness;
                }
            }

            return gAziendaBusiness;
        }
        set
        {
            gAziendaBusiness = value;
        }
    }
    /// <summary>
    /// Clears the cache so that the next read of AziendaBusiness queries BUS_Ditte again, for
    /// example after gCodiceDitta changes.
    /// </summary>
    public static void ForzaLettura_AziendaBusiness()
    {
        gAziendaBusiness = string.Empty;
    }

    /// <summary>
    /// Same lazy pattern as AziendaBusiness, but there is no setter and no reset method, so a
    /// non-empty value stays for the life of the process.
    /// </summary>
    public static string DittaBusiness
    {
        get
        {
            if (gDittaBusiness == string.Empty && gCodiceDitta != string.Empty)
            {
                BUS_Ditte bUS_Ditte = BUS_Ditte.GetByDittaBed(gCodiceDitta);
                if (bUS_Ditte != null)
                {
                    gDittaBusiness = bUS_Ditte.DittaBusiness;
                }
            }

            return gDittaBusiness;
        }
    }

    /// <summary>
    /// Lazy value keyed on Login, read from BUS_Utenti; like DittaBusiness, nothing here resets it
    /// once it is filled.
    /// </summary>
    public static string UtenteBusiness
    {
        get
        {
            if (gUtenteBusiness == string.Empty && Login != string.Empty)
            {
                BUS_Utenti bUS_Utenti = BUS_Utenti.GetByUtenteBed(Login);
                if (bUS_Utenti != null)
                {
                    gUtenteBusiness = bUS_Utenti.UtenteBusiness;
                }
            }

            return gUtenteBusiness;
        }
    }

    public static string TitoloProgramma => gtitoloProgramma;

    public static string MSGBOXTITLE => mSGBOXTITLE;

    public static string PATH_APPLICAZIONE
    {
        get
        {
            // Null and empty both trigger a read from ClsSecurity.GetPathApplicazione, and the
            // result is cached. Callers append file names straight to this value, so it is
            // expected to end with a directory separator.
            if (pATH_APPLICAZIONE == string.Empty || pATH_APPLICAZIONE == null) pATH_APPLICAZIONE = ClsSecurity.GetPathApplicazione();
            return pATH_APPLICAZIONE;
        }
    }

    public static string PATH_LOCAL_USER
    {
        get
        {
            // Folder for each login under LocalApplicationData, for example ...\BusinessFile\abc
            // for login "abc". It is created on any read if it is missing, and with an empty login
            // the path ends at ...\BusinessFile\ itself.
            string text = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) +
                          string.Format("\\BusinessFile\\{0}", gLogin);
            if (!Directory.Exists(text)) Directory.CreateDirectory(text);
            return text;
        }
    }

    public static string PATH_LOCAL_USER_ROOT
    {
        get
        {
            // Shared root for all logins; the folder is created on demand in the same way.
            string text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BusinessFile");
            if (!Directory.Exists(text)) Directory.CreateDirectory(text);
            return text;
        }
    }

    public static string PATH_ROAMING_USER
    {
        get
        {
            // Roaming counterpart of PATH_LOCAL_USER_ROOT; it is not split by login.
            string text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BusinessFile");
            if (!Directory.Exists(text)) Directory.CreateDirectory(text);
            return text;
        }
    }

    public static string PATH_THEME
    {
        get
        {
            return pATH_THEME;
        }
        set
        {
            pATH_THEME = value;
        }
    }

    public static ClsStrutture.enumTipoProgramma TipoProgramma => gtipoProgramma;

    public static bool IsActiveDirectoryUser
    {
        get
        {
            return gIsActiveDirectoryUser;
        }
        set
        {
            gIsActiveDirectoryUser = value;
        }
    }

    public static bool IsAmministratore => gIsAmministratore;

    public static bool IsLanciatoDaSDK => gIsLanciatoDaSDK;

    public static bool IsBypassControlliDocFascicoli
    {
        get
        {
            return gBypassControlliDocFascicoli;
        }
        set
        {
            gBypassControlliDocFascicoli = value;
        }
    }

    public static bool IntegrazioneTramiteXml => false;

    public static bool IsLanciatoStandaloneDaEsterno => gIsLanciatoStandaloneDaEsterno;

    public static int MascheraDitta => 0;

    public static int ConnectionDbTimeout => 4;

    public static string PathApplicazione => PATH_APPLICAZIONE;

    public static string GetCartellaLog => "Log";

    public static string GetCartellaExcel => "Excel";

    public static string PdfNoFile => NO_FILE;

    public static string PdfFileRimosso => FILE_RIMOSSO_DA_FILESYSTEM;

    public static string PdfNoPermessoVisualizzazione => NO_PERMESSO_VISUALIZZAZIONE;

    public static string JpgFittizioPerCreazioneFile => JPG_FITTIZIO_PER_CREAZIONE_FILE;

    public static string TitoloMsgBox => MSGBOXTITLE;

    public static bool SicurezzaUtenteImpersonificato { get; set; }

    public static bool SicurezzaAbilitata
    {
        get
        {
            // Reads Parametri once and then serves the cached value; assigning through the setter
            // overrides it without touching the database.
            if (!gSicurezzaAbilitata.HasValue)
            {
                gSicurezzaAbilitata = Parametri.GetSicurezzaAbilitata();
            }

            return gSicurezzaAbilitata.Value;
        }
        set
        {
            gSicurezzaAbilitata = value;
        }
    }

    public static string SicurezzaUtente
    {
        get
        {
            // Empty acts as the not-loaded marker, so a parameter that is itself empty is read
            // from Parametri again on every access.
            if (gSicurezzaUtente == string.Empty)
            {
                gSicurezzaUtente = Parametri.GetSicurezzaUtente();
            }

            return gSicurezzaUtente;
        }
        set
        {
            gSicurezzaUtente = value;
        }
    }

    /// <summary>
    /// Same caching as SicurezzaUtente, including the repeated read when the stored domain is
    /// empty.
    /// </summary>
    public static string SicurezzaDominio
    {
        get
        {
            if (gSicurezzaDominio == string.Empty)
            {
                gSicurezzaDominio = Parametri.GetSicurezzaDominio();
            }

            return gSicurezzaDominio;
        }
        set
        {
            gSicurezzaDominio = value;
        }
    }

    public static string SicurezzaPassword
    {
        get
        {
            // The stored parameter is encrypted: it is passed to
            // ClsEncryptionSecurity.DecryptData, and the plain text from the first ref argument is
            // cached. An empty decrypted result leaves the field empty, so the decryption runs
            // again on the next read.
            if (gSicurezzaPassword == string.Empty)
            {
                string textInChiaro = "";
                string aesKey = "";
                ClsEncryptionSecurity.DecryptData(Parametri.GetSicurezzaPassword(), ref textInChiaro, ref aesKey);
                gSicurezzaPassword = textInChiaro;
            }

            return gSicurezzaPassword;
        }
        set
        {
            gSicurezzaPassword = value;
        }
    }

    public static object ObjDigitalSignPersistente
    {
        get
        {
            return gObjDigitalSignPersistente;
        }
        set
        {
            gObjDigitalSignPersistente = value;
        }
    }

    public static chkFileTmp gChkFileTmp
    {
        get
        {
            return gchkFileTmp;
        }
        set
        {
            gchkFileTmp = value;
        }
    }

    public static bool ValorePerDbDaTipiDatabaseSql(string tipoADODBDataTypeEnum, string valoreDaConvertire, out string valoreRestituito, bool bCostruisciValorePerStringaSql)
    {
        try
        {
            valoreRestituito = string.Empty;
            return true;
        }
        catch (Exception ex)
        {
            valoreRestituito = string.Empty;
            ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorePerDbDaTipiDatabaseSql");
            return false;
        }
    }

    /// <summary>
    /// Returns the opened key under HKLM and reports through NomeKey which path was used. When
    /// neither key exists the result is null, and NomeKey still names the Wow6432Node path. The
    /// caller owns the returned RegistryKey.
    /// </summary>
    public static RegistryKey GetKeyPrincipale(out string NomeKey)
    {
        NomeKey = SUBKEY_LOCAL_MACHINE;
        RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(SUBKEY_LOCAL_MACHINE);
        if (registryKey == null)
        {
            registryKey = Registry.LocalMachine.OpenSubKey(SUBKEY_LOCAL_MACHINE_64);
            NomeKey = SUBKEY_LOCAL_MACHINE_64;
        }

        return registryKey;
    }

    /// <summary>
    /// Uses String.Contains, which is an ordinal, case-sensitive search. On a match it shows an
    /// information message naming the field and the character, then returns false. A null testo
    /// throws here, because there is no catch.
    /// </summary>
    public static bool ValiditaCaratteriCampo(string testo, string nomeCampo, string carattere)
    {
        if (testo.Contains(carattere))
        {
            ClsException.GestException("Il " + nomeCampo + "  non può contenere il carattere " + carattere,
                enumErrorType.INFORMAZIONE, "ValiditaCaratteriCampo");
            return false;
        }

        return true;
    }

    /// <summary>
    /// Checks 14 characters one after another and stops at the first one found, so the user sees at
    /// most one message, about the earliest character in this order and not the earliest in the
    /// text.
    /// </summary>
    public static bool ValiditaCaratteriCampoAmmessiPerNomeFile(string testo, string nomeCampo)
    {
        if (!ValiditaCaratteriCampo(testo, nomeCampo, ","))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "["))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "]"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "'"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "!"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "\\"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "/"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, ":"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "*"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "?"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "<"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, ">"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "|"))
        {
            return false;
        }

        if (!ValiditaCaratteriCampo(testo, nomeCampo, "\""))
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// Pads each lower level to two digits and puts the major digit in front: "1" becomes "01" and
    /// "0" becomes "00", giving "90100", which is 90100.0. IsVersionedatabaseCorretta compares the
    /// database version with this number.
    /// </summary>
    public static double Versione_Double()
    {
        string text = "1";
        string text2 = "0";
        if (text.Length < 2) text = "0" + text;
        if (text2.Length < 2) text2 = "0" + text2;
        return Convert.ToDouble("9" + text + text2);
    }

    public static string Versione_StringConPunto()
    {
        return "9.1.0";
    }

    public static string Versione_StringConVirgola()
    {
        return "9,1,0";
    }

    public static string VersioneConFix_StringConPunto()
    {
        // The component number is appended as a fourth part; when its lookup fails it stays 0 and
        // an error message has already been shown.
        TrovaVersioneDatabase(out var versione);
        TrovaVersioneComponenti(out var versione_componenti);
        string result = null;
        if (versione > 0.0)
        {
            // Reads the number as three two-digit groups taken from the right. 90100 becomes "
            // 90100" after PadLeft(6), then " 9", "01", "00", and Convert.ToInt32 turns these into
            // 9, 1, 0, giving "9.1.0.<components>". Only the last six characters are read, and a
            // version of 0 or a failed lookup returns null.
            string text = versione.ToString().PadLeft(6);
            result = Convert.ToInt32(text.Substring(text.Length - 6, 2)) + "." + Convert.ToInt32(text.Substring(text.Length - 4, 2)) + "." + Convert.ToInt32(text.Substring(text.Length - 2, 2)) + "." + versione_componenti;
        }

        return result;
    }

    public static string VersioneDb_StringConPunto()
    {
        TrovaVersioneDatabase(out var versione);
        string result = null;
        if (versione > 0.0)
        {
            // Same decoding as VersioneConFix_StringConPunto without the component part; for
            // example 90100 becomes "9.1.0".
            string text = versione.ToString().PadLeft(6);
            result = Convert.ToInt32(text.Substring(text.Length - 6, 2)) + "." + Convert.ToInt32(text.Substring(text.Length - 4, 2)) + "." + Convert.ToInt32(text.Substring(text.Length - 2, 2));
        }

        return result;
    }

    public static string PlatformType()
    {
        string result = "(32 bit)";
        string result2 = "(64 bit)";
        // Reports the bitness of the running process, not of the operating system.
        if (Environment.Is64BitProcess) return result2;
        return result;
    }

    public static bool TrovaVersioneComponenti(out int versione_componenti)
    {
        versione_componenti = 0;
        try
        {
            // On an exception the out value stays 0, the error is shown and the method returns
            // false.
            versione_componenti = Parametri.GetVersioneComp();
            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "TrovaVersioneComponenti");
            return false;
        }
    }

    public static bool TrovaVersioneDatabase(out double versione)
    {
        versione = 0.0;
        try
        {
            Parametri parametriAggiornamento = Parametri.GetParametriAggiornamento();
            if (parametriAggiornamento == null)
            {
                ClsException.GestException("Non è stato possibile determinare la versione del database scelto per la conversione." + Environment.NewLine + "Non è possibile convertire il database." + Environment.NewLine + "Contattare l'amministratore!", enumErrorType.ERRORE, "TrovaVersioneDatabase");
                return false;
            }

            versione = Convert.ToDouble(parametriAggiornamento.Versione);
            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "TrovaVersioneDatabase");
            return false;
        }
    }

    public static bool IsVersionedatabaseCorretta()
    {
        if (!TrovaVersioneDatabase(out var versione))
        {
            return false;
        }

        // Exact double equality with Versione_Double; for example a database at 90000 against
        // 90100 shows the "database not updated" warning with "9.1.0" and returns false.
        if (versione != Versione_Double())
        {
            ClsException.GestException(enumErrore.ClsFramework_DatabaseNonAggiornatoFunzLocked, enumErrorType.ATTENZIONE, Versione_StringConPunto());
            return false;
        }

        return true;
    }

    public static bool IsAuthenticated()
    {
        if (string.IsNullOrEmpty(Login))
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// A true result means no update is pending. When the path file cannot be written, the program
    /// counts as up to date. When updates are found, or an exception escapes, the result is false.
    /// </summary>
    public static bool IsProgrammaAggiornato()
    {
        try
        {
            // Must run first, because AggiornamentiDisponibili reads the
            // VELTADEXPathAggiornamenti.txt file that this call writes.
            if (ScriviCartellaAggiornamenti())
            {
                if (!AggiornamentiDisponibili())
                    return true;
                return false;
            }
            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti:" + ex.Message, enumErrorType.ERRORE, "IsProgrammaAggiornato");
            return false;
        }
    }

    public static bool ApriFileCartellaConProgrammaPredefinito(string pathFile, bool bVisMsg)
    {
        bool result = false;
        try
        {
            // Opens the file through the shell only when it exists, but returns true in both
            // cases. Only exceptions from FileInfo or Process.Start give false, and the message
            // appears only when bVisMsg is set.
            if (new FileInfo(pathFile).Exists) Process.Start(pathFile);
            result = true;
        }
        catch (Exception ex)
        {
            if (bVisMsg) ClsException.GestException("Si è verificata la seguente eccezione nella routine di apertura file\\cartella con programma predefinito: " + ex.ToString(), enumErrorType.ERRORE, "ApriFileCartellaConProgrammaPredefinito");
        }

        return result;
    }

    /// <summary>
    /// Removes the dynamic-table data for the given instance id and table; errors are reported, not
    /// thrown.
    /// </summary>
    public void LiberaDaInstid(string nomeTabella, long inst)
    {
        try
        {
            EntityDinamica.DeleteTabDinamica(inst, nomeTabella);
        }
        catch (Exception ex)
        {
            ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LiberaDaInstid");
        }
    }

    /// <summary>
    /// Thin wrapper that turns an exception escaping EseguiLetturaParametriConnessione into an
    /// error message and a false result.
    /// </summary>
    public static bool LeggiParametriConnessione(string strConnessione, bool bVisualizzaMsgFileInesistente, bool bCreaFileConnessioneSeNonEsistente)
    {
        try
        {
            return EseguiLetturaParametriConnessione(strConnessione, bVisualizzaMsgFileInesistente, bCreaFileConnessioneSeNonEsistente);
        }
        catch (Exception ex)
        {
            ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "LeggiParametriConnessione");
            return false;
        }
    }

    public static bool SetParametriConnectionString(string tipoDB, string NomeServer, string NomeDb, string UtenteDb, string passwordDb, string TipoDb)
    {
        return ClsSecurityDB.SetParametriConnectionString(tipoDB, NomeServer, NomeDb, UtenteDb, passwordDb, tipoDB);
    }

    public static bool GetParametriConnectionString(out string tipoDB, out string NomeServer, out string NomeDb, out string UtenteDb, out string passwordDb)
    {
        return ClsSecurityDB.GetParametriConnectionString(out tipoDB, out NomeServer, out NomeDb, out UtenteDb, out passwordDb);
    }

    /// <summary>
    /// ClsSecurityDB fills gTipoDB, gNomeServer, gNomeDb, gUserid and gPasswordDb by reference, so
    /// the static connection fields are updated even when the checks below then fail.
    /// </summary>
    public static bool EseguiLetturaParametriConnessione(string strConnessione, bool bVisualizzaMsgFileInesistente, bool bCreaFileConnessioneSeNonEsistente)
    {
        bool flag = true;
        try
        {
            if (!ClsSecurityDB.EseguiLetturaParametriConnessione(ref gTipoDB, ref gNomeServer, ref gNomeDb, ref gUserid, ref gPasswordDb))
            {
                flag = false;
            }

            if (flag)
            {
                strConnessione = "Driver={SQL Server};Server=" + gNomeServer + ";Database=" + gNomeDb + ";UID=" + gUserid + ";PWD=" + gPasswordDb + ";APP=BusinessFile;";
                // For "SQLSERVER_INTSEC" only the server and database names must be non-empty. For
                // every other type the user id is required as well. Any empty required value makes
                // the read fail.
                if (gTipoDB == "SQLSERVER_INTSEC")
                {
                    strConnessione = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + gNomeDb + ";Data Source=" + gPasswordDb + ";APP=BusinessFile;";
                    if ((string.IsNullOrEmpty(gNomeServer) || string.IsNullOrEmpty(gNomeDb)))
                    {
                        flag = false;
                    }
                }
                else if (string.IsNullOrEmpty(gNomeServer) || (string.IsNullOrEmpty(gNomeDb) | string.IsNullOrEmpty(gUserid)))
                {
                    flag = false;
                }
            }

            // Clearing gTipoDB marks the connection parameters as unusable after a failed check;
            // the other fields keep whatever was read.
            if (!flag)
            {
                gTipoDB = "";
            }

            return flag;
        }
        catch (Exception)
        {
            // Exceptions are swallowed without a message, and in this path gTipoDB is left as it
            // was.
            flag = false;
            return flag;
        }
    }

    public static bool TestConnessione()
    {
        // Tests TnetSql's own connection string, not the static fields filled by
        // EseguiLetturaParametriConnessione.
        return TnetSql.TestStringaConnessione(TnetSql.ConnectionString);
    }

    public static bool CreaConnessioneAlDb(bool bCreaFileConnessioneSeNonEsistente)
    {
        string strConnessione = string.Empty;
        try
        {
            // Only reads and checks the parameters, always with the missing-file message enabled;
            // nothing here opens a connection.
            if (!LeggiParametriConnessione(strConnessione, bVisualizzaMsgFileInesistente: true, bCreaFileConnessioneSeNonEsistente))
            {
                ClsException.GestException("Errore nella lettura dei parametri di connessione", enumErrorType.ERRORE, "CreaConnessioneAlDb");
                return false;
            }

            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di creazione connessione al database: " + ex.ToString(), enumErrorType.ERRORE, "CreaConnessioneAlDb");
            return false;
        }
    }

    public static bool TipiFileGestiti(string estensioniGestite)
    {
        bool result = false;
        try
        {
            result = false;
            estensioniGestite = string.Empty;
            // Groups come back quoted for SQL, for example 'A','B', because GetEstensioneByGruppi
            // takes that list. Its boolean result is not checked, so a failed lookup leaves an
            // empty group list.
            GetGruppiAppartenenzaUtente(Login, out var strGruppiSepDaVirgola, true, false);
            _ = new TipiFileGestiti_Collection();
            // Joins the extensions with commas: the first one is taken as it is, and each later
            // one is prefixed with ",", for example "pdf" then "pdf,tif".
            foreach (Lanveren.Model.DB.TipiFileGestiti item in Lanveren.Model.DB.TipiFileGestiti.GetEstensioneByGruppi(strGruppiSepDaVirgola))
            {
                if (estensioniGestite.Equals(string.Empty))
                {
                    estensioniGestite = item.Estensione;
                }
                else
                {
                    estensioniGestite = estensioniGestite + "," + item.Estensione;
                }
            }

            result = true;
        }
        catch (Exception)
        {
            estensioniGestite = string.Empty;
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento tipi di file gestiti:", enumErrorType.ERRORE, "TipiFileGestiti");
        }

        return result;
    }

    /// <summary>
    /// A company code that is not found still returns true with an empty description; only an
    /// exception gives false.
    /// </summary>
    public static bool TrovaDescrizioneDitta(string codiceDitta, out string descrReturned)
    {
        bool result = false;
        try
        {
            descrReturned = string.Empty;
            Ditte ditte = Ditte.GetByPk(codiceDitta);
            if (ditte != null)
            {
                descrReturned = ditte.Descrizione;
            }

            result = true;
        }
        catch (Exception ex)
        {
            descrReturned = string.Empty;
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca descrizione ditta:" + ex.ToString(), enumErrorType.ERRORE, "TrovaDescrizioneDitta");
        }

        return result;
    }

    private static string ReadRegKey(UIntPtr rootKey, string keyPath, string valueName)
    {
        return null;
    }

    public static bool IsGruppoAmministratore(string codGruppo)
    {
        bool result = false;
        try
        {
            // Counts as administrator when the query returns 1 or more; on an exception the result
            // stays false after the message.
            result = Gruppi_Anagrafe.IsGruppoAmministratore(codGruppo) >= 1;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica gruppo amministratore: " + ex.ToString(), enumErrorType.ERRORE, "IsGruppoAmministratore");
        }

        return result;
    }

    public static bool Log_ChiudiFileDiLog(long ideFile, bool bVisMsg)
    {
        bool result = false;
        try
        {
            result = true;
        }
        catch (Exception ex)
        {
            if (bVisMsg) ClsException.GestException("Si è verificata la seguente eccezione nella routine di chiusura file di log:" + ex.ToString(), enumErrorType.ERRORE, "Log_ChiudiFileDiLog");
        }

        return result;
    }

    public static bool Log_ScriviFileDiLog(long ideFile, string rigaDaScrivere, bool bVisMsg)
    {
        bool result = false;
        try
        {
            result = true;
        }
        catch (Exception ex)
        {
            if (bVisMsg) ClsException.GestException("Si è verificata la seguente eccezione nella routine di scrittura su file di log:" + ex.ToString(), enumErrorType.ERRORE, "Log_ScriviFileDiLog");
        }

        return result;
    }

    /// <summary>
    /// Builds a comma-separated list of the user's group codes in table order, either plain or as
    /// quoted SQL literals. The result is true whenever the query succeeds, even with no groups.
    /// </summary>
    public static bool GetGruppiAppartenenzaUtente(string utente, out string strGruppiSepDaVirgola, bool bCreaStringaPerSQL, bool bVisMsgUtenteAssociatoANessunGruppo)
    {
        bool result = false;
        strGruppiSepDaVirgola = string.Empty;
        try
        {
            foreach (Gruppi_AssociazioneUtenti item in Gruppi_AssociazioneUtenti.GetBy_Utente(utente))
            {
                // Doubles embedded single quotes for the SQL form. For groups A and O'B the SQL
                // form is 'A','O''B' and the plain form is A,O'B. A null code becomes '' in the
                // SQL form.
                string codGruppoSql = item.CodGruppo == null ? null : item.CodGruppo.Replace("'", "''");
                if (strGruppiSepDaVirgola.Equals(string.Empty))
                {
                    if (bCreaStringaPerSQL)
                        strGruppiSepDaVirgola = "'" + codGruppoSql + "'";
                    else
                        strGruppiSepDaVirgola = item.CodGruppo;
                }
                else if (bCreaStringaPerSQL)
                {
                    strGruppiSepDaVirgola = strGruppiSepDaVirgola + ",'" + codGruppoSql + "'";
                }
                else
                {
                    strGruppiSepDaVirgola = strGruppiSepDaVirgola + "," + item.CodGruppo;
                }
            }

            // An empty list gives an error message only when the caller asks for it, and the
            // method still returns true.
            if (strGruppiSepDaVirgola.Equals(string.Empty) && bVisMsgUtenteAssociatoANessunGruppo)
            {
                ClsException.GestException("L'utente " + utente + " non risulta essere associato a nessun gruppo di utenti", enumErrorType.ERRORE, "GetGruppiAppartenenzaUtente");
            }

            result = true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca gruppi di appartenenza dell'utente:" + ex.ToString(), enumErrorType.ERRORE, "GetGruppiAppartenenzaUtente");
        }

        return result;
    }

    public static bool ApriCartellaConProgrammaPredefinito(string pathFile, bool bVisMsg)
    {
        bool result = false;
        try
        {
            dynamic val = null;
            // Creates a COM object from the CLSID through late binding, opens pathFile with its
            // Workbooks.Open, and makes it visible. Any COM or binding failure is caught below.
            val = Activator.CreateInstance(Type.GetTypeFromCLSID(new Guid("00024500-0000-0000-C000-000000000046")));
            val.Workbooks.Open(pathFile);
            val.Visible = true;
            result = true;
        }
        catch (Exception ex)
        {
            if (bVisMsg) ClsException.GestException("Si è verificata la seguente eccezione nella routine di apertura file-cartella con programma predefinito:" + ex.ToString(), enumErrorType.ERRORE, "ApriCartellaConProgrammaPredefinito");
        }

        return result;
    }

    /// <summary>
    /// Copies the update folder from the first parameters row into VELTADEXPathAggiornamenti.txt in
    /// the application folder. With no rows nothing is written, and the method still returns true.
    /// </summary>
    public static bool ScriviCartellaAggiornamenti()
    {
        try
        {
            Parametri_Collection parametri_Collection = Parametri.GetAllCollection();
            if (parametri_Collection.Count > 0)
            {
                string cartellaAggiornamenti = parametri_Collection[0].CartellaAggiornamenti;
                // A blank folder is written as a single space, so the file still has one line.
                // AggiornamentiDisponibili trims it to empty and reports the same no-lines
                // message.
                if (cartellaAggiornamenti.Trim().Equals(string.Empty)) cartellaAggiornamenti = " ";
                // The file name is appended to PATH_APPLICAZIONE with no separator added, and any
                // existing content is replaced.
                File.WriteAllText(PATH_APPLICAZIONE + "VELTADEXPathAggiornamenti.txt", cartellaAggiornamenti);
            }

            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti: '" + ex.Message + "'. Verificare Aggiornamento Lanveren.Model alla versione corrente. ", enumErrorType.ERRORE, "ScriviCartellaAggiornamenti");
            return false;
        }
    }

    /// <summary>
    /// Seeds the counter file in the shared update folder with "0" only when the folder exists and
    /// the file is absent; an existing counter is never overwritten.
    /// </summary>
    public static bool ScriviNuovoFileAggNumber(string percorsoAggiornamenti)
    {
        try
        {
            if (percorsoAggiornamenti != null && Directory.Exists(percorsoAggiornamenti))
            {
                string path = Path.Combine(percorsoAggiornamenti, "VELTADEXAggNumber.txt");
                if (!File.Exists(path))
                {
                    File.WriteAllText(path, "0");
                }
            }

            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella procedura di controllo aggiornamenti: '" + ex.Message + "'. Verificare Aggiornamento Lanveren.Model alla versione corrente. ", enumErrorType.ERRORE, "ScriviNuovoFileAggNumber");
            return false;
        }
    }

    /// <summary>
    /// Reads the flag from the first parameters row. With no rows bPermessi is false and the result
    /// is still true; only an exception gives false.
    /// </summary>
    public static bool AggiornamentiAutomaticiPermessi(out bool bPermessi)
    {
        try
        {
            bPermessi = false;
            Parametri_Collection parametri_Collection = Parametri.GetAllCollection();
            if (parametri_Collection.Count > 0)
            {
                bPermessi = ClsBoolean.GetBool(parametri_Collection[0].AggiornamentiAutomatici);
            }

            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica aggiornamenti automatici permessi:" + ex.ToString(), enumErrorType.ERRORE, "AggiornamentiAutomaticiPermessi");
            bPermessi = false;
            return false;
        }
    }

    /// <summary>
    /// Fields are not zero-padded. Day 5, month 3, hour 9, minute 7, second 3 and millisecond 45
    /// give "5_3_&lt;year&gt;_9_7_3_45", so the text neither has a fixed length nor sorts in time
    /// order.
    /// </summary>
    public static string GetDataSistemaFormattata()
    {
        DateTime now = DateTime.Now;
        return now.Day + "_" + now.Month + "_" + now.Year + "_" + now.Hour + "_" + now.Minute + "_" + now.Second + "_" + now.Millisecond;
    }

    /// <summary>
    /// Version used for the local counter file: it shows information-level messages only when
    /// bInviaMessaggio is set. The first line must parse as an int, and int.TryParse accepts
    /// surrounding spaces.
    /// </summary>
    private static bool GetValoreFileDegliAggiornamenti(bool bInviaMessaggio, string pathAggNumber, ref int valoreAggNumber)
    {
        string[] array = File.ReadAllLines(pathAggNumber);
        if (array.Length == 0)
        {
            if (bInviaMessaggio) ClsException.GestException("Nel file VELTADEXAggNumber.txt  non risulta che ci siano righe", enumErrorType.INFORMAZIONE, "GetValoreFileDegliAggiornamenti");
            return false;
        }

        if (!int.TryParse(array[0], out valoreAggNumber))
        {
            if (bInviaMessaggio) ClsException.GestException("Nel file VELTADEXAggNumber.txt la prima riga non ha un valore numerico valido", enumErrorType.INFORMAZIONE, "GetValoreFileDegliAggiornamenti");
            return false;
        }

        return true;
    }

    /// <summary>
    /// Returns true only when the shared counter is greater than the local one, after warning the
    /// user. Every failure, and every call after the first in a process, gives false.
    /// </summary>
    public static bool AggiornamentiDisponibili()
    {
        try
        {
            if (bTestSwAggiornato)
                return false;
            // The guard is set before any check, so a denied or failed check is not retried until
            // TestSwAggiornato is reset.
            bTestSwAggiornato = true;
            // The result is ignored, because bPermessi is false on failure as well as when the
            // parameter is off; either way the method stops here.
            AggiornamentiAutomaticiPermessi(out var bPermessi);
            if (!bPermessi) return false;
            string[] files = Directory.GetFiles(PATH_APPLICAZIONE, "VELTADEXAggNumber.txt");
            // A missing local counter is created with "1" and the check continues with it. With a
            // shared counter seeded at "0" by ScriviNuovoFileAggNumber, no update is flagged until
            // the shared value exceeds 1.
            if (files.Length == 0)
            {
                ClsException.GestException("Nella cartella " + PATH_APPLICAZIONE + " non è stato trovato il file VELTADEXAggNumber.txt", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                File.WriteAllText(PATH_APPLICAZIONE + "VELTADEXAggNumber.txt", "1");
                files = new[] { PATH_APPLICAZIONE + "VELTADEXAggNumber.txt" };
            }
            else if (files.Length > 1)
            {
                ClsException.GestException("Nella cartella " + PATH_APPLICAZIONE + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                return false;
            }

            int valoreAggNumber = 0;
            // A bad local counter gives an information message and stops the check.
            if (!GetValoreFileDegliAggiornamenti(bInviaMessaggio: true, files[0], ref valoreAggNumber))
            {
                return false;
            }

            // VELTADEXPathAggiornamenti.txt is written by ScriviCartellaAggiornamenti from the
            // database parameters. Only its first line is used, as the path of the shared update
            // folder.
            files = Directory.GetFiles(PATH_APPLICAZIONE, "VELTADEXPathAggiornamenti.txt");
            if (files.Length == 0)
            {
                ClsException.GestException("Nella cartella " + PATH_APPLICAZIONE + " non è stato trovato il file VELTADEXPathAggiornamenti.txt", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                return false;
            }

            if (files.Length > 1)
            {
                ClsException.GestException("Nella cartella " + PATH_APPLICAZIONE + " è stato trovato più di un file che corrisponde al pattern VELTADEXPathAggiornamenti.txt", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                return false;
            }

            string[] array = File.ReadAllLines(files[0]);
            if (array.Length == 0)
            {
                ClsException.GestException("Nel file VELTADEXPathAggiornamenti.txt  non risulta che ci siano righe", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                return false;
            }

            // Only the first line is used; it is trimmed, then checked for blank, existence of the
            // folder, and a single counter file inside it.
            string text = array[0].Trim();
            if (text.Trim() == "")
            {
                ClsException.GestException("Nel file VELTADEXPathAggiornamenti.txt  non risulta che ci siano righe", enumErrorType.INFORMAZIONE, "AggiornamentiDisponibili");
                return false;
            }

            if (!Directory.Exists(text))
            {
                ClsException.GestException("La cartella che distribuisce gli aggiornamenti (" + text + ") non esiste o non è raggiungibile.", enumErrorType.ERRORE, "AggiornamentiDisponibili");
                return false;
            }

            files = Directory.GetFiles(text, "VELTADEXAggNumber.txt");
            if (files.Length == 0)
            {
                ClsException.GestException("Nella cartella " + text + " non è stato trovato il file VELTADEXAggNumber.txt", enumErrorType.ERRORE, "AggiornamentiDisponibili");
                return false;
            }

            if (files.Length > 1)
            {
                ClsException.GestException("Nella cartella " + text + " è stato trovato più di un file che corrisponde al pattern VELTADEXAggNumber.txt", enumErrorType.ERRORE, "AggiornamentiDisponibili");
                return false;
            }

            int valoreAggNumber2 = 0;
            // The shared counter is read with the overload that always shows error-level messages.
            if (!GetValoreFileDegliAggiornamenti(files[0], ref valoreAggNumber2))
            {
                return false;
            }

            // Strict comparison: local 3 against shared 5 gives the warning and true; equal
            // counters, or a local counter above the shared one, give false.
            if (valoreAggNumber < valoreAggNumber2)
            {
                ClsSecurity clsSecurity = new ClsSecurity(null);
                // Users enabled for the GESTIONE_BAK_UTENTI module get one extra line in the
                // warning text.
                bool num = clsSecurity.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.GESTIONE_BAK_UTENTI, false);
                string text2 = "Attenzione! Sono stati rilevati degli aggiornamenti di Business File che devono essere obbligatoriamente installati." + Environment.NewLine + Environment.NewLine + "Per eseguire l’aggiornamento occorre: " + Environment.NewLine + Environment.NewLine + "- Chiudere tutte le sessioni di Business File" + Environment.NewLine + Environment.NewLine;
                if (num)
                {
                    text2 += "- Chiudere tutte le sessioni di Business " + Environment.NewLine + Environment.NewLine;
                }

                text2 += "SE SI PROSEGUE SENZA ESEGUIRE L’AGGIORNAMENTO, NON VERRÀ GARANTITO IL CORRETTO FUNZIONAMENTO DEL PROGRAMMA" + Environment.NewLine + Environment.NewLine;
                ClsException.GestException(text2, enumErrorType.ATTENZIONE, "AggiornamentiDisponibili");
                return true;
            }

            return false;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica aggiornamenti disponibili:" + ex.ToString(), enumErrorType.ERRORE, "AggiornamentiDisponibili");
            return false;
        }
    }

    /// <summary>
    /// Same parsing as the overload above, but it always reports failures as errors.
    /// </summary>
    private static bool GetValoreFileDegliAggiornamenti(string pathAggNumber, ref int valoreAggNumber)
    {
        string[] array = File.ReadAllLines(pathAggNumber);
        if (array.Length == 0)
        {
            ClsException.GestException("Nel file VELTADEXAggNumber.txt non risulta che ci siano righe", enumErrorType.ERRORE, "GetValoreFileDegliAggiornamenti");
            return false;
        }

        if (!int.TryParse(array[0], out valoreAggNumber))
        {
            ClsException.GestException("Nel file VELTADEXAggNumber.txt la prima riga non ha un valore numerico valido", enumErrorType.ERRORE, "GetValoreFileDegliAggiornamenti");
            return false;
        }

        return true;
    }

    /// <summary>
    /// Creates the subkey when missing, otherwise opens it for writing, then sets the string value.
    /// Any failure, such as missing rights under HKLM, shows the fixed no-admin message and returns
    /// false.
    /// </summary>
    public static bool RegWinSettaValoreStringa(RegistryKey hKey, string subKey, string nomeStringa, string valore)
    {
        try
        {
            if (!RegWinEsistenzaChiave(hKey, subKey))
                hKey.CreateSubKey(subKey, RegistryKeyPermissionCheck.ReadWriteSubTree).SetValue(nomeStringa, valore);
            else
                hKey.OpenSubKey(subKey, RegistryKeyPermissionCheck.ReadWriteSubTree).SetValue(nomeStringa, valore);
            return true;
        }
        catch
        {
            ClsException.GestException(enumErrore.ClsFramework_LetturaRegeditNoAdmin, enumErrorType.INFORMAZIONE);
        }

        return false;
    }

    /// <summary>
    /// A missing key gives false without a message; an exception, for example from access rights,
    /// gives false with an error message.
    /// </summary>
    public static bool RegWinEsistenzaChiave(RegistryKey hKey, string subKey)
    {
        try
        {
            if (hKey.OpenSubKey(subKey) == null)
                return false;
            else
                return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di verifica esistenza chiave nel registro di windows:" + ex.ToString(), enumErrorType.ERRORE, "RegWinEsistenzaChiave");
            return false;
        }
    }

    /// <summary>
    /// The result tells only whether an exception escaped, and a missing key or value still returns
    /// true. bChiaveInesistente tells the two cases apart, and when the key or value is missing
    /// valoreRet ends up null, not empty, because RegWinApriChiave sets it.
    /// </summary>
    public static bool RegWinTrovaValoreStringa(RegistryKey hKey, string subKey, string stringa, out string valoreRet, out bool bChiaveInesistente)
    {
        bChiaveInesistente = true;
        valoreRet = string.Empty;
        try
        {
            if (!RegWinApriChiave(hKey, subKey, stringa, out valoreRet))
                bChiaveInesistente = true;
            else
                bChiaveInesistente = false;
            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di ottenimento valore stringa del registro di windows:" + ex.ToString(), enumErrorType.INFORMAZIONE, "RegWinTrovaValoreStringa");
            return false;
        }
    }

    /// <summary>
    /// False when the subkey or the named value is absent; a present value of any registry type is
    /// returned through ToString.
    /// </summary>
    private static bool RegWinApriChiave(RegistryKey hKey, string subKey, string stringa, out string valoreRet)
    {
        valoreRet = null;
        try
        {
            RegistryKey registryKey = hKey.OpenSubKey(subKey);
            if (registryKey != null)
            {
                object value = registryKey.GetValue(stringa);
                if (value == null)
                    return false;
                valoreRet = value.ToString();
            }
            else
                return false;
            return true;
        }
        catch (Exception ex)
        {
            ClsException.GestException("Si è verificata la seguente eccezione nella routine di apertura chiave del registro di windows:" + ex.ToString(), enumErrorType.ERRORE, "RegWinApriChiave");
            return false;
        }
    }

    /// <summary>
    /// Null when the parameters table has no rows, otherwise the raw folder from the first row,
    /// which may be empty.
    /// </summary>
    public static string LeggiPercorsoAggiornamenti()
    {
        string result = null;
        Parametri_Collection parametri_Collection = Parametri.GetAllCollection();
        if (parametri_Collection.Count > 0)
        {
            result = parametri_Collection[0].CartellaAggiornamenti;
        }

        return result;
    }

    /// <summary>
    /// Three states for the temporary-file check; the field starts at chkNonControllato.
    /// </summary>
    public enum chkFileTmp
    {
        chkNonControllato = 0,
        chkControllatoAbilitato = 1,
        chkControllatoDisabilitato = 2
    }

    public enum enumMessaggeType
    {
        MESSAGGEBOX = 0,
        ARRAY_DI_MESSAGGI = 1,
        LOG_DI_MESSAGGI = 2
    }
}
