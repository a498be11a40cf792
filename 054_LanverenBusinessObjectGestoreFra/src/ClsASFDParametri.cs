/*
 * Loads, validates and saves the first ASFD_Parametri row as a business object of folder paths,
 * boolean switches, category ids and counters. GetRecordParametri reads every row, keeps index 0
 * and maps it through GetAsfdParametroByDb, which turns "S"/"N" text into booleans.
 * ValorizzaRecordByDB maps the other way for Update and Insert, and Update runs Valida first
 * unless told to bypass it. The static getters re-read the row on every call and fall back to 0,
 * false or an empty string when it is absent or reading throws. The control code goes through
 * separate static calls on ASFD_Parametri.
 */
using System;
using System.Linq;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;


namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsASFDParametri : Cls_Base
    {
        //Definizione nome classe
        private const String NomeClasse = "ClsASFDParametri";

        //Proprietà Statiche
        public static object senderStatico = null;



        #region Proprietà

        private int? _id;
        private string _PathBaseFileFirmati;
        private string _PathBaseLottiFirmati;
        private string _PathBaseLottiMasterizzati;
        private DateTime? _UltimaModificaTipiDocumento;
        /// <summary>
        /// Each bool below is stored in the record as "S" or "N". GetAsfdParametroByDb and
        /// ValorizzaRecordByDB convert between the two forms.
        /// </summary>
        private bool _ControlloValiditaCertificatoFirmaDigitale;
        private bool _VerificaCRL;
        private bool _RichiediTimestamp;
        private bool _ProgrNumericiDaUno;
        private bool _ServizioArchiviazioneSostitutiva;
        private string _PathBaseFilePostel;
        private bool _CreazioneXmlPostelInChiusuraLotti;
        private string _CodGruppo;
        private string _PathPacchettiVersamento;
        private int? _idCategorieRicevute;
        private int? _idCatIndicePdV;
        private int? _idCatIndicePdD;
        private int? _idCatRappContrInteg;
        private short? _NumMinAnniVerif;
        private short? _NumGGAvviso;
        private string _CodGruppoVerificatore;
        private int? _PercentualeControlloIntegrita;
        private bool _AmmettiTutteLeEsten;
        /// <summary>
        /// Not copied by GetAsfdParametroByDb or ValorizzaRecordByDB. The code value is read and
        /// written only through GetCodiceControllo and SetCodiceControllo.
        /// </summary>
        private string _codiceChk = string.Empty;

        public int? id
        {
            get { return _id; }
            set { _id = value; }
        }

        public string PathBaseFileFirmati
        {
            get { return _PathBaseFileFirmati; }
            set { _PathBaseFileFirmati = value; }
        }

        public string PathBaseLottiFirmati
        {
            get { return _PathBaseLottiFirmati; }
            set { _PathBaseLottiFirmati = value; }
        }

        public string PathBaseLottiMasterizzati
        {
            get { return _PathBaseLottiMasterizzati; }
            set { _PathBaseLottiMasterizzati = value; }
        }

        public DateTime? UltimaModificaTipiDocumento
        {
            get { return _UltimaModificaTipiDocumento; }
            set { _UltimaModificaTipiDocumento = value; }
        }

        public bool ControlloValiditaCertificatoFirmaDigitale
        {
            get { return _ControlloValiditaCertificatoFirmaDigitale; }
            set { _ControlloValiditaCertificatoFirmaDigitale = value; }
        }

        public bool VerificaCRL
        {
            get { return _VerificaCRL; }
            set { _VerificaCRL = value; }
        }

        public bool RichiediTimestamp
        {
            get { return _RichiediTimestamp; }
            set { _RichiediTimestamp = value; }
        }

        public bool ProgrNumericiDaUno
        {
            get { return _ProgrNumericiDaUno; }
            set { _ProgrNumericiDaUno = value; }
        }

        public bool ServizioArchiviazioneSostitutiva
        {
            get { return _ServizioArchiviazioneSostitutiva; }
            set { _ServizioArchiviazioneSostitutiva = value; }
        }

        public string PathBaseFilePostel
        {
            get { return _PathBaseFilePostel; }
            set { _PathBaseFilePostel = value; }
        }

        public bool CreazioneXmlPostelInChiusuraLotti
        {
            get { return _CreazioneXmlPostelInChiusuraLotti; }
            set { _CreazioneXmlPostelInChiusuraLotti = value; }
        }

        public string CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }

        public string PathPacchettiVersamento
        {
            get { return _PathPacchettiVersamento; }
            set { _PathPacchettiVersamento = value; }
        }

        public int? idCategorieRicevute
        {
            get { return _idCategorieRicevute; }
            set { _idCategorieRicevute = value; }
        }

        public int? idCatIndicePdV
        {
            get { return _idCatIndicePdV; }
            set { _idCatIndicePdV = value; }
        }

        public int? idCatIndicePdD
        {
            get { return _idCatIndicePdD; }
            set { _idCatIndicePdD = value; }
        }

        public int? idCatRappContrInteg
        {
            get { return _idCatRappContrInteg; }
            set { _idCatRappContrInteg = value; }
        }

        public short? NumMinAnniVerif
        {
            get { return _NumMinAnniVerif; }
            set { _NumMinAnniVerif = value; }
        }

        public short? NumGGAvviso
        {
            get { return _NumGGAvviso; }
            set { _NumGGAvviso = value; }
        }

        public string CodGruppoVerificatore
        {
            get { return _CodGruppoVerificatore; }
            set { _CodGruppoVerificatore = value; }
        }

        public int? PercentualeControlloIntegrita
        {
            get { return _PercentualeControlloIntegrita; }
            set { _PercentualeControlloIntegrita = value; }
        }

        public bool AmmettiTutteLeEsten
        {
            get { return _AmmettiTutteLeEsten; }
            set { _AmmettiTutteLeEsten = value; }
        }

        public string CodiceChk { get => _codiceChk; set => _codiceChk = value; }
        #endregion


        #region Costruttori

        /// <summary>
        /// Uses Cls_Base's parameterless constructor. Objects read from the database use the other
        /// overload with senderStatico instead.
        /// </summary>
        public ClsASFDParametri()
        {
        }

        public ClsASFDParametri(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        /// <summary>
        /// Setta l'ultima modifica ai tipi documento
        /// </summary>
        public static Boolean SetTimeStampModifiche()
        {
            // Reads the current row, stamps it with local time and saves it. Update(true) skips
            // Valida, so path rules are not rechecked. Any exception, including one raised when no
            // row exists, makes the method return false.
            try
            {
                ClsASFDParametri currRecord = GetRecordParametri();
                currRecord.UltimaModificaTipiDocumento = System.DateTime.Now;
                currRecord.Update(true);
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        public static ClsASFDParametri GetRecordParametri()
        {
            try
            {
                // Loads the whole collection. Only the first element is used and the others are
                // ignored.
                ASFD_Parametri_Collection parametri = ASFD_Parametri.GetAllCollection();
                // With an empty table the method returns null without logging. Callers such as the
                // static getters test for null before using the result.
                if (parametri.Count() > 0)
                {
                    return GetAsfdParametroByDb(parametri[0]);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetRecordParametri");
                return null;
            }
        }

        /// <summary>
        /// Only the exact text "S" becomes true. "N", "s", null or any other value give false. For
        /// example, "s" maps to false and is saved back as "N".
        /// </summary>
        private static ClsASFDParametri GetAsfdParametroByDb(ASFD_Parametri param)
        {
            return new ClsASFDParametri(senderStatico)
            {
                ControlloValiditaCertificatoFirmaDigitale = (param.ControlloValiditaCertificatoFirmaDigitale == "S" ? true : false),
                CreazioneXmlPostelInChiusuraLotti = (param.CreazioneXmlPostelInChiusuraLotti == "S" ? true : false),
                id = param.id,
                PathBaseFileFirmati = param.PathBaseFileFirmati,
                PathBaseFilePostel = param.PathBaseFilePostel,
                PathBaseLottiFirmati = param.PathBaseLottiFirmati,
                PathBaseLottiMasterizzati = param.PathBaseLottiMasterizzati,
                ProgrNumericiDaUno = (param.ProgrNumericiDaUno == "S" ? true : false),
                RichiediTimestamp = (param.RichiediTimestamp == "S" ? true : false),
                ServizioArchiviazioneSostitutiva = (param.ServizioArchiviazioneSostitutiva == "S" ? true : false),
                UltimaModificaTipiDocumento = param.UltimaModificaTipiDocumento,
                VerificaCRL = (param.VerificaCRL == "S" ? true : false),
                CodGruppo = param.CodGruppo,
                PathPacchettiVersamento = param.PathPacchettiVersamento,
                idCategorieRicevute = param.idCategorieRicevute,
                idCatIndicePdV = param.idCatIndicePdV,
                idCatIndicePdD = param.idCatIndicePdD,
                idCatRappContrInteg = param.idCatRappContrInteg,
                NumMinAnniVerif = param.NumMinAnniVerif,
                NumGGAvviso = param.NumGGAvviso,
                CodGruppoVerificatore = param.CodGruppoVerificatore,
                PercentualeControlloIntegrita = param.PercentualeControlloIntegrita,
                AmmettiTutteLeEsten = (param.AmmettiTutteLeEsten == "S" ? true : false)
            };
        }

        public int Update()
        {
            // Saves with validation on, so a rejected change returns -1.
            return this.Update(false);
        }

        /// <summary>
        /// Returns -1 when Valida rejects the data and 0 when an exception is logged. Otherwise it
        /// returns the row count reported by record.Update.
        /// </summary>
        public int Update(Boolean ByPassValidazione)
        {
            try
            {
                // The record is built before validation, but it is only written after Valida
                // passes, or when ByPassValidazione is true.
                ASFD_Parametri record = ValorizzaRecordByDB();

                if (!ByPassValidazione && !Valida())
                {
                    return -1;
                }

                int rowsAffected = record.Update();

                return rowsAffected;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }

        }

        /// <summary>
        /// Does not call Valida. It returns the inserted row count, or 0 after logging an
        /// exception.
        /// </summary>
        public int Insert()
        {
            try
            {
                ASFD_Parametri record = ValorizzaRecordByDB();
                // The id property is ignored and the new row always gets id 1, which
                // GetRecordParametri then treats as the first row.
                record.id = 1;
                int rowsAffected = record.Insert();

                return rowsAffected;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Builds a fresh ASFD_Parametri from the current property values, including id, which
        /// tells record.Update which row to write.
        /// </summary>
        private ASFD_Parametri ValorizzaRecordByDB()
        {
            try
            {
                // Mirror of GetAsfdParametroByDb: true becomes "S" and false becomes "N". Adding a
                // field means updating both methods.
                return new ASFD_Parametri()
                {
                    PathBaseFileFirmati = PathBaseFileFirmati,
                    PathBaseFilePostel = PathBaseFilePostel,
                    PathBaseLottiFirmati = PathBaseLottiFirmati,
                    PathBaseLottiMasterizzati = PathBaseLottiMasterizzati,
                    id = id,
                    UltimaModificaTipiDocumento = UltimaModificaTipiDocumento,
                    CreazioneXmlPostelInChiusuraLotti = (CreazioneXmlPostelInChiusuraLotti ? "S" : "N"),
                    ProgrNumericiDaUno = (ProgrNumericiDaUno ? "S" : "N"),
                    RichiediTimestamp = (RichiediTimestamp ? "S" : "N"),
                    ServizioArchiviazioneSostitutiva = (ServizioArchiviazioneSostitutiva ? "S" : "N"),
                    VerificaCRL = (VerificaCRL ? "S" : "N"),
                    CodGruppo = CodGruppo,
                    PathPacchettiVersamento = PathPacchettiVersamento,
                    idCategorieRicevute = idCategorieRicevute,
                    idCatIndicePdV = idCatIndicePdV,
                    idCatIndicePdD = idCatIndicePdD,
                    idCatRappContrInteg = idCatRappContrInteg,
                    NumMinAnniVerif = NumMinAnniVerif,
                    NumGGAvviso = NumGGAvviso,
                    CodGruppoVerificatore = CodGruppoVerificatore,
                    PercentualeControlloIntegrita = PercentualeControlloIntegrita,
                    AmmettiTutteLeEsten = (AmmettiTutteLeEsten ? "S" : "N"),
                    ControlloValiditaCertificatoFirmaDigitale=(ControlloValiditaCertificatoFirmaDigitale?"S":"N")
                };
            }
            catch (Exception ex)
            {
                // On failure the error is logged and null goes back to Update or Insert.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Compares the new values with the stored row and checks the folders on disk. Checks run
        /// in order, and the first failure logs one message and returns false.
        /// </summary>
        public bool Valida()
        {
            // Runs outside the try, so the stored row is read before any rule is checked.
            ClsASFDParametri currRecord = GetRecordParametri();

            try
            {
                // Clearing a path is refused only when the stored value is non-empty. With stored
                // "" or null, a new "" passes this rule.
                if (String.IsNullOrEmpty(PathBaseFileFirmati) && !String.IsNullOrEmpty(currRecord.PathBaseFileFirmati))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Non è possibile azzerare la cartella base dei file firmati. ", enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (String.IsNullOrEmpty(PathBaseLottiFirmati) && !String.IsNullOrEmpty(currRecord.PathBaseLottiFirmati))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Non è possibile azzerare la cartella base dei lotti firmati. ", enumErrorType.ERRORE, "Valida");
                    return false;
                }

                if (String.IsNullOrEmpty(PathBaseLottiMasterizzati) && !String.IsNullOrEmpty(currRecord.PathBaseLottiMasterizzati))
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Non è possibile azzerare la cartella base dei lotti masterizzati. ", enumErrorType.ERRORE, "Valida");
                    return false;
                }

                // Folder existence is checked only for non-empty values, and PathBaseFileFirmati
                // is not checked on disk at all. The second argument to EsistenzaCartella is true
                // here and for PathPacchettiVersamento, but false for PathBaseLottiMasterizzati.
                if (!string.IsNullOrEmpty(PathBaseLottiFirmati) && !ClsGestoreFiles.EsistenzaCartella(PathBaseLottiFirmati, true))
                {
                    ClsException.GestException(enumErrore.PercorsoVoceNoNTrovato, enumErrorType.ERRORE, new string[] { PathBaseLottiFirmati, "" });
                    return false;
                }

                if (!string.IsNullOrEmpty(PathBaseLottiMasterizzati) && !ClsGestoreFiles.EsistenzaCartella(PathBaseLottiMasterizzati, false))
                {
                    ClsException.GestException(enumErrore.PercorsoVoceNoNTrovato, enumErrorType.ERRORE, new string[] { PathBaseLottiMasterizzati, "" });
                    return false;
                }

                if (!string.IsNullOrEmpty(PathPacchettiVersamento) && !ClsGestoreFiles.EsistenzaCartella(PathPacchettiVersamento, true))
                {
                    ClsException.GestException(enumErrore.PercorsoVoceNoNTrovato, enumErrorType.ERRORE, new string[] { PathPacchettiVersamento, "" });
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Si è verificata la seguente eccezione nella validazione dei dati. Err: " + ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Each call reloads the row. It returns 0 when the row is missing, when the value is null
        /// or when reading throws, so a stored 0 looks the same as no setting.
        /// </summary>
        public static int getIdCategoriaRicevute()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return 0;
                if (!Parametri.idCategorieRicevute.HasValue)
                    return 0;

                return Parametri.idCategorieRicevute.Value;

            }
            catch
            {
                return 0;
            }

        }

        /// <summary>
        /// Same pattern as getIdCategoriaRicevute, for idCatIndicePdV.
        /// </summary>
        public static int getidCatIndicePdV()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return 0;
                if (!Parametri.idCatIndicePdV.HasValue)
                    return 0;

                return Parametri.idCatIndicePdV.Value;

            }
            catch
            {
                return 0;
            }

        }

        /// <summary>
        /// Returns false when no row exists or reading throws. Otherwise it returns the stored
        /// flag, where "S" gives true.
        /// </summary>
        public static bool getAmmettiTutteLeEsten()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return false;


                return Parametri.AmmettiTutteLeEsten;

            }
            catch
            {
                return false;
            }

        }

        /// <summary>
        /// Same 0 fallback as the other id getters, for idCatIndicePdD.
        /// </summary>
        public static int getidCatIndicePdD()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return 0;
                if (!Parametri.idCatIndicePdD.HasValue)
                    return 0;

                return Parametri.idCatIndicePdD.Value;

            }
            catch
            {
                return 0;
            }

        }

        /// <summary>
        /// Same 0 fallback as the other id getters, for idCatRappContrInteg.
        /// </summary>
        public static int getidCatRappContrInteg()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return 0;
                if (!Parametri.idCatRappContrInteg.HasValue)
                    return 0;

                return Parametri.idCatRappContrInteg.Value;

            }
            catch
            {
                return 0;
            }

        }

        /// <summary>
        /// Returns "" only when there is no row or reading throws. A stored null comes back as
        /// null.
        /// </summary>
        public static string GetCodGruppoVerificatore()
        {
            try
            {

                ClsASFDParametri Parametri = GetRecordParametri();
                if (Parametri == null) return "";



                return Parametri.CodGruppoVerificatore;

            }
            catch
            {
                return "";
            }

        }

        /// <summary>
        /// Restituisce la cartella base dei lotti firmati
        /// </summary>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static String getCartellaBaseLottiFirmati(out String errore)
        {
            // lascio il valore iniziale vuoto
            errore = "";

            // Returns the path only if a row exists, the path is non-empty and the folder passes
            // EsistenzaCartella. Otherwise it returns "" and errore explains why.
            try
            {
                ClsASFDParametri Parametri = GetRecordParametri();
                // A missing row gets the same message as an empty path, because both mean no base
                // folder is set.
                if (Parametri == null)
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }

                if (String.IsNullOrEmpty(Parametri.PathBaseLottiFirmati))
                {
                    errore = "ATTENZIONE: non è stata impostata la cartella base per i lotti firmati.";
                    return "";
                }

                if (!ClsGestoreFiles.EsistenzaCartella(Parametri.PathBaseLottiFirmati, true))
                {
                    errore = "ATTENZIONE: La cartella impostata come base per i lotti firmati non è più esistente";
                    return "";
                }

                // ritorno la cartella
                return Parametri.PathBaseLottiFirmati;
            }
            catch (Exception ex)
            {
                // Only ex.Message goes into errore, not the stack trace, unlike
                // SetCodiceControllo.
                errore = "ATTENZIONE: errore nella lettura dei dati:" + ex.Message;
                return "";
            }

        }




        /// <summary>
        /// Any exception from ASFD_Parametri.GetCodiceControllo is swallowed without logging, and
        /// String.Empty is returned.
        /// </summary>
        public static string GetCodiceControllo()
        {
            try
            {
                return ASFD_Parametri.GetCodiceControllo();
            }catch (Exception ex)
            {
                return String.Empty;
            }
        }

        public static Boolean SetCodiceControllo(string codice,out string errore)
        {
            // Set before the call so errore still holds String.Empty if
            // ASFD_Parametri.SetCodiceControllo throws before assigning it.
            errore = String.Empty;
            try
            {
                // Returns true only when the record layer reports success. In that case errore
                // keeps whatever that call wrote.
                if (ASFD_Parametri.SetCodiceControllo(codice, out errore))
                    return true;
            }catch (Exception ex)
            {
                errore = ex.ToString();
            }
            // Reached on a false result from the record layer or after an exception. In the second
            // case errore holds the full exception text.
            return false;
        }

       
    }
}
