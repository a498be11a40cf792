/*
 * Reads and changes three kinds of data: active session rows, per-login activated modules, and the
 * switch to a backup-history database. ClsConnessioniAttive maps rows from the model's
 * ConnessioniAttive type into its own collection and deletes rows that match the current object's
 * key fields. ClsKEYModuliAttivati passes most calls to static KEY_ModuliAttivati methods, adds a
 * readable description column through ClsSecurity, and checks licence counts before it inserts
 * activations. Most methods catch exceptions, log them with ClsException.GestException, and return
 * null, false or -1, so a caller can tell an error apart from an empty result.
 * ClsBackUpNavigazione holds process-wide static state that changes only after a connection test
 * and a database-version match both succeed.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Xml.Serialization;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// One session row of the ConnessioniAttive table; the fields hold its columns, and only the
    /// static read and the instance Delete touch the database.
    /// </summary>
    public class ClsConnessioniAttive : Cls_Base
    {
        #region Variabili Private

        private string _UtenteWindows;
        private string _NomeMacchina;
        private string _NomeModulo;
        private Int32? _PID;
        private Int32? _UID;
        private string _NomeForm;
        private string _Login;
        private DateTime? _DataOraInizio;

        #endregion

        #region Inizializzazione

        public ClsConnessioniAttive()
		{
		}

        public ClsConnessioniAttive(object sender)
            : base(sender)
        { }

        #endregion

        #region Proprietà

        public string UtenteWindows
        {
            get { return _UtenteWindows; }
            set { _UtenteWindows = value; }
        }

        public string NomeMacchina
        {
            get { return _NomeMacchina; }
            set { _NomeMacchina = value; }
        }

        public string NomeModulo
        {
            get { return _NomeModulo; }
            set { _NomeModulo = value; }
        }

        public Int32? PID
        {
            get { return _PID; }
            set { _PID = value; }
        }
        public Int32? UID
        {
            get { return _UID; }
            set { _UID = value; }
        }
        public string NomeForm
        {
            get { return _NomeForm; }
            set { _NomeForm = value; }
        }
        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        public DateTime? DataOraInizio
        {
            get { return _DataOraInizio; }
            set { _DataOraInizio = value; }

        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// A string view of DataOraInizio, converted by TnetConvert both ways; it writes the same
        /// backing field, so the two properties always agree.
        /// </summary>
        public string DataOraInizio_Str
        {
            get { return TnetConvert.ToDataString(_DataOraInizio); }
            set { _DataOraInizio = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB delle sessioni attive
        /// </summary>
        /// <returns>lista delle sessioni attive</returns>
        public static ClsConnessioniAttive_Collection GetElencoSessioni()
        {
            try
            {
                // DISTINCT runs over six columns, so sessions that differ only in module or form
                // come back as one row, newest start first.
                List<Lanveren.Model.DB.ConnessioniAttive> listaConn = Lanveren.Model.DB.ConnessioniAttive.GetBySerialization(
                    new SqlCommand(@"SELECT DISTINCT UtenteWindows, NomeMacchina, PID, [UID], [Login], DataOraInizio 
FROM  ConnessioniAttive
ORDER BY DataOraInizio DESC"));

                // The collection is created before the null check, so a null result from the model
                // yields an empty collection rather than null.
                var connAttive = new ClsConnessioniAttive_Collection();

                if (listaConn != null)
                {
                    foreach (Lanveren.Model.DB.ConnessioniAttive item in listaConn)
                        connAttive.Add(new ClsConnessioniAttive
                        {
                            UtenteWindows = item.UtenteWindows,
                            NomeMacchina = item.NomeMacchina,
                            NomeModulo = item.NomeModulo,
                            PID = item.PID,
                            UID = item.UID,
                            NomeForm = item.NomeForm,
                            Login = item.Login,
                            DataOraInizio = item.DataOraInizio
                        });
                }

                return connAttive;
            }
            catch (Exception ex)
            {
                // On any failure the error is logged and null is returned, so null means an error
                // while an empty collection means no sessions.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoSessioni");
            }
            return null;
        }

        /// <summary>
        /// Selects the rows that match this object's UtenteWindows, NomeMacchina, PID and UID, then
        /// deletes each one through the model object.
        /// </summary>
        public bool Delete()
        {
            try
            {
                //elimino le connessioni attive per kei scelto
                SqlCommand cmd = new SqlCommand("select * from ConnessioniAttive where UtenteWindows=@UtenteWindows And NomeMacchina=@NomeMacchina And PID=@PID And UID=@UID");
                // Null strings become empty strings, so they match only rows whose stored value is
                // the empty string.
                cmd.Parameters.AddWithValue("@UtenteWindows", UtenteWindows ?? string.Empty);
                cmd.Parameters.AddWithValue("@NomeMacchina", NomeMacchina ?? string.Empty);
                // A null PID or UID is sent as DBNull; under the default SQL null rules, "PID =
                // NULL" matches no row, so nothing is deleted.
                cmd.Parameters.AddWithValue("@PID", PID.HasValue ? (object)PID.Value : DBNull.Value);
                cmd.Parameters.AddWithValue("@UID", UID.HasValue ? (object)UID.Value : DBNull.Value);

                // If the model returned null, the foreach would throw; the catch logs it and the
                // method returns false.
                foreach (Lanveren.Model.DB.ConnessioniAttive item in Lanveren.Model.DB.ConnessioniAttive.GetBySerialization(cmd))
                    item.Delete();
                
                // Returns true even when no row matched, so true does not mean anything was
                // deleted.
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
            }

            return false;
        }
        #endregion
    }

    /// <summary>
    /// GetElencoSessioni never sets TotaleRighePerPaginazione, so the value is 0 in collections
    /// built there and only means something when a caller sets it.
    /// </summary>
    [Serializable()]
    public class ClsConnessioniAttive_Collection : List<ClsConnessioniAttive>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione 
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }


    /// <summary>
    /// The methods below use no instance fields; each one calls a KEY_ModuliAttivati static or
    /// works on the tables those calls return.
    /// </summary>
    public class ClsKEYModuliAttivati : Cls_Base
    {
        #region Variabili Private

        private Int32? _Id;
        private string _NomeModulo;
        private string _Login;
        private DateTime? _DataAttivazione;

        #endregion

        #region Inizializzazione

        public ClsKEYModuliAttivati()
		{
		}

        public ClsKEYModuliAttivati(object sender)
            : base(sender)
        { }

        #endregion

        #region Proprietà

        public Int32? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        public string NomeModulo
        {
            get { return _NomeModulo; }
            set { _NomeModulo = value; }
        }

        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }
        public DateTime? DataAttivazione
        {
            get { return _DataAttivazione; }
            set { _DataAttivazione = value; }
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Funzione che effettua la cancellazione dal DB dei moduli attivati dall'utente corrente
        /// </summary>
        /// <returns>numero di record cancellati </returns>
        public int DeleteModuliAttivati(int id,string login, string nomeModulo)
        {
            try
            {
                // The model's count is passed through; -1 from the catch is kept apart from a real
                // count of 0.
                return Lanveren.Model.DB.KEY_ModuliAttivati.DeleteModuliAttivati(id, login, nomeModulo);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "DeleteModuliAttivati");
            }

            return -1;
        }
        /// <summary>
        /// Funzione che effettua la cancellazione dal DB dei moduli attivati dall'utente corrente
        /// </summary>
        /// <returns>numero di record cancellati </returns>
        public int DeleteModuliAttivati(string login)
        {
            try
            {
                // Passes the fixed id 1 and an empty module name; the move and insert methods also
                // pass id 1.
                return Lanveren.Model.DB.KEY_ModuliAttivati.DeleteModuliAttivati(1, login, string.Empty);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "DeleteModuliAttivati");
            }

            return -1;
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB dei login abilitati ai moduli
        /// </summary>
        /// <returns></returns>
        public DataTable GetElencoLoginAbilitazioniModuli(bool noAdmin)
        {
            try
            {
                // A null dictionary is passed for the module filter; how null is handled is left
                // to the model method.
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoLoginAbilitatoModulo(null, noAdmin);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoLoginAbilitazioniModuli");
            }

            return null;
        }

        public DataTable GetElencoLoginAbilitazioniModuli(Dictionary<string,string> elencoModuliSelezionati, bool noAdmin)
        {
            try
            {
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoLoginAbilitatoModulo(elencoModuliSelezionati, noAdmin);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoLoginAbilitazioniModuli");
            }

            return null;
        }

        public DataTable GetElencoLoginDaemonAgg()
        {
            try
            {
                // Same pattern: the model's table is returned, or null after a logged exception.
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoLoginDaemonAgg();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoLoginDaemonAgg");
            }

            return null;
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB di tutti i login
        /// </summary>
        /// <returns></returns>
        public DataTable GetElencoLogin()
        {
            try
            {
                // Returns every login as the model gives it, with no change here.
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoLogin();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoLogin");
            }

            return null;
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB di tutti i login escluso il login dell' utente che sta effettuando l' autenticazione
        /// </summary>
        /// <returns></returns>
        public DataTable GetElencoLoginExcludeUtenteSpecifico(string login)
        {
            try
            {
                // The login passed in is forwarded as the one to exclude from the list.
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoLoginExcludeUtenteSpecifico(login);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoLoginExcludeUtenteSpecifico");
            }

            return null;
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB di tutti i moduli che si possono attivare su  un utente, moduli acquistati
        /// </summary>
        /// <returns>restituisce Codice del modulo</returns>
        public DataTable GetElencoNomeModuli()
        {
            try
            {
                DataTable dtlModuli = new DataTable();

                // Column 0 of the returned table is read as the module code in the loop below.
                dtlModuli = Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoNomeModuliAcquistati();
                // This line runs before the null check, so a null table from the model throws
                // here; the catch logs it and the method returns null.
                dtlModuli.Columns.Add("Descrizione", System.Type.GetType("System.String"));

                // ClsSecurity is built with a null sender and disposed once every description has
                // been filled in.
                using (var sec = new ClsSecurity(null))
                {
                    if (dtlModuli != null)
                        for (int i = 0; i < dtlModuli.Rows.Count; i++)
                        {
                            // Builds "code-description"; for example, code "ABC" with description
                            // "Contabilità" gives "ABC-Contabilità".
                            dtlModuli.Rows[i]["Descrizione"] = dtlModuli.Rows[i][0].ToString() + "-" + sec.GetDescrizioneFromNomeModulo(dtlModuli.Rows[i][0].ToString());

                            if (dtlModuli.Rows[i]["Descrizione"].ToString().Trim() == String.Empty)
                                dtlModuli.Rows[i]["Descrizione"] = dtlModuli.Rows[i][0].ToString();
                        }
                }

                return dtlModuli;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoNomeModuli");
            }

            return null;
        }

        public DataTable GetElencoNomeModuliAttivati(string login)
        {
            try
            {
                DataTable dtlModuli = new DataTable();
                // Unlike GetElencoNomeModuli, this table holds only the modules already activated
                // for the given login.
                dtlModuli = Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoNomeModuliAttivati(login);
                dtlModuli.Columns.Add("Descrizione", System.Type.GetType("System.String"));

                using (var sec = new ClsSecurity(null))
                {
                    if (dtlModuli != null)
                        for (int i = 0; i < dtlModuli.Rows.Count; i++)
                        {
                            // Here the column holds only the description, with no code prefix.
                            dtlModuli.Rows[i]["Descrizione"] = sec.GetDescrizioneFromNomeModulo(dtlModuli.Rows[i][0].ToString());

                            // A blank or whitespace-only description falls back to the code; for
                            // example, code "XYZ" with no known description gives "XYZ".
                            if (dtlModuli.Rows[i]["Descrizione"].ToString().Trim() == String.Empty)
                                dtlModuli.Rows[i]["Descrizione"] = dtlModuli.Rows[i][0].ToString();
                        }
                }

                return dtlModuli;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoNomeModuliAttivati");
            }

            return null;
        }

        /// <summary>
        /// Funzione che effettua la lettura dal DB dei moduli attivati dall'utente corrente
        /// </summary>
        /// <returns></returns>
        public List<string> GetElencoNomeModuliAttivatiByLogin(string login)
        {
            try
            {
                // Returns module codes as a plain list of strings, with no description column.
                return Lanveren.Model.DB.KEY_ModuliAttivati.GetElencoNomeModuliAttivatiByLogin(login);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetElencoNomeModuliAttivatiByLogin");
            }

            return null;
        }

        /// <summary>
        /// Metodo che permette di spostare un modulo da un utente ad un altro
        /// </summary>
        /// <param name="loginOrigine">login utente origine</param>
        /// <param name="loginDestinazione">login utente destinazione</param>
        /// <param name="modulo">modulo da spostare</param>
        /// <returns></returns>
        public bool SpostaModuloAltroUtente(string loginOrigine, string loginDestinazione, string modulo)
        {
            try
            {
                // Reads the destination's active modules first, so a duplicate stops the move
                // before anything is deleted from the origin; a null table here throws and the
                // method returns false.
                DataTable dtlModuli = GetElencoNomeModuliAttivati(loginDestinazione);
                foreach (DataRow item in dtlModuli.Rows)//controllo se il modulo è già presente
                    if (item["NomeModulo"].ToString() == modulo)
                    {  
                        // The warning names the destination login, and the method returns false
                        // with both users left as they were.
                        ClsException.GestException(enumErrore.modSelezionatoOriginaleGiaAutendestinazione, enumErrorType.ATTENZIONE, new string[] { loginDestinazione });
                        return false;
                    }
                
                // Inserts only if the delete removed at least one row; if the origin lacked the
                // module (0) or the delete failed (-1), nothing is inserted, yet the method still
                // returns true.
                if (DeleteModuliAttivati(1,loginOrigine, modulo) > 0)
                {
                    List<string> modSpostati = new List<string>();
                    modSpostati.Add(modulo);
                    // The insert takes a list, so the single module is wrapped in a one-element
                    // list, stamped with the current time and id 1.
                    Lanveren.Model.DB.KEY_ModuliAttivati.InsertModuliAttivati(1, loginDestinazione, modSpostati, DateTime.Now);
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SpostaModuloAltroUtente");
            }

            return false;
        }
        /// <summary>
        /// Inserisce i record dei moduli da abilitare sull'utilizzatore corrente
        /// </summary>
        /// <param name="moduliAttivare"></param>
        /// <returns></returns>
        public bool AbilitaModuloSuUtenteAutenticato(List<ClsAnagModulo> moduliAttivare)
        {
            // The security helper is created with this object as sender; it supplies the licence
            // checks and the per-module user counts.
            ClsSecurity cSecurity = new ClsSecurity(this);
            string licenza = string.Empty;
            int numUtentiAttiviCorrenti;
            try
            {

                string sLicenza = string.Empty;

                // The expiry check runs only when the licence has a non-empty expiry date; an
                // expired licence returns false without logging a message.
                if (!ClsSecurity.infoLicenza.DataScadenza.Equals(string.Empty) && cSecurity.IsLicenzaScaduta()) // controllo licenza scaduta
                    return false;
                


                // The login comes from the static ClsFramework state, not from a parameter, so
                // this always acts on the authenticated user.
                string login = ClsFramework.Login;  

                string hdId = cSecurity.GetHardwareId();

                int numUtentiAttivare;
               
                StringBuilder sbErrori = new StringBuilder();
                StringBuilder sbLicenze = new StringBuilder();
                List<string> moduliToActivate = new List<string>();
                foreach (ClsAnagModulo item in moduliAttivare)
                {

                    // An empty module code adds a message but does not stop the loop, so every
                    // problem is collected and reported at once.
                    if (item.CodModulo.Equals(String.Empty))
                    {
                        sbErrori.Append(
                              clsErrori.GetErrorDescription(enumErrore.NonEsisteDefinzioneCheckCanActivate, 
                              new string[] { item.CodModulo}) + Environment.NewLine);
                    }

                    numUtentiAttivare = cSecurity.GetNumUtentiAcquistatiModulo(item.CodModulo);

                    numUtentiAttiviCorrenti = cSecurity.GetNumUtentiAttiviModulo(item.CodModulo);

                    // Blocks only when the purchased count is positive and already reached; for
                    // example, 5 purchased and 5 active is blocked, while 0 purchased never
                    // blocks.
                    if (numUtentiAttivare <= numUtentiAttiviCorrenti && numUtentiAttivare > 0)
                    {
                        sbLicenze.Append(
                            clsErrori.GetErrorDescription(enumErrore.LimiteNumeroUtentiRaggiunto,
                            new string[] { item.CodModulo }) + Environment.NewLine);
                    }



                    // Each module goes into the list whatever the checks found; the list is used
                    // only if no error was collected.
                    moduliToActivate.Add(item.CodModulo);

                }




                // Missing-code errors are checked before licence-limit messages, so when both
                // kinds occur only the missing-code errors are reported.
                if (!string.IsNullOrEmpty(sbErrori.ToString()))
                {
                    ClsException.GestException(sbErrori.ToString(), enumErrorType.ERRORE, "AbilitaModuloSuUtenteAutenticato");
                    return false;
                }

                if (!string.IsNullOrEmpty(sbLicenze.ToString()))
                {
                    ClsException.GestException(sbLicenze.ToString(), enumErrorType.ERRORE, "AbilitaModuloSuUtenteAutenticato");
                    return false;
                }
                // One insert covers every module with id 1 and the same timestamp; if any module
                // failed a check, none are inserted.
                Lanveren.Model.DB.KEY_ModuliAttivati.InsertModuliAttivati(1,login, moduliToActivate, DateTime.Now);



                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AbilitaModuloSuUtenteAutenticato");
            }
            return false;
        }

        /// <summary>
        /// Inserisce i record dei moduli da abilitare sull'utilizzatore specifico
        /// </summary>
        /// <param name="login"></param>
        /// <param name="modulo"></param>
        /// <returns></returns>
        public int AbilitaModuloSuUtenteSpecifico(string login, string modulo)
        {
            // There is no try/catch here, unlike the other methods, so exceptions from the model
            // reach the caller.
            return Lanveren.Model.DB.KEY_ModuliAttivati.InsertModuloAttivato(1,login, modulo, DateTime.Now);
        }

        #endregion

    }

    /// <summary>
    /// Nothing in this class fills this collection or its paging total.
    /// </summary>
    [Serializable()]
    public class ClsKEYModuliAttivati_Collection : List<ClsKEYModuliAttivati>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Navigazione in BACKUP HISTORY
    /// </summary>
    public static class ClsBackUpNavigazione
    {
        /// <summary>
        /// Riposiziona la connessione sul db corrente
        /// </summary>
        public static void ResetNavigazioneBackUp()
        {
            // Only the connection is reset; bNavigazioneStorico and PathIndicizzati keep whatever
            // values they had.
            BackUpStorico.ResetConnessioneBackUp();
        }

        /// <summary>
        /// Static and shared by the whole process; it becomes true only at the end of a successful
        /// SettaConnessioneBackUp.
        /// </summary>
        public static bool bNavigazioneStorico = false;
        public static string PathIndicizzati = "";

        /// <summary>
        /// Inmposta la connessione sul db backup-storico
        /// </summary>
        /// <param name="NomeServer"></param>
        /// <param name="NomeDb"></param>
        /// <param name="userid"></param>
        /// <param name="PasswordDb"></param>
        /// <param name="TipoDB"></param>
        /// <returns></returns>
        public static bool SettaConnessioneBackUp(string NomeServer, string NomeDb, string userid, string PasswordDb, string TipoDB, string _PathIndicizzati, out string error)
        {
            // The out parameter must be assigned before any return path, including the early false
            // returns below.
            error = "";
            String strTestIstanza;
            double verDbCorrente, verDbStorico=0;

            try
            {
                error = "";

                var bus = new ClsBusConnessioni();

                bus.DataBase = NomeDb;
                bus.Server = NomeServer;
                bus.Login = userid;
                bus.Password = PasswordDb;
                bus.TipoDatabase = TipoDB;

                strTestIstanza = "";
                // If the connection test fails, the method returns false and leaves error empty,
                // so the caller gets no message.
                if (bus.TestIstanzaConnessione(out strTestIstanza))
                {
                    //verifiche: allineamento delle versioni del db
                    if (!ClsFramework.TrovaVersioneDatabase(out verDbCorrente))// la versione del database corrente a cui agganciarsi
                        return false;
                    // The history database's version is read with the same credentials; on
                    // failure, error carries whatever versioneDb wrote.
                    if(!BackUpStorico.versioneDb(NomeServer, NomeDb, userid, PasswordDb, TipoDB, out verDbStorico, out error)) // la versione del database storico
                        return false;

                    // The two versions are compared as exact doubles; for example, 3.2 against 3.1
                    // is rejected with the mismatch message.
                    if (verDbCorrente != verDbStorico)
                    {
                        error = "Database storico non allineato alla versione corrente.";
                        return false;
                    }
                    

                    // The switch happens only after the test and the version check both pass; the
                    // flag and the path are then set to match.
                    BackUpStorico.SetNavigazioneBackUp(NomeServer, NomeDb, userid, PasswordDb, TipoDB);
                    bNavigazioneStorico = true;
                    PathIndicizzati = _PathIndicizzati;
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                // On an exception the backup connection is reset to the current database, and the
                // full exception text is returned in error, while the static flags are left
                // unchanged.
                BackUpStorico.ResetConnessioneBackUp();
                error = (ex.ToString());
                return false;
            }           
        }
    }
}
