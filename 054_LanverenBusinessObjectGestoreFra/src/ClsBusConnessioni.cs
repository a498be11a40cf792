/*
 * Holds one stored database connection entry and converts it to and from the
 * Lanveren.Model.DB.BUS_Connessioni record. Loading maps the "S"/"N" columns to booleans and
 * decodes the password according to Converita; saving does the reverse and encrypts the password.
 * The instance test methods pass the current server, database, login, password and type to the
 * data layer, and ValidaDati checks the fields before Update writes them. Delete clears the
 * dependent rows before the entry itself. The static methods load sets of connections filtered by
 * the archive flag and loop over them to check update files or integration state.
 */
#region Referenze
using System;
using System.Data;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using System.IO;
using Newtonsoft.Json;
using System.Xml.XPath;

#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBusConnessioni : Cls_Base
    {
        #region " Attributi"

        /// <summary>
        /// Class name as a constant; nothing else in the class reads it.
        /// </summary>
        private const string NomeClasse = "ClsBusConnessioni";
        /// <summary>
        /// Key of the entry. GetByPK looks it up by this value and Delete uses it to find dependent
        /// rows. When isBusiness is set, ValidaDati requires it to equal the database name.
        /// </summary>
        private string aziendaBusiness;
        private string descrizione;
        private string server;
        private string login;
        /// <summary>
        /// After loading this holds the decoded password, not the stored text, because
        /// GetBUS_ConnessioniGestitiByDB decodes it according to _converita.
        /// </summary>
        private string password;
        private string dB;
        /// <summary>
        /// Stored as "S"/"N" in the record's TipoArcProc column. It selects which list
        /// GetAllCollection(bool) returns and makes both paths required in ValidaDati.
        /// </summary>
        private bool isArcProc;
        private bool isBusiness;
        /// <summary>
        /// Compared trimmed and lower-cased against "sqlserver" in ValidaDati; only that type needs
        /// a login.
        /// </summary>
        private string tipoDatabase;
        /// <summary>
        /// Chooses how the stored password is decoded on load: 1 uses ClsCrypt, 2 uses
        /// ClsEncryptionSecurity, and any other value, including 0 when the column is null, leaves
        /// the text as stored.
        /// </summary>
        private int _converita;
        private string _PathAgg;
        private string _PathRpt;
        private string _PosMenuFeBus;
        private bool _IsSBC;

        #endregion

        #region " Costruttori"

        public ClsBusConnessioni()
        {
        }

        /// <summary>
        /// Passes the caller object to the Cls_Base constructor; the parameterless constructor is
        /// the one used by the static factory methods here.
        /// </summary>
        public ClsBusConnessioni(object sender)
            : base(sender)
        {
        }
        #endregion

        #region " Public Property"
        public string AziendaBusiness
        {
            get
            {
                return aziendaBusiness;
            }
            set
            {
                aziendaBusiness = value;
            }
        }
        public string Descrizione
        {
            get
            {
                return descrizione;
            }
            set
            {
                descrizione = value;
            }
        }
        public string Server
        {
            get
            {
                return server;
            }
            set
            {
                server = value;
            }
        }
        public string Login
        {
            get
            {
                return login;
            }
            set
            {
                login = value;
            }
        }
        /// <summary>
        /// Plain-text password. ValorizzaRecordBUS_ConnessioniByDB encrypts it only when the record
        /// is built for writing.
        /// </summary>
        public string Password
        {
            get
            {
                return password;
            }
            set
            {
                password = value;
            }
        }
        /// <summary>
        /// Backed by the field dB and mapped to the record's DB column.
        /// </summary>
        public string DataBase
        {
            get
            {
                return dB;
            }
            set
            {
                dB = value;
            }
        }
        public bool IsArcProc
        {
            get
            {
                return isArcProc;
            }
            set
            {
                isArcProc = value;
            }
        }
        public bool IsBusiness
        {
            get
            {
                return isBusiness;
            }
            set
            {
                isBusiness = value;
            }
        }
        public string TipoDatabase
        {
            get
            {
                return tipoDatabase;
            }
            set
            {
                tipoDatabase = value;
            }
        }

        /// <summary>
        /// Set from the record on load, but overwritten with 2 in the outgoing record whenever
        /// encryption succeeds.
        /// </summary>
        public int Converita
        {
            get
            {
                return _converita;
            }
            set
            {
                _converita = value;
            }
        }

        public string PathAgg
        {
            get
            {
                return _PathAgg;
            }
            set
            {
                _PathAgg = value;
            }
        }

        public string PathRpt
        {
            get
            {
                return _PathRpt;
            }
            set
            {
                _PathRpt = value;
            }
        }

        public string PosMenuFeBus
        {
            get
            {
                return _PosMenuFeBus;
            }
            set
            {
                _PosMenuFeBus = value;
            }
        }

        /// <summary>
        /// Short code for the connection kind, derived from isArcProc only: true gives "ARC", false
        /// gives "AZI".
        /// </summary>
        public string Tipo
        {
            get
            {
                if (isArcProc)
                    return "ARC";
                else
                    return "AZI";
            }
        }

        /// <summary>
        /// Loaded as true only when the column is exactly "S"; a null or any other value gives
        /// false.
        /// </summary>
        public bool IsSBC
        {
            get
            {
                return _IsSBC;
            }
            set
            {
                _IsSBC = value;
            }
        }
        #endregion

        #region " Public Method "
        /// <summary>
        /// Returns the result of the data-layer test and drops its out flag. Validation and the
        /// static integration loops use this call to skip unusable entries.
        /// </summary>
        public bool ValidaConnessione()
        {
            string msgErrore = string.Empty;
            bool bConnessioneValida = false;

            return Lanveren.Model.DB.BUS_Connessioni.TestConnessione(this.isArcProc, this.isBusiness, this.server, this.dB, this.login, this.password, this.tipoDatabase, out bConnessioneValida);

        }

        public bool TestIstanzaConnessione(out string err)
        {
          
            // Unlike TestConnessione, the archive and business flags are not passed. Only the raw
            // instance parameters are tested, and the failure text comes back through err.
            return Lanveren.Model.DB.BUS_Connessioni.TestIstanzaConnessione( this.server, this.dB, this.login, this.password, this.tipoDatabase, out err);

        }

        /// <summary>
        /// Same data-layer call as ValidaConnessione, but it also returns the out flag so the
        /// caller can read it separately from the return value.
        /// </summary>
        public bool TestConnessione(out bool bConnessioneValida)
        {
            string msgErrore = string.Empty;

            return Lanveren.Model.DB.BUS_Connessioni.TestConnessione(this.isArcProc, this.isBusiness, this.server, this.dB, this.login, this.password, this.tipoDatabase, out bConnessioneValida);

        }

        public bool GetElencoPathAgg(out bool bConnessioneValida, ref DataTable dtPathAgg, ref string Err)
        {
            string msgErrore = string.Empty;

            // Fills dtPathAgg with the update paths read through this connection; the caller
            // supplies the table by ref.
            return Lanveren.Model.DB.BUS_Connessioni.GetElencoPathAgg(this.isArcProc, this.isBusiness, this.server, this.dB, this.login, this.password, this.tipoDatabase, out bConnessioneValida, ref dtPathAgg, ref Err);
        }

        public bool GetElencoPathRpt(out bool bConnessioneValida, ref DataTable dtPathAgg, ref string Err)
        {
            string msgErrore = string.Empty;
            // Same pattern as GetElencoPathAgg but for report paths; the ref table keeps the name
            // dtPathAgg here too.
            return Lanveren.Model.DB.BUS_Connessioni.GetElencoPathRpt(this.isArcProc, this.isBusiness, this.server, this.dB, this.login, this.password, this.tipoDatabase, out bConnessioneValida, ref dtPathAgg, ref Err);
        }

        public bool ValidaDati()
        {
            // Default overload: the connection is always tested after the field checks.
            return ValidaDati(true);
        }
        /// <summary>
        /// Checks run cheapest first and stop at the first failure, each reported through
        /// ClsException with ATTENZIONE. The order is: required fields, description length, live
        /// connection test (only when IsTestConnessione), folder checks for archive entries, and
        /// the name match for business entries. Any exception is reported the same way and returns
        /// false.
        /// </summary>
        public bool ValidaDati(bool IsTestConnessione)
        {
            
            try
            {
                // The non-short-circuit | is harmless here because both sides only compare the
                // field.
                if ((aziendaBusiness == null) | (aziendaBusiness == string.Empty))
                {
                    ClsException.GestException("Il nome azienda non può essere nullo.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }
                // Precedence makes this (login null or empty) && type is sqlserver, so other
                // database types may have an empty login. The type is only read when the login is
                // missing, so a null TipoDatabase together with an empty login throws, and the
                // catch turns that into false.
                if ((login == null) | (login == string.Empty) && this.tipoDatabase.Trim().ToLower() == "sqlserver")
                {
                    ClsException.GestException("Il login non può essere nullo.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }
                if ((server == null) | (server == string.Empty))
                {
                    ClsException.GestException("Il nome server non può essere nullo.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }
                if ((dB == null) | (dB == string.Empty))
                {
                    ClsException.GestException("In nome database  non può essere nullo.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }

                if (string.IsNullOrEmpty(this.Descrizione))
                {
                    ClsException.GestException("La descrizione non può essere vuota.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }

                // The limit is inclusive: 100 characters pass and 101 fail.
                if (this.Descrizione.Length > 100)
                {
                    ClsException.GestException("La descrizione del database non può superare i 100 caratteri.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }
              
                // Runs after the field checks, so a network round trip only happens when the
                // fields are present.
                if (IsTestConnessione && !ValidaConnessione())
                {
                    ClsException.GestException(string.Format("Attenzione i dati per la connessione non sono validi."), enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }

                // Archive entries need both the report and the update folder, and each must exist
                // and be writable from this process.
                if (this.isArcProc)
                {
                    string msg = "";

                    // Controllo il path.
                    if (!ControlloPath(this.PathRpt, "report", out msg))
                    {
                        ClsException.GestException(msg, enumErrorType.ATTENZIONE, "ValidaDati");
                        return false;
                    }
                    if (!ControlloPath(this.PathAgg, "aggiornamenti", out msg))
                    {
                        ClsException.GestException(msg, enumErrorType.ATTENZIONE, "ValidaDati");
                        return false;
                    }
                }

                // Comparison ignores case and surrounding spaces: " Acme " and "acme" match. This
                // runs after the dB null check, so DataBase is non-null here, and aziendaBusiness
                // was checked at the start.
                if (this.isBusiness && this.aziendaBusiness.Trim().ToLower() != this.DataBase.Trim().ToLower())
                {
                    ClsException.GestException("Attenzione nome database business e nome azienda  devono coincidere.", enumErrorType.ATTENZIONE, "ValidaDati");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "ValidaDati");
                return false;
            }
        }

        /// <summary>
        /// Returns false with a user message at the first failing test. An empty value names the
        /// field ("report" or "aggiornamenti"); an unreachable or read-only folder names the path
        /// itself.
        /// </summary>
        bool ControlloPath(string path, string nomeCampo, out string msg)
        {
            msg = "";
            if (string.IsNullOrEmpty(path))
            {
                msg = string.Format("Il path {0} è obbligatorio!", nomeCampo);
                return false;
            }
            else if (!Directory.Exists(path))
            {
                msg = string.Format("Il path {0} non è raggiungibile!", path);
                return false;
            }
            else if (!this.IsDirectoryWritable(path))
            {
                msg = string.Format("Non si possiedono i permessi di scrittura per la cartella: {0}!", path);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Writability is tested by actually creating a file with a random name. DeleteOnClose and
        /// the empty using block make it disappear as soon as it is closed. Any exception, such as
        /// access denied or an I/O error, is read as not writable.
        /// </summary>
        public bool IsDirectoryWritable(string dirPath)
        {
            try
            {
                using (FileStream fs = File.Create(Path.Combine(dirPath, Path.GetRandomFileName()), 1, FileOptions.DeleteOnClose)) ;
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// The archive flag is turned into the same "S"/"N" code stored in TipoArcProc and used as
        /// the filter. A null result from the data layer gives an empty list, while an exception
        /// gives null after being reported, so callers check both.
        /// </summary>
        public BUS_Connessioni_Collection GetAllCollection(bool isArcProc)
        {
            try
            {
                string tipo = "N";
                if (isArcProc)
                    tipo = "S";
                Lanveren.Model.DB.BUS_Connessioni_Collection collection = Lanveren.Model.DB.BUS_Connessioni.GetByTipo(tipo);

                ClsBusConnessioni.BUS_Connessioni_Collection tipiBUS_ConnessioniGestitiCollection = new ClsBusConnessioni.BUS_Connessioni_Collection();
                if (collection != null)
                {
                    foreach (Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB in collection)
                    {
                        // Each row goes through the same mapping as GetByPK, so passwords in the
                        // list are already decoded.
                        tipiBUS_ConnessioniGestitiCollection.Add(GetBUS_ConnessioniGestitiByDB(tipiBUS_ConnessioniDB));
                    }
                }
                return tipiBUS_ConnessioniGestitiCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Returns every entry with no archive filter. There is no null check before the loop, so a
        /// null collection from the data layer ends up in the catch and the method returns null.
        /// </summary>
        public BUS_Connessioni_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.BUS_Connessioni_Collection collection = Lanveren.Model.DB.BUS_Connessioni.GetAllCollection();
                ClsBusConnessioni.BUS_Connessioni_Collection tipiBUS_ConnessioniGestitiCollection = new ClsBusConnessioni.BUS_Connessioni_Collection();

                foreach (Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB in collection)
                {
                    tipiBUS_ConnessioniGestitiCollection.Add(GetBUS_ConnessioniGestitiByDB(tipiBUS_ConnessioniDB));
                }

                return tipiBUS_ConnessioniGestitiCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetAllCollection");
                return null;
            }
        }
        
        /// <summary>
        /// Returns null both when no row matches the key and after a reported exception.
        /// </summary>
        public static ClsBusConnessioni GetByPK(object AziendaBusiness)
        {
            try
            {
                Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB = Lanveren.Model.DB.BUS_Connessioni.GetByPk(AziendaBusiness);
                if (tipiBUS_ConnessioniDB != null)
                    return GetBUS_ConnessioniGestitiByDB(tipiBUS_ConnessioniDB);
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetByPK");
                return null;
            }
        }

        /// <summary>
        /// Builds the outgoing record, with the password encrypted, and returns the data layer's
        /// Insert result. This path does not call ValidaDati; any exception returns 0.
        /// </summary>
        public int Insert()
        {
            try
            {
                Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB = ValorizzaRecordBUS_ConnessioniByDB();
                int retVal = tipiBUS_ConnessioniDB.Insert();
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Insert");
                return 0;
            }
        }


        public int Update()
        {
            // Defaults: test the connection and validate.
            return Update(true);
        }


        public int Update(bool IsTestConnessione)
        {
            return Update(IsTestConnessione, true); 
        }


        /// <summary>
        /// The record is built before validation, but nothing is written unless ValidaDati passes
        /// or bValida is false. A failed validation and an exception both return 0, so the caller
        /// cannot tell them apart from the result; the reason has already been reported through
        /// ClsException.
        /// </summary>
        public int Update(bool IsTestConnessione, bool bValida)
        {
            try
            {
                Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB = ValorizzaRecordBUS_ConnessioniByDB();
                if(bValida && !ValidaDati(IsTestConnessione))
                {
                    return 0;
                }
                return tipiBUS_ConnessioniDB.Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Dependent rows tied to this AziendaBusiness are deleted first: companies, field links,
        /// table links, object/category field settings and object/category links. The connection
        /// row is deleted last and its result returned. A null from any lookup skips that group; an
        /// exception stops the sequence, is reported, and returns 0.
        /// </summary>
        public int Delete()
        {
            try
            {
                // The record is rebuilt from the current fields, so AziendaBusiness must hold the
                // key of the stored entry for the lookups and the final delete to match.
                Lanveren.Model.DB.BUS_Connessioni busConnessioneDB = ValorizzaRecordBUS_ConnessioniByDB();

                Lanveren.Model.DB.BUS_Ditte_Collection BusDittecollection = Lanveren.Model.DB.BUS_Ditte.GetByPkAziendaBusiness(busConnessioneDB.AziendaBusiness);
                if (BusDittecollection != null)
                {
                    foreach (Lanveren.Model.DB.BUS_Ditte busDitta in BusDittecollection)
                    {
                        busDitta.Delete();
                    }
                }

                ////CANCELLA DALLE TABELLE link__tab_campi
                ////link campi tab base/ link campi tab gestionale
                Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale_Collection collectionLinkcampi = Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection(busConnessioneDB.AziendaBusiness);
                if (collectionLinkcampi != null)
                {
                    foreach (Lanveren.Model.DB.BUS_LinkCampiTabBaseCampiGestionale busLinkCampiGestionaleDB in collectionLinkcampi)
                    {
                        busLinkCampiGestionaleDB.Delete();
                    }
                }
                ////link tab base/ link tab gestionale
                Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale_Collection collectionLinkTabelle = Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale.GetAllCollection(busConnessioneDB.AziendaBusiness);
                if (collectionLinkTabelle != null)
                {
                    foreach (Lanveren.Model.DB.BUS_LinkTabBaseTabGestionale busLinkTabelle in collectionLinkTabelle)
                    {
                        busLinkTabelle.Delete();
                    }
                }
                //Cancello la configurazione dei campi
                Lanveren.Model.DB.BUS_Link_CampiOggetto_CampiCategoria_Collection collectionLinkCampi = Lanveren.Model.DB.BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(busConnessioneDB.AziendaBusiness);
                if (collectionLinkCampi != null)
                {
                    foreach (Lanveren.Model.DB.BUS_Link_CampiOggetto_CampiCategoria busLinkCampi in collectionLinkCampi)
                    {
                        busLinkCampi.Delete();
                    }
                }

                Lanveren.Model.DB.BUS_LinkOggettiCategorie_Collection collectionLinkTabelleCategorie = Lanveren.Model.DB.BUS_LinkOggettiCategorie.GetAllCollection(busConnessioneDB.AziendaBusiness);
                if (collectionLinkTabelleCategorie != null)
                {
                    foreach (Lanveren.Model.DB.BUS_LinkOggettiCategorie busLinkCampi in collectionLinkTabelleCategorie)
                    {
                        busLinkCampi.Delete();
                    }
                }

                // Only this final result is returned; the counts from the dependent deletions are
                // not added to it.
                int retVal = busConnessioneDB.Delete();
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Delete");
                return 0;
            }
        }

        #endregion

        #region " Private Method "

        /// <summary>
        /// Static, so it can serve GetByPK and the collection loaders without an instance. Password
        /// decoding depends on Converita: for example, a row with Converita 1 goes through
        /// ClsCrypt, a row with Converita 2 goes through ClsEncryptionSecurity.DecryptData, and a
        /// row with null Converita keeps 0 and the stored text. Any failure is reported and returns
        /// null, which the collection loaders would add to their list.
        /// </summary>
        private static ClsBusConnessioni GetBUS_ConnessioniGestitiByDB(Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB)
        {
            try
            {
                ClsBusConnessioni tipiBUS_ConnessioniGestiti = new ClsBusConnessioni();
                tipiBUS_ConnessioniGestiti.AziendaBusiness = tipiBUS_ConnessioniDB.AziendaBusiness;
                tipiBUS_ConnessioniGestiti.Descrizione = tipiBUS_ConnessioniDB.Descrizione;
                tipiBUS_ConnessioniGestiti.DataBase = tipiBUS_ConnessioniDB.DB;
                tipiBUS_ConnessioniGestiti.Login = tipiBUS_ConnessioniDB.Login;
                tipiBUS_ConnessioniGestiti.Server = tipiBUS_ConnessioniDB.Server;
                // "S" means true; null or any other value means false. The same rule applies to
                // DbBusiness below.
                tipiBUS_ConnessioniGestiti.isArcProc = tipiBUS_ConnessioniDB.TipoArcProc == "S" ? true : false;
                tipiBUS_ConnessioniGestiti.isBusiness = tipiBUS_ConnessioniDB.DbBusiness == "S" ? true : false;
                tipiBUS_ConnessioniGestiti.tipoDatabase = tipiBUS_ConnessioniDB.TipoDatabase;
                // Converita must be set before the password checks below, because they read the
                // property just assigned.
                if(tipiBUS_ConnessioniDB.Converita != null)
                    tipiBUS_ConnessioniGestiti.Converita = tipiBUS_ConnessioniDB.Converita.Value;
                tipiBUS_ConnessioniGestiti.Password = tipiBUS_ConnessioniDB.Password;
                if (tipiBUS_ConnessioniGestiti.Converita == 2)
                {
                    string decript = "";
                    string key = "";
                    // Only the decrypted text is kept; the ref key filled by the call is
                    // discarded.
                    ClsEncryptionSecurity.DecryptData(tipiBUS_ConnessioniGestiti.Password, ref decript, ref key);
                    tipiBUS_ConnessioniGestiti.Password = decript;
                }
                if (tipiBUS_ConnessioniGestiti.Converita == 1)
                {
                    tipiBUS_ConnessioniGestiti.Password = ClsCrypt.GetPasswordDecrypt(tipiBUS_ConnessioniDB.Password);
                }
                tipiBUS_ConnessioniGestiti.PathAgg = tipiBUS_ConnessioniDB.PathAgg;
                tipiBUS_ConnessioniGestiti.PathRpt = tipiBUS_ConnessioniDB.PathRpt;
                tipiBUS_ConnessioniGestiti.PosMenuFeBus = tipiBUS_ConnessioniDB.PosMenuFeBus;

                if (tipiBUS_ConnessioniDB.IsSBC == null)
                {
                    tipiBUS_ConnessioniGestiti.IsSBC = false;
                }
                else
                {
                    tipiBUS_ConnessioniGestiti.IsSBC = tipiBUS_ConnessioniDB.IsSBC == "S" ? true : false;
                }

                return tipiBUS_ConnessioniGestiti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetBUS_ConnessioniGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Inverse of GetBUS_ConnessioniGestitiByDB: booleans become "S"/"N" and the password is
        /// encrypted. Reading a row and writing it back therefore keeps the flags unchanged. An
        /// exception is reported and returns null, and a null record makes the caller's Insert,
        /// Update or Delete fail inside its own try.
        /// </summary>
        private Lanveren.Model.DB.BUS_Connessioni ValorizzaRecordBUS_ConnessioniByDB()
        {
            try
            {
                Lanveren.Model.DB.BUS_Connessioni tipiBUS_ConnessioniDB = new Lanveren.Model.DB.BUS_Connessioni();
                tipiBUS_ConnessioniDB.Descrizione = this.Descrizione;
                tipiBUS_ConnessioniDB.AziendaBusiness = this.AziendaBusiness;
                tipiBUS_ConnessioniDB.Server = this.Server;
                tipiBUS_ConnessioniDB.DB = this.DataBase;
                // A null login is replaced with "" on this object only. In that branch the
                // record's Login is not assigned.
                if (login == null)
                {
                    login = "";
                }
                else
                {
                    tipiBUS_ConnessioniDB.Login = this.login;
                }
                // Copied first so the record carries the loaded value if encryption fails.
                tipiBUS_ConnessioniDB.Converita = this.Converita;
                string pwdCrypt = "";
                string pwdKey = "";
                // When encryption succeeds the record gets the ciphertext and Converita 2,
                // whatever mode it was loaded with. A row loaded with mode 1 is therefore written
                // back in mode 2. If encryption fails, the record's Password is not assigned here.
                if (ClsEncryptionSecurity.EncryptDataDouble(Password, ref pwdCrypt, ref pwdKey))
                {
                    tipiBUS_ConnessioniDB.Password = pwdCrypt;
                    tipiBUS_ConnessioniDB.Converita = 2;
                }
                tipiBUS_ConnessioniDB.TipoArcProc = this.IsArcProc ? "S" : "N";
                tipiBUS_ConnessioniDB.DbBusiness = this.isBusiness ? "S" : "N";
                tipiBUS_ConnessioniDB.TipoDatabase = this.TipoDatabase;
                tipiBUS_ConnessioniDB.PathAgg = PathAgg;
                tipiBUS_ConnessioniDB.PathRpt = PathRpt;
                tipiBUS_ConnessioniDB.PosMenuFeBus = PosMenuFeBus;
                tipiBUS_ConnessioniDB.IsSBC = IsSBC ? "S" : "N";
                return tipiBUS_ConnessioniDB;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "ValorizzaRecordBUS_ConnessioniByDB");
                return null;
            }
        }
 

        #endregion

        #region " Metodi pubblici"
        /// <summary>
        /// Static pass-through returning the detailed table. An exception gives null with its text
        /// in strErrore.
        /// </summary>
        public static DataTable GetBUS_AllConnessioniDettagliate(ref string strErrore)
        {
            try
            {
                return Lanveren.Model.DB.BUS_Connessioni.GetBUS_AllConnessioniDettagliate();
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return null;
            }

        }

        /// <summary>
        /// Any exception also returns false, so false covers both "none configured" and "check
        /// failed".
        /// </summary>
        public static bool chekDB_Configurati()
        {
            try
            {
                return Lanveren.Model.DB.BUS_Connessioni.chekDB_Configurati();
            }
            catch (Exception)
            {
                return false;
            }
        }

      
        #endregion

        #region " Metodi pubblici in Transazione"

        //Il numero maggiore in tot file aggiornamento.
        public static int GetIndexFileAggiornamentoBusiness(ref string strErrore)
        {
            // The folder is built by string concatenation, so PATH_APPLICAZIONE must end with a
            // separator. An exception returns -1, which callers treat as failure because they test
            // for values below zero.
            try
            {
                return Lanveren.Model.DB.BUS_Connessioni.GetIndexFileAggiornamentoBusiness(ClsFramework.PATH_APPLICAZIONE + "AggBusiness", out strErrore);
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return -1;
            }
        }

        /// <summary>
        /// The return value says whether the check ran; the update flag is a separate output. For
        /// example, if the highest file index is 12 and the company's highest applied order is 10,
        /// updates are available; at 12 they are not.
        /// </summary>
        public static bool CheckAggiornamentiBusinessFile(string codazienda, ref bool bAggiornamentiDisponibili, ref string strErrore)
        {
            try
            {
                // Reset first so a failed check never leaves an earlier true in the caller's
                // variable.
                bAggiornamentiDisponibili = false;
                int Max = GetIndexFileAggiornamentoBusiness(ref strErrore);
                if (Max < 0 )
                {
                    return false;
                }
                ClsBusConnessioni BUSConnessioni = new ClsBusConnessioni();
                int Ordine = Lanveren.Model.DB.BUS_Connessioni.GetMaxOrdineBusness(codazienda);
                if (Ordine < Max)
                {
                    bAggiornamentiDisponibili = true;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Checks every non-archive connection and stops at the first one whose applied order is
        /// below the highest file index. With no connections, or a null list, it returns true with
        /// the flag left false.
        /// </summary>
        public static bool CheckAggiornamentiBusinessFile(ref bool bAggiornamentiDisponibili, ref string strErrore)
        {
            try
            {
                bAggiornamentiDisponibili = false;
                int Max = GetIndexFileAggiornamentoBusiness(ref strErrore);

                if (Max < 0)
                {
                    return false;
                }

                ClsBusConnessioni busConnessioni = new ClsBusConnessioni();
                ClsBusConnessioni.BUS_Connessioni_Collection collection = busConnessioni.GetAllCollection(false);
                if (collection != null)
                {
                    foreach (ClsBusConnessioni conn in collection)
                    {
                        int Ordine = Lanveren.Model.DB.BUS_Connessioni.GetMaxOrdineBusness(conn.AziendaBusiness);
                        if (Ordine < Max)
                        {
                            bAggiornamentiDisponibili = true;
                            return true;
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Works on archive connections only and fails at once if there are none. An entry that
        /// fails the connection test adds a message and is skipped without changing the result. An
        /// entry whose integration call fails sets the result to false, but the loop still goes on
        /// to the next entry. So true can come back with messages in strErrore.
        /// </summary>
        public static bool BusIntegrazione(bool bAttiva, ref string strErrore)
        {

            ClsBusConnessioni busConnessioni = new ClsBusConnessioni();
            ClsBusConnessioni.BUS_Connessioni_Collection collection = busConnessioni.GetAllCollection(true);
            if (collection == null || collection.Count == 0)
            {
                strErrore = clsErrori.GetErrorDescription(enumErrore.FB_NESSUN_DB_COLLEGATO);
                return false;
            }
            bool ret = true;
            foreach (ClsBusConnessioni conn in collection)
            {
                if (!conn.ValidaConnessione())
                {
                    // Messages are appended line by line to whatever strErrore already held, so
                    // the caller sees all failing entries.
                    strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.FB_PROBLEMI_STRUTTURALI_Database_Business, conn.AziendaBusiness) + Environment.NewLine;
                    continue;
                }
                string strErr = "";
                if (!Lanveren.Model.DB.QueryCustom.BusIntegrazione(bAttiva, conn.aziendaBusiness, ref strErr))
                {
                    ret = false;
                    strErrore = strErrore + strErr + Environment.NewLine;
                }
            }


            return ret;
        }

        /// <summary>
        /// Pass-through to the data layer. Its own result and err are returned, and an exception
        /// becomes false with its text in err.
        /// </summary>
        public static bool BusGetValoreGGMaxGiorniFAEP(string idDb, ref string valoreRegistro, ref string err)
        {
            try
            {
                bool ret = Lanveren.Model.DB.QueryCustom.BusGetValoreGGMaxGiorniFAEP(idDb, ref valoreRegistro, ref err);
                return ret;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// Same loop as BusIntegrazione, but it stops and returns false at the first entry that is
        /// not integrated. Entries failing the connection test are only reported and skipped, so
        /// they do not make the result false.
        /// </summary>
        public static bool BusIsIntegrato(ref string strErrore)
        {
            bool IsArcProc = true; 
            ClsBusConnessioni busConnessioni = new ClsBusConnessioni();
            ClsBusConnessioni.BUS_Connessioni_Collection collection = busConnessioni.GetAllCollection(IsArcProc);
            if (collection == null || collection.Count == 0)
            {
                strErrore = clsErrori.GetErrorDescription(enumErrore.FB_NESSUN_DB_COLLEGATO);
                return false;
            }
            foreach(ClsBusConnessioni conn in collection)
            {
                if (!conn.ValidaConnessione())
                {
                    strErrore = strErrore + clsErrori.GetErrorDescription(enumErrore.FB_PROBLEMI_STRUTTURALI_Database_Business, conn.AziendaBusiness) + Environment.NewLine;
                    continue;
                }
                string strErr = "";
                if (!Lanveren.Model.DB.QueryCustom.BusIsIntegrato(conn.aziendaBusiness,ref strErr))
                {
                    strErrore = strErrore + strErr + Environment.NewLine;
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// True when at least one non-archive connection exists; no live check is made. A null list
        /// from a failed load gives false. The using statement means the class is disposable
        /// through its base.
        /// </summary>
        public static bool isBusinessIntegrato()
        {
            using(ClsBusConnessioni busCon = new ClsBusConnessioni())
            {
                bool IsArcProc = false;
                ClsBusConnessioni.BUS_Connessioni_Collection collection = busCon.GetAllCollection(IsArcProc);
                if (collection != null && collection.Count > 0)
                {
                    return true;
                }
                return false;
            }
        }
        /// <summary>
        /// Two steps in order: apply the barcode update script to the database, then the file-side
        /// script. The second step runs only after the first succeeds. A failure in the first step
        /// returns false with the reason only in strErrore; a failure in the second step is also
        /// reported through ClsException.
        /// </summary>
        public bool AggiornamentoBusinessBarcode(string idDbBusiness, bool bSimulazione, bool bArcProc, ref string strErrore)
        {
            try
            {
                string aggPath = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "AggBarcode");
                if (Lanveren.Model.DB.BUS_Connessioni.AggiornamentoBusiness(idDbBusiness, bSimulazione, aggPath, "Business_Barcode_Personal.xml", out strErrore))
                {
                    if (Lanveren.Model.DB.BUS_Connessioni.AggiornaBusinessFilePerBusiness(idDbBusiness, aggPath, "BF_Barcode_Personal.xml", out strErrore))
                        return true;
                    else
                    {
                        ClsException.GestException(strErrore, enumErrorType.ATTENZIONE, "AggiornamentoBusinessBarcode");
                        return false;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "AggiornamentoBusinessBarcode");
                return false;
            }
        }
        /// <summary>
        /// The script folder depends on bArcProc: "AggBusinessArcProc" for archive entries,
        /// otherwise "AggBusiness". It is built by concatenation, so the application path must end
        /// with a separator. Data-layer errors come back through strErrore, and exceptions are
        /// reported.
        /// </summary>
        public bool AggiornamentoBusiness(string idDbBusiness, bool bSimulazione,bool bArcProc, ref string strErrore)
        {
            try
            {
                string aggPath = ClsFramework.PATH_APPLICAZIONE;
                if (bArcProc)
                {
                    aggPath += "AggBusinessArcProc";
                }
                else
                {
                    aggPath += "AggBusiness";
                }
                if(Lanveren.Model.DB.BUS_Connessioni.AggiornamentoBusiness(idDbBusiness, bSimulazione, aggPath,out strErrore))
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "AggiornamentoBusiness");
                return false;
            }
        }

        public bool CreaCollegamentiDatabaseBusiness(string idDbBusiness)
        {
            try
            {
                string err;
                // A literal backslash joins the subfolders, so the path is built in Windows form.
                string xmlPath = ClsFramework.PATH_APPLICAZIONE + "Agg\\XML";
                if( Lanveren.Model.DB.BUS_Connessioni.CreaCollegamentiBusiness(idDbBusiness, xmlPath, out err))
                {
                    return true;
                }
                else
                {
                    ClsException.GestException(err, enumErrorType.ATTENZIONE, "CreaCollegamentiDatabaseBusiness");
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "CreaCollegamentiDatabaseBusiness");
                return false;
            }
        }

        /// <summary>
        /// Instance form of GetBUS_AllConnessioniDettagliate using out parameters. It returns true
        /// whenever no exception is thrown, whatever table comes back.
        /// </summary>
        public bool CKIN_GetBUS_AllConnessioniDettagliate(out DataTable dttBusConnessioni, out string MsgError)
        {
            dttBusConnessioni = null;
            MsgError = "";
            try
            {
                dttBusConnessioni = Lanveren.Model.DB.BUS_Connessioni.GetBUS_AllConnessioniDettagliate();
                return true;
            }
            catch (Exception ex)
            {
                MsgError = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Sends this instance's connection parameters and the table name to the data layer and
        /// returns its result; dttBusTabCheck stays null unless the data layer fills it. An
        /// exception returns false with the exception text appended.
        /// </summary>
        public bool CKIN_GetBusTabCheck(string BusTabCheckName, out DataTable dttBusTabCheck, ref string strMsgError)
        {
            bool bConnessioneValida = false;
            string strMsgErrorConn = string.Empty;
            string strMsgErrorInt = string.Empty;
            string strMsgErrore = string.Empty;
            dttBusTabCheck = null;
            try
            {
                bool risp = Lanveren.Model.DB.BUS_Connessioni.CKIN_GetBusTabCheck(this.isArcProc, this.isBusiness, this.server, this.dB, this.login, this.password, this.tipoDatabase, BusTabCheckName, out bConnessioneValida, out dttBusTabCheck, ref strMsgError);
                strMsgError = strMsgErrore;
                return risp;
            } catch (Exception ex)
            {
                strMsgError = strMsgErrore + Environment.NewLine + ex.ToString();
                return false;
            }  
        }

        #endregion

        #region " Classi Custom "

        /// <summary>
        /// Sub Classe di NomeClasse
        /// </summary>
        [Serializable]
        public class BUS_Connessioni_Collection : List<Lanveren.BusinessObject.GestoreFramework.ClsBusConnessioni>
        {
            /// <summary>
            /// Total row count for paging, stored separately from Count; nothing in this class
            /// keeps the two in sync.
            /// </summary>
            private int _totaleRighePerPaginazione;

            public BUS_Connessioni_Collection()
            { }

            /// <summary>
            /// Attributo creato ad hoc per gestire la paginazione. 
            /// Contiene la selezione del numero di tutti i campi allìinterno della query+
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        #endregion
    }
}
