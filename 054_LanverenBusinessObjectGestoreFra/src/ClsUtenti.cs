/*
 * Converts user accounts between Lanveren.Model.DB.Utenti rows and ClsUtenti objects, and checks
 * the logged-in user's group and module rights. Rows store flags as "S"/"N" strings, while
 * ClsUtenti uses bool properties. Loaders such as GetUtente, GetUtenteCorrente, GetObjByDb and the
 * GetUtenti variants copy a row field by field and usually leave Password null. Savers turn the
 * bools back into "S"/"N" and pass any non-null Password through
 * ClsEncryptionSecurity.EncryptDataOne before it reaches a row. SetUtenti rewrites the whole user
 * table from a list in one command batch, while SetUtente upserts a single row and records
 * password changes in the GDPR password list. Several checks use ClsFramework.Login as the current
 * user, and most failures are reported through ClsException.GestException and end in a false or
 * null result.
 */
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Text;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Instances only hold values: no property setter validates or saves anything. Changes reach
    /// the database only through SetUtente or SetUtenti, and stored values arrive only through the
    /// loader methods below.
    /// </summary>
    public class ClsUtenti : Cls_Base
    {
        # region Private vars
        private const string NomeClasse = "ClsUtenti";
        /// <summary>
        /// Static and shared by every instance; SetUtenti passes whatever it holds, null included,
        /// to the ClsSecurity constructor it calls.
        /// </summary>
        public static object senderStatico;
        private string login;           //C (50)
        /// <summary>
        /// Holds a new plain value to be encrypted on save, not the stored one: SetUtente and
        /// SetUtenti encrypt it when non-null and otherwise keep the stored password. Loaders set
        /// it to null, except GetUtenti with bValorizzaPwd true, which copies the stored encrypted
        /// value; passing such an object to SetUtente would encrypt that stored value again.
        /// </summary>
        private string password;        //C (150)
        private string cartellaSorgente;    //C (100)
        private string cartellaScollegati;  //C (100)
        private string cartellaReindicizzati;    //C (100)
        private string cartellaModificati;  //C (100)
        private bool attivoWeb;             //l
        private string barcode_CartellaBase; //C (100)
        private string barcode_CartellaInputSpezzamento; //C (100)
        private string barcode_CartellaInputArchDiretta; //C (100)
        /// <summary>
        /// Loaders that set it always use the same fixed mask of asterisks, and no saving method
        /// reads it, so it never changes what is written to the table.
        /// </summary>
        private string passwordVista;   //variabile solo all'interno della classe per la grafica
        private string note;
        private string email;
        /// <summary>
        /// Loaders fill it from NN_idTema; SetUtenti writes it to both inserted and updated rows,
        /// while SetUtente never copies it to the row.
        /// </summary>
        private int _idTema;


        /// <summary>
        /// Stays null unless GetUtenteCorrente runs, which fills it with the module names that
        /// ClsKEYModuliAttivati returns for the loaded login; no other loader here sets it.
        /// </summary>
        private List<string> _moduliAssegnati;
        /// <summary>
        /// Only users with this flag set are counted by IsUtenteWindowOutlookEsistente when it
        /// looks for a repeated WindowsUser.
        /// </summary>
        private bool _isWinUserToOutlook;
        private bool _isWinUserToBFlive;
        private string _windowsUser;
        private string _idDittaOutlookAddin;
        private string _cartellaEstratti;
        /// <summary>
        /// SetUtente sets the row's value to 2 whenever the encrypted password changes; every other
        /// path copies it unchanged between row and object.
        /// </summary>
        private int? _Converita = null;
        /// <summary>
        /// SetUtente stamps the row with DateTime.Now when the password changes, whereas SetUtenti
        /// writes whatever this object holds.
        /// </summary>
        private DateTime? _DataModificaPassword = null;
        /// <summary>
        /// SetUtenti replaces it with DateTime.Now before saving when a user stored with Disattivo
        /// "S" is being saved as active.
        /// </summary>
        private DateTime? _DataUltimoLogin = null;
        /// <summary>
        /// Stored as "S" for true and "N" for false; loaders read any stored value other than "S"
        /// as false.
        /// </summary>
        private bool _Disattivo;
        /// <summary>
        /// Uses the same "S"/"N" mapping; users created by ImportUtentiDaActiveDirectory always
        /// start with "N".
        /// </summary>
        private bool _ObbligoCambioPwd;

        # endregion

        # region Costruttori

        public ClsUtenti () { }
        /// <summary>
        /// The sender is handed to Cls_Base; every loader in this class uses the parameterless
        /// form, so objects they build carry no sender.
        /// </summary>
        public ClsUtenti (object sender) : base(sender) { }
        # endregion

        # region Public Propriety

        public string PasswordVista
        {
            get { return this.passwordVista; }
            set { this.passwordVista = value; }
        }

        public string Login
        {
            get { return this.login; }
            set { this.login = value; }
        }

        public string Password
        {
            get { return this.password; }
            set { this.password = value; }
        }

        public string CartellaSorgente
        {
            get { return this.cartellaSorgente; }
            set { this.cartellaSorgente = value; }
        }

        public string CartellaScollegati
        {
            get { return this.cartellaScollegati; }
            set { this.cartellaScollegati = value; }
        }

        public string CartellaReindicizzati
        {
            get { return this.cartellaReindicizzati; }
            set { this.cartellaReindicizzati = value; }
        }

        public string CartellaModificati
        {
            get { return this.cartellaModificati; }
            set { this.cartellaModificati = value; }
        }

        public bool AttivoWeb
        {
            get { return this.attivoWeb; }
            set { this.attivoWeb = value; }
        }

        public string Barcode_CartellaBase
        {
            get { return this.barcode_CartellaBase; }
            set { this.barcode_CartellaBase = value; }
        }

        public string Barcode_CartellaInputSpezzamento
        {
            get { return this.barcode_CartellaInputSpezzamento; }
            set { this.barcode_CartellaInputSpezzamento = value; }
        }

        public string Barcode_CartellaInputArchDiretta
        {
            get { return this.barcode_CartellaInputArchDiretta; }
            set { this.barcode_CartellaInputArchDiretta = value; }
        }

        public string CartellaEstratti
        {
            get { return this._cartellaEstratti; }
            set { this._cartellaEstratti = value; }
        }

        public string WindowsUser
        {
            get { return _windowsUser; }
            set { _windowsUser = value; }
        }

        public bool isWinUserToOutlook
        {
            get { return _isWinUserToOutlook; }
            set { _isWinUserToOutlook = value; }
        }

        public bool isWinUserToBFLive
        {
            get { return _isWinUserToBFlive; }
            set { _isWinUserToBFlive = value; }
        }

        public string idDittaOutlookAddin
        {
            get { return _idDittaOutlookAddin; }
            set { _idDittaOutlookAddin = value; }
        }

        public string Note
        {
            get { return note; }
            set { note = value; }
        }

        public string Email
        {
            get { return email; }
            set { email = value; }
        }

        public int? Converita
        {
            get { return _Converita; }
            set { _Converita = value; }
        }
        public DateTime? DataModificaPassword
        {
            get { return _DataModificaPassword; }
            set { _DataModificaPassword = value; }
        }

        public DateTime? DataUltimoLogin
        {
            get { return _DataUltimoLogin; }
            set { _DataUltimoLogin = value; }
        }

        public bool Disattivo
        {
            get { return _Disattivo; }
            set { _Disattivo = value; }
        }
        public bool ObbligoCambioPwd
        {
            get { return _ObbligoCambioPwd; }
            set { _ObbligoCambioPwd = value; }
        }
        public int idTema
        {
            get { return _idTema; }
            set {
                _idTema = value;
            }
        }

        public List<string> ModuliAssegnati
        {
            get { return _moduliAssegnati; }
            set { _moduliAssegnati = value; }
        }
        #endregion

        /// <summary>
        /// True only when ClsParametri names a protocol group and the current login belongs to it.
        /// There is no try block, so a failing parameter or group lookup throws to the caller
        /// instead of returning false.
        /// </summary>
        public static bool IsUtenteAbilitatoProtocollo()
        {
            ClsParametri P = ClsParametri.GetRecordParametri();
            // An empty or missing group code answers false at once, before any association lookup.
            if (String.IsNullOrEmpty(P.CodGruppoProtocollo))
                return false;

            // FindAll keeps this login's associations whose CodGruppo equals the configured code
            // exactly, so a single match is enough.
            List<Lanveren.Model.DB.Gruppi_AssociazioneUtenti> lisEle = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == P.CodGruppoProtocollo);
            if ((lisEle == null) || (lisEle.Count == 0))
                return false;




            return true;
        }


        /// <summary>
        /// Creates a row for each login in elencoUtenti that does not exist yet. Each new row
        /// copies folders, form title and theme from the utenteMaster row, gets a random encrypted
        /// password and, when gruppo is non-empty, is added to that group. Logins that already
        /// exist are skipped. The result is also true when the list or master is null or the master
        /// row is missing, and then nothing is written. Errore gets the Key output of a failed
        /// EncryptDataOne or an exception message.
        /// </summary>
        public static bool ImportUtentiDaActiveDirectory(List<string> elencoUtenti,string utenteMaster,string gruppo,out string Errore)
        {
            Errore = "";
            try
            {
                if ((elencoUtenti != null) && (utenteMaster != null))
                {
                    Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(utenteMaster);
                    if (u != null)
                    {
                        // This is set on the in-memory master only and is not saved here, so each
                        // new user copied below gets AttivoWeb "N" whatever the master has stored.
                        u.AttivoWeb = "N";
                        foreach (string sUtente in elencoUtenti)
                        {
                            Lanveren.Model.DB.Utenti x = Lanveren.Model.DB.Utenti.GetByPk(sUtente);
                            // Only logins with no row are created; an existing login keeps its
                            // data and is not added to gruppo.
                            if (x == null)
                            {
                                x = new Lanveren.Model.DB.Utenti();
                                x.Login = sUtente;
                                // genera una password casuale di default
                                char[] stringChars = new char[20];
                                // Four bytes per character are read from the shared generator and
                                // read as one unsigned 32-bit number.
                                byte[] randomBytes = new byte[4];
                                for (int i = 0; i < 20; i++)
                                {
                                    _rng.GetBytes(randomBytes);
                                    // The number modulo the 26 letters of _chars picks the
                                    // character. Example: 4,000,000,005 % 26 = 1, which selects
                                    // the second letter.
                                    stringChars[i] = _chars[(int)(BitConverter.ToUInt32(randomBytes, 0) % (uint)_chars.Length)];
                                }
                                string Password = new String(stringChars);
                                string CripPwd = "", Key = "";
                                // A failed encryption stops the import at this login and returns
                                // false; rows already inserted for earlier logins in the loop are
                                // not removed.
                                if (ClsEncryptionSecurity.EncryptDataOne(Password, ref CripPwd, ref Key))
                                    x.Password = CripPwd;
                                else
                                {
                                    Errore = Key;
                                    return false;
                                }
                                // From here on, the new row takes its settings from the master row
                                // rather than from any caller value, so every imported user starts
                                // with the same folders and theme.
                                x.AttivoWeb = u.AttivoWeb;
                                x.Barcode_CartellaBase = u.Barcode_CartellaBase;
                                x.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                                x.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                                x.CartellaModificati = u.CartellaModificati;
                                x.CartellaReindicizzati = u.CartellaReindicizzati;
                                x.CartellaScollegati = u.CartellaScollegati;
                                x.CartellaSorgente = u.CartellaSorgente;
                                x.CartellaEstratti = u.CartellaEstratti;
                                x.TitoloForm = u.TitoloForm;
                                x.ObbligoCambioPwd = "N";
                                x.idTema = Convert.ToInt32(u.NN_idTema);
                                x.Insert();
                                // The group link is written only after the user row is inserted,
                                // and only for newly created users.
                                if (!String.IsNullOrEmpty(gruppo))
                                {
                                    Lanveren.Model.DB.Gruppi_AssociazioneUtenti a = new Lanveren.Model.DB.Gruppi_AssociazioneUtenti();
                                    a.CodGruppo = gruppo;
                                    a.Utente = sUtente;
                                    a.Insert();
                                }
                            }
                        }
                    }

                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Verifica che l'utente sia abilitato a visualizzare il modulo Workflow
        /// </summary>
        /// <param name="errore"></param>
        /// <returns>true se la verifica è stata eseguita, false in caso di errore</returns>
        public static bool IsSuperUtenteWorkFlow(out bool bSuperUserWf, out string errore)
        {
            // The return value says whether the check ran; the answer itself is in bSuperUserWf,
            // which stays false on every failure path.
            errore = "";
            bSuperUserWf = false;

            try
            {
                ClsParametri P = ClsParametri.GetRecordParametri();
                // An unset super-user group is reported as an error with a described message,
                // unlike IsUtenteAbilitatoProtocollo, which simply answers false.
                if (String.IsNullOrEmpty(P.CodGruppoSuperWF))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.W_GEN_WfErrGruppoN);
                    bSuperUserWf = false;
                    return false;
                }

                // Membership means at least one association of ClsFramework.Login whose CodGruppo
                // equals the configured code.
                List<Lanveren.Model.DB.Gruppi_AssociazioneUtenti> lisEle = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == P.CodGruppoSuperWF);
                if ((lisEle != null) && (lisEle.Count > 0))
                    bSuperUserWf = true;

                return true;
            }
            catch (Exception ex)
            {
                // errore receives the full exception text, stack trace included, not only the
                // message.
                errore = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Verifica che l'utente sia abilitato a richiedere la firma automatica di un lotto di conservazione, 
        /// per essere abertamente usato in lettura in azioni che richiedono tale requisito
        /// </summary>
        /// <returns></returns>
        public static bool IsUtenteAbilitatoFirmaLotti(out string errore) {

            errore = "";

            try {
                ClsSecurity cSec = new ClsSecurity(null);
                // When IsUtenteAbilitatoModulo answers true for MENUConservazioneIndipendente,
                // with false as its second argument, the method refuses with the fixed message.
                if (cSec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.MENUConservazioneIndipendente, false)) {
                    errore = "Funzione non abilitata in visualizzazione.";
                    return false;
                }
                // Otherwise the answer is the conservation right of the current login and company
                // read from DirittiGruppiDitta.
                return Lanveren.Model.DB.DirittiGruppiDitta.GetConservazioneSost(ClsFramework.Login, ClsFramework.CodiceDitta);

            } catch (Exception ex) {
                errore = ex.Message;
                return false;
            }
        }




        /// <summary>
        /// Update the full list of Users
        /// </summary>
        /// <param name="lst"></param>
        /// <returns></returns>
        public static bool SetUtenti(List<ClsUtenti> lst)
        {
            // Rebuilds the user table from lst in one command collection. It queues a delete for
            // every stored non-ADMIN user, then an insert per listed non-ADMIN user and an update
            // for ADMIN, and runs nothing until every entry has been processed.
            bool bRet = true;
            TnetSqlCommandCollection command;
            try
            {
                ClsSecurity clsSec = new ClsSecurity(senderStatico);

                int NumUtentiAbilitatiMax = 0;
                int NumUtentiAbilitati = 0;


                // verifico se il numero di utenti abilitari è eccessivo.
                Lanveren.Model.DB.Utenti_Collection uc = Lanveren.Model.DB.Utenti.GetAllCollection();
                // Deletes are queued before any insert, so each listed login is removed and
                // written again within the same batch.
                command = new TnetSqlCommandCollection();
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {


                        // The check is exact and case-sensitive, so only the login "ADMIN" keeps
                        // its row; it is updated further down instead of being deleted.
                        if (!u.Login.Equals("ADMIN"))
                        {
                            command.AddCommand(u.GetDeleteCommand());
                        }
                    }
                }

                // A user stored in the table but absent from lst ends up deleted, because its
                // delete command was queued above and nothing inserts it again.
                foreach (ClsUtenti c in lst)
                {
                    // Users flagged AttivoWeb are counted, ADMIN included, for the limit check
                    // after the loop.
                    if (c.AttivoWeb)
                        NumUtentiAbilitati += 1;









                    // This detects reactivation. Example: stored Disattivo "S" and c.Disattivo
                    // false means DataUltimoLogin becomes now; a user that stays inactive keeps
                    // the date it came with.
                    Lanveren.Model.DB.Utenti currUser = Lanveren.Model.DB.Utenti.GetByPk(c.Login);
                    if ((currUser != null) && (currUser.Disattivo == "S") && (!c.Disattivo))
                        c.DataUltimoLogin = DateTime.Now;


                    if (!c.Login.Equals("ADMIN"))
                    {
                        // A new row object is built instead of the stored one, so stored columns
                        // that are not assigned here, such as TitoloForm, are not carried into the
                        // inserted row.
                        Lanveren.Model.DB.Utenti u = new Lanveren.Model.DB.Utenti();
                        u.AttivoWeb = c.AttivoWeb ? "S" : "N";
                        u.Barcode_CartellaBase = c.Barcode_CartellaBase;
                        u.Barcode_CartellaInputArchDiretta = c.Barcode_CartellaInputArchDiretta;
                        u.Barcode_CartellaInputSpezzamento = c.Barcode_CartellaInputSpezzamento;
                        u.CartellaModificati = c.CartellaModificati;
                        u.CartellaReindicizzati = c.CartellaReindicizzati;
                        u.CartellaScollegati = c.CartellaScollegati;
                        u.CartellaSorgente = c.CartellaSorgente;
                        u.CartellaEstratti = c.CartellaEstratti;
                        u.Login = c.Login;
                        u.WindowsUser = c.WindowsUser;
                        u.isWinUserToOutlook = c.isWinUserToOutlook;
                        u.isWinUserToBFlive = c.isWinUserToBFLive;
                        u.idDittaOutlookAddin = c.idDittaOutlookAddin;
                        u.email = c.email;
                        u.note = c.note;
                        //Se l'utente è già presente nel database inserisco la pass già presente.
                        Lanveren.Model.DB.Utenti user = Lanveren.Model.DB.Utenti.GetByPk(u.Login);
                        if (user != null)
                        {
                            u.Password = user.Password;
                        }
                        // Encrypts when a new password was given or the user is new. Example: an
                        // existing user with null Password keeps the stored ciphertext copied
                        // above, while a new user with null Password stores the encryption of an
                        // empty string.
                        if (c.Password != null || user == null)
                        {
                            string Password = "";
                            if (c.password != null)
                                Password = c.password;

                            string CripPwd = "", Key = "";
                            if (ClsEncryptionSecurity.EncryptDataOne(Password, ref CripPwd, ref Key))
                                u.Password = CripPwd;
                            else
                            {
                                // Returning here skips TnetSql.ExecuteTransaction, so none of the
                                // deletes or inserts queued so far runs.
                                bRet = false;
                                ClsException.GestException(Key, enumErrorType.ERRORE, "SetUtenti");
                                return bRet;
                            }
                        }
                        u.Converita = c.Converita;
                        u.DataModificaPassword = c.DataModificaPassword;
                        u.DataUltimoLogin = c.DataUltimoLogin;
                        u.Disattivo = c.Disattivo ? "S" : "N";
                        u.ObbligoCambioPwd = c.ObbligoCambioPwd ? "S" : "N";
                        u.idTema =  c.idTema;
                        command.AddCommand(u.GetInsertCommand());
                    }

                    else
                    {
                        // ADMIN is loaded and updated in place; its password changes only when a
                        // non-null Password is supplied, otherwise the stored one stays.
                        Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk("ADMIN");
                        u.AttivoWeb = c.AttivoWeb ? "S" : "N";

                        u.Barcode_CartellaBase = c.Barcode_CartellaBase;
                        u.Barcode_CartellaInputArchDiretta = c.Barcode_CartellaInputArchDiretta;
                        u.Barcode_CartellaInputSpezzamento = c.Barcode_CartellaInputSpezzamento;
                        u.CartellaModificati = c.CartellaModificati;
                        u.CartellaReindicizzati = c.CartellaReindicizzati;
                        u.CartellaScollegati = c.CartellaScollegati;
                        u.CartellaSorgente = c.CartellaSorgente;
                        u.CartellaEstratti = c.CartellaEstratti;
                        u.WindowsUser = c.WindowsUser;
                        u.isWinUserToOutlook = c.isWinUserToOutlook;
                        u.isWinUserToBFlive = c._isWinUserToBFlive;
                        u.idDittaOutlookAddin = c.idDittaOutlookAddin;
                        u.Converita = c.Converita;
                        u.DataModificaPassword = c.DataModificaPassword;
                        u.DataUltimoLogin = c.DataUltimoLogin;
                        u.Disattivo = c.Disattivo ? "S" : "N";
                        u.ObbligoCambioPwd = c.ObbligoCambioPwd ? "S" : "N";
                        u.email = c.email;
                        u.note = c.note;
                        u.Login = c.Login;
                        u.idTema = c.idTema;
                        if (c.Password != null)
                        {
                            string CripPwd = "", Key = "";
                            if (ClsEncryptionSecurity.EncryptDataOne(c.Password, ref CripPwd, ref Key))
                                u.Password = CripPwd;
                            else
                            {
                                bRet = false;
                                ClsException.GestException(Key, enumErrorType.ERRORE, "SetUtenti");
                                return false;
                            }
                        }

                        command.AddCommand(u.GetUpdateCommand());
                    }

                }



                // The batch runs only when the count of AttivoWeb users does not exceed
                // NumUtentiAbilitatiMax; otherwise a warning is raised, the result is false and
                // nothing queued is executed.
                if (NumUtentiAbilitati > NumUtentiAbilitatiMax)
                {
                    ClsException.GestException(enumErrore.W_GEN_TooManyUserEnable, enumErrorType.ATTENZIONE);
                    bRet = false;
                }
                else
                    TnetSql.ExecuteTransaction(command);
            }
            catch (Exception ex)
            {
                bRet = false;
                // Any exception, including one from the transaction, is reported and turned into
                // false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetUtenti");
                return bRet;

            }

            return bRet;

        }

        /// <summary>
        /// Update the user
        /// </summary>
        /// <returns></returns>
        public bool SetUtente()
        {
            // Upserts the row of this object's Login: it loads the row or creates one flagged
            // IsNew, copies the editable fields, then calls Insert or Update.
            bool bRet = true;

            try
            {
                Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(this.Login);
                if (u == null)
                {
                    u = new Lanveren.Model.DB.Utenti();
                    u.IsNew = true;
                }


                // Only the fields assigned below change. Disattivo, idTema, DataUltimoLogin and
                // TitoloForm keep their stored values on update, and Converita and
                // DataModificaPassword change only through a password change.
                u.AttivoWeb = this.AttivoWeb ? "S" : "N";
                u.Barcode_CartellaBase = this.Barcode_CartellaBase;
                u.Barcode_CartellaInputArchDiretta = this.Barcode_CartellaInputArchDiretta;
                u.Barcode_CartellaInputSpezzamento = this.Barcode_CartellaInputSpezzamento;
                u.CartellaModificati = this.CartellaModificati;
                u.CartellaReindicizzati = this.CartellaReindicizzati;
                u.CartellaScollegati = this.CartellaScollegati;
                u.CartellaSorgente = this.CartellaSorgente;
                u.CartellaEstratti = this.CartellaEstratti;
                u.Login = this.Login;
                u.WindowsUser = this.WindowsUser;
                u.isWinUserToOutlook = this.isWinUserToOutlook;
                u.isWinUserToBFlive = this.isWinUserToBFLive;
                u.email = this.email;
                u.note = this.note;
                u.idDittaOutlookAddin = this.idDittaOutlookAddin;
                u.ObbligoCambioPwd = this.ObbligoCambioPwd ? "S" : "N";

                bool isNewPassword = false;
                // A null Password leaves the stored password, its change date and Converita
                // untouched.
                if (this.Password != null)
                {
                    string CripPwd = "", Key = "";
                    if (ClsEncryptionSecurity.EncryptDataOne(this.Password, ref CripPwd, ref Key))
                    {
                        // A change is found by comparing the new ciphertext with the stored one.
                        // Only then is the change date set, Converita set to 2 and the history
                        // entry written after saving.
                        if (u.Password != CripPwd)
                        {
                            isNewPassword = true; ;
                            u.DataModificaPassword = DateTime.Now;
                            u.Converita = 2;
                        }

                        u.Password = CripPwd;
                    }
                    else
                    {
                        ClsException.GestException(Key, enumErrorType.ERRORE, "SetUtente");

                        return false;
                    }
                }

                // IsNew is true only for the object created above when no row existed, which picks
                // Insert over Update.
                if (u.IsNew)
                    u.Insert();
                else
                {
                    string Errore = "";
                    // The update error text is checked, so an update failure returns false.
                    u.Update(ref Errore);
                    if (!String.IsNullOrEmpty(Errore))
                    {
                        ClsException.GestException(Errore, enumErrorType.ERRORE, "SetUtente");
                        return false;
                    }
                }

                // Runs only after the user row was saved without error, storing the new encrypted
                // password under the login in the GDPR password list.
                if (isNewPassword)
                {
                    string err = "";
                    ClsGDPR_ElencoPassword EP = new ClsGDPR_ElencoPassword();
                    EP.Login = u.Login;
                    EP.Password = u.Password;
                    EP.Insert(ref err);
                }

            }
            catch (Exception ex)
            {
                bRet = false;
                // An exception anywhere, including in the history insert, is reported and gives
                // false, even if the user row was already saved.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetUtente");
                return false;
            }

            return bRet;

        }


        /// <summary>
        /// Writes the barcode base and split folders on the user row (bPerUtente), on per-company
        /// parameter values for this user and ditta (bPerUtenteDitta), or both. With neither flag
        /// nothing is written and the result is true.
        /// </summary>
        public bool AssociaCartellePerBarcodeAUtente(string utenteInteressato, bool bPerUtente, bool bPerUtenteDitta, string ditta, string cartellaBase, string cartellaSpezzamento)
        {
            try
            {
                if (bPerUtente)
                {
                    Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(utenteInteressato);
                    u.Barcode_CartellaBase = cartellaBase;
                    // Barcode_CartellaInputArchDiretta is blanked every time the per-user branch
                    // runs.
                    u.Barcode_CartellaInputArchDiretta = "";
                    u.Barcode_CartellaInputSpezzamento = cartellaSpezzamento;
                    string Errore = "";
                    u.Update(ref Errore);
                }

                if (bPerUtenteDitta)
                {
                    ClsElencoParametriValori el = null;
                    // The row is loaded for its Login; if utenteInteressato has no row, u is null,
                    // the next use throws and the handler returns false.
                    Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(utenteInteressato);



                    // Each of the two parameters is upserted, keyed by ditta, user and the id from
                    // ClsParametriPersonalizzazioni.Paramtri: a missing value is inserted, an
                    // existing one updated.
                    el = ClsElencoParametriValori.GetByUtenteDittaParametro(ditta, utenteInteressato, Convert.ToInt32(ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaBase));
                    if (el == null)
                    {
                        el = new ClsElencoParametriValori();
                        el.Utente = u.Login;
                        el.Ditta = ditta;
                        el.IdParametro = Convert.ToInt32(ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaBase);
                        el.ValoreParametro = cartellaBase;
                        el.Insert();
                    }
                    else
                    {
                        el.ValoreParametro = cartellaBase;
                        el.Update();
                    }



                    // The same upsert for the split folder, so after this branch both parameters
                    // hold the values passed in.
                    el = ClsElencoParametriValori.GetByUtenteDittaParametro(ditta, utenteInteressato, Convert.ToInt32(ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaInputSpz));
                    if (el == null)
                    {
                        el = new ClsElencoParametriValori();
                        el.Utente = u.Login;
                        el.Ditta = ditta;
                        el.IdParametro = Convert.ToInt32(ClsParametriPersonalizzazioni.Paramtri.BCI_CartellaInputSpz);
                        el.ValoreParametro = cartellaSpezzamento;
                        el.Insert();
                    }
                    else
                    {
                        el.ValoreParametro = cartellaSpezzamento;
                        el.Update();
                    }

                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AssociaCartellePerBarcodeAUtente");
                return false;
            }
        }

        /// <summary>
        /// Return an user that attentes the login's filter
        /// </summary>
        /// <param name="login">Login</param>
        /// <param name="utente">user</param>
        /// <returns></returns>
        public bool GetUtente(string login, out ClsUtenti utente)
        {
            // Fills this instance rather than a new one and hands it back through utente. When no
            // row matches login, the instance keeps its previous values and the result is still
            // true.
            bool bRet = false;


            try
            {
                Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(login);
                if (u != null)
                {
                    // Only "S" reads as true; "N", null or any other text reads as false.
                    this.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                    this.Barcode_CartellaBase = u.Barcode_CartellaBase;
                    this.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                    this.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                    this.CartellaEstratti = u.CartellaEstratti;
                    this.WindowsUser = u.WindowsUser;
                    this.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                    this.isWinUserToBFLive = u.NN_isWinUserToBFlive;
                    this.email = u.email;
                    this.note = u.note;
                    this.idDittaOutlookAddin = u.idDittaOutlookAddin;
                    this.CartellaModificati = u.CartellaModificati;
                    this.CartellaReindicizzati = u.CartellaReindicizzati;
                    this.CartellaScollegati = u.CartellaScollegati;
                    this.CartellaSorgente = u.CartellaSorgente;
                    this.Login = u.Login;
                    // Password is cleared so that saving this object through SetUtente keeps the
                    // stored password unless a new one is typed.
                    this.Password = null;
                    this.PasswordVista = "**********";
                    this.Converita =  u.Converita ;
                    this.DataModificaPassword = u.DataModificaPassword;
                    this.DataUltimoLogin = u.DataUltimoLogin;
                    this.Disattivo = (u.Disattivo == "S") ? true : false;
                    this.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                    this.idTema = u.NN_idTema;

                }
                bRet = true;
            }
            catch (Exception ex)
            {
                bRet = false;
                utente = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtente");
            }

            utente = this;
            return bRet;
        }

        /// <summary>
        /// riempie i campi dell'oggetto con quelli dell'utente loggato
        /// </summary>
        public void GetUtenteCorrente()
        {

            // Uses the same mapping as GetUtente, keyed on ClsFramework.Login. Errors are only
            // reported, never returned, and a missing row leaves the object as it was.
            try
            {
                Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(ClsFramework.Login);
                if (u != null)
                {
                    this.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                    this.Barcode_CartellaBase = u.Barcode_CartellaBase;
                    this.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                    this.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                    this.CartellaEstratti = u.CartellaEstratti;
                    this.WindowsUser = u.WindowsUser;
                    this.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                    this.isWinUserToBFLive = u.NN_isWinUserToBFlive;
                    this.email = u.email;
                    this.note = u.note;
                    this.idDittaOutlookAddin = u.idDittaOutlookAddin;
                    this.CartellaModificati = u.CartellaModificati;
                    this.CartellaReindicizzati = u.CartellaReindicizzati;
                    this.CartellaScollegati = u.CartellaScollegati;
                    this.CartellaSorgente = u.CartellaSorgente;
                    this.Login = u.Login;
                    this.Password = null; //riempio solo quando si inserisce una nuova password
                    this.PasswordVista = "**********";
                    this.Converita = u.Converita;
                    this.DataModificaPassword = u.DataModificaPassword;
                    this.DataUltimoLogin = u.DataUltimoLogin;
                    this.Disattivo = (u.Disattivo == "S") ? true : false;
                    this.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                    this.idTema = u.NN_idTema;


                    // The using block disposes the ClsKEYModuliAttivati after the list is read;
                    // this is the only loader that fills ModuliAssegnati.
                    using (ClsKEYModuliAttivati clsK = new ClsKEYModuliAttivati())
                    {
                        ModuliAssegnati = clsK.GetElencoNomeModuliAttivatiByLogin(u.Login);
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtenteCorrente");
            }
        }


        /// <summary>
        /// Funzione di verifica del match tra l'utente Business e Archiviazione (UTILIZZATO ANCHE IN WFFRAMEWORK)
        /// </summary>
        /// <param name="par_UtenteBusiness"></param>
        /// <returns></returns>
        public static ClsUtenti GetUtenteByUtenteBusiness(string par_UtenteBusiness)
        {
            // Makes two lookups: first the business user to its BUS_Utenti link, then that link's
            // UtenteBed to the Utenti row. It returns null for a missing link, a missing row or
            // any exception, and does not report the exception.
            try
            {
                Lanveren.Model.DB.BUS_Utenti BU = Lanveren.Model.DB.BUS_Utenti.GetByUtenteGestionale(par_UtenteBusiness);

                if (BU == null)
                    return null;

                Lanveren.Model.DB.Utenti U = Lanveren.Model.DB.Utenti.GetByPk(BU.UtenteBed);
                if (U == null)
                    return null;

                // The returned object keeps a null Password and no PasswordVista, since neither is
                // assigned below.
                ClsUtenti retUt = new ClsUtenti();

                retUt.AttivoWeb = (U.AttivoWeb == "S") ? true : false;
                retUt.Barcode_CartellaBase = U.Barcode_CartellaBase;
                retUt.Barcode_CartellaInputArchDiretta = U.Barcode_CartellaInputArchDiretta;
                retUt.Barcode_CartellaInputSpezzamento = U.Barcode_CartellaInputSpezzamento;
                retUt.CartellaEstratti = U.CartellaEstratti;
                retUt.CartellaModificati = U.CartellaModificati;
                retUt.CartellaReindicizzati = U.CartellaReindicizzati;
                retUt.CartellaScollegati = U.CartellaScollegati;
                retUt.CartellaSorgente = U.CartellaSorgente;
                retUt.Login = U.Login;
                retUt.WindowsUser = U.WindowsUser;
                retUt.isWinUserToOutlook = U.NN_isWinUserToOutlook;
                retUt.isWinUserToBFLive = U.NN_isWinUserToBFlive;
                retUt.WindowsUser = U.WindowsUser;
                retUt.email = U.email;
                retUt.note = U.note;
                retUt.idDittaOutlookAddin = U.idDittaOutlookAddin;
                retUt.Converita = U.Converita;
                retUt.DataModificaPassword = U.DataModificaPassword;
                retUt.DataUltimoLogin = U.DataUltimoLogin;
                retUt.Disattivo = (U.Disattivo == "S") ? true : false;
                retUt.ObbligoCambioPwd = (U.ObbligoCambioPwd == "S") ? true : false;
                retUt.idTema = U.NN_idTema;

                return retUt;
            }
            catch (Exception ex)
            {
                return null;
            }
        }

        public static bool ExistUserNoEmail()
        {
            try
            {
                // Exceptions are reported and turned into false, so false means either that no
                // such user exists or that the query failed.
                return Lanveren.Model.DB.Utenti.ExistUserNoEmail();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ExistUserNoEmail");
                return false;
            }
        }


        /// <summary>
        /// The result is an empty list when the group has no users or the collection is null, and
        /// null only after an exception, so callers can tell the two apart.
        /// </summary>
        public static List<ClsUtenti> GetUtentiByGruppo(string codGruppo)
        {
            List<ClsUtenti> lst = new List<ClsUtenti>();
            try
            {
                Lanveren.Model.DB.Utenti_Collection uc = new Lanveren.Model.DB.Utenti_Collection();
                uc = Lanveren.Model.DB.Utenti.GetUtentiByGruppo(codGruppo);
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {
                        // Each row goes through the shared mapping in GetObjByDb, so group members
                        // look the same as users from the other loaders.
                        ClsUtenti utente = GetObjByDb(u);
                        lst.Add(utente);
                    }
                }

                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtentiByGruppo");
                return null;
            }
        }

        /// <summary>
        /// Shared row-to-object mapping. The initializer can set the private email and note fields
        /// because it runs inside the class.
        /// </summary>
        private static ClsUtenti GetObjByDb(Lanveren.Model.DB.Utenti u)
        {
            return new ClsUtenti()
            {

                AttivoWeb = (u.AttivoWeb == "S") ? true : false,
                Barcode_CartellaBase = u.Barcode_CartellaBase,
                Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta,
                Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento,
                CartellaEstratti = u.CartellaEstratti,
                CartellaModificati = u.CartellaModificati,
                CartellaReindicizzati = u.CartellaReindicizzati,
                CartellaScollegati = u.CartellaScollegati,
                CartellaSorgente = u.CartellaSorgente,
                Login = u.Login,
                Password = null,
                PasswordVista = "**********",
                WindowsUser = u.WindowsUser,
                isWinUserToOutlook = u.NN_isWinUserToOutlook,
                isWinUserToBFLive = u.NN_isWinUserToBFlive,
                email = u.email,
                note = u.note,

                Converita = u.Converita,
                DataModificaPassword = u.DataModificaPassword,
                idDittaOutlookAddin = u.idDittaOutlookAddin,
                DataUltimoLogin = u.DataUltimoLogin,
                Disattivo = (u.Disattivo == "S") ? true : false,
                ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false,

                idTema = u.NN_idTema,
            };
        }

        public static bool GetUtenti(out List<ClsUtenti> lst)
        {
            // Same as the overload with bValorizzaPwd false, so every returned Password is null.
            return GetUtenti(out lst, false);
        }

        public static bool GetUtentiNoAdministrators(out List<ClsUtenti> lst)
        {
            // Builds the list from every row, then removes only the account whose login is admin
            // in any letter case; membership of administrator groups is not checked.
            bool bRet = false;
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                Lanveren.Model.DB.Utenti_Collection uc = new Lanveren.Model.DB.Utenti_Collection();
                uc = Lanveren.Model.DB.Utenti.GetAllCollection();
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {
                        ClsUtenti utente = new ClsUtenti();
                        utente.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                        utente.Barcode_CartellaBase = u.Barcode_CartellaBase;
                        utente.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                        utente.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                        utente.CartellaEstratti = u.CartellaEstratti;
                        utente.CartellaModificati = u.CartellaModificati;
                        utente.CartellaReindicizzati = u.CartellaReindicizzati;
                        utente.CartellaScollegati = u.CartellaScollegati;
                        utente.CartellaSorgente = u.CartellaSorgente;
                        utente.Login = u.Login;
                        utente.Password = null;
                        utente.PasswordVista = "**********";
                        utente.WindowsUser = u.WindowsUser;
                        utente.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                        utente.isWinUserToBFLive = u.NN_isWinUserToBFlive;
                        utente.Converita = u.Converita;
                        utente.DataModificaPassword = u.DataModificaPassword;
                        utente.email = u.email;
                        utente.note = u.note;
                        utente.DataUltimoLogin = u.DataUltimoLogin;
                        utente.Disattivo = (u.Disattivo == "S") ? true : false;
                        utente.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                        utente.idDittaOutlookAddin = u.idDittaOutlookAddin;
                        utente.idTema = u.NN_idTema;


                        lstUtenti.Add(utente);
                    }
                }

                bRet = true;
            }
            catch (Exception ex)
            {
                bRet = false;
                lstUtenti = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtentiNoAdministrators");
            }

            // On failure lst is null and the result false; on success the list has every row
            // except admin.
            lst = (lstUtenti != null) ? lstUtenti.FindAll(x => x.Login.ToLower() != "admin".ToLower()) : null;
            return bRet;
        }

        /// <summary>
        /// se restituisce tru vuol dire che può rimuovere quel diritto dal gruppo amministrazione
        /// </summary>
        /// <returns></returns>
        public static bool GetUtentePossibileRimuovereGruppoAdmin()
        {
            
            try
            {
                // Counts the users that ClsSecurity.IsUtenteAmministratore recognises; only a
                // count of exactly one blocks the removal. Example: two admins give true, one
                // gives false, and zero admins or an exception also give true.
                short NUtentiAdmin = 0;
                Lanveren.Model.DB.Utenti_Collection uc = 
                    Lanveren.Model.DB.Utenti.GetAllCollection();

                for (int i = 0; i < uc.Count; i++)
                {
                    if (ClsSecurity.IsUtenteAmministratore(uc[i].Login))
                        NUtentiAdmin++;
                }

                if (NUtentiAdmin == 1)
                    return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtentePossibileRimuovereGruppoAdmin");
            }

            return true;
        }


        /// <summary>
        /// When bValorizzaPwd is true, Password gets the stored, already encrypted value from the
        /// row; when false it stays null like in the other loaders.
        /// </summary>
        public static bool GetUtenti(out List<ClsUtenti> lst, bool bValorizzaPwd)
        {
            bool bRet = false;
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                Lanveren.Model.DB.Utenti_Collection uc = new Lanveren.Model.DB.Utenti_Collection();
                uc = Lanveren.Model.DB.Utenti.GetAllCollection();
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {
                        ClsUtenti utente = new ClsUtenti();
                        utente.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                        utente.Barcode_CartellaBase = u.Barcode_CartellaBase;
                        utente.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                        utente.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                        utente.CartellaEstratti = u.CartellaEstratti;
                        utente.CartellaModificati = u.CartellaModificati;
                        utente.CartellaReindicizzati = u.CartellaReindicizzati;
                        utente.CartellaScollegati = u.CartellaScollegati;
                        utente.CartellaSorgente = u.CartellaSorgente;
                        utente.Login = u.Login;
                        if (bValorizzaPwd)
                            utente.Password = u.Password;
                        else
                            utente.Password = null;
                        utente.PasswordVista = "**********";
                        utente.WindowsUser = u.WindowsUser;
                        utente.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                        utente.isWinUserToBFLive = u.NN_isWinUserToBFlive;
                        utente.Converita = u.Converita;
                        utente.DataModificaPassword = u.DataModificaPassword;
                        utente.email = u.email;
                        utente.note = u.note;
                        utente.idTema = Convert.ToInt32( u.idTema );
                        utente.DataUltimoLogin = u.DataUltimoLogin;
                        utente.Disattivo = (u.Disattivo == "S") ? true : false;
                        utente.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                        utente.idDittaOutlookAddin = u.idDittaOutlookAddin;
                        // This overrides the earlier assignment from u.idTema, so the returned
                        // theme is always NN_idTema.
                        utente.idTema = u.NN_idTema;

                        lstUtenti.Add(utente);
                    }
                }

                bRet = true;
            }
            catch (Exception ex)
            {
                bRet = false;
                lstUtenti = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtenti");
            }

            // On failure lst is null and the result false; an empty table gives an empty list and
            // true.
            lst = lstUtenti;
            return bRet;
        }

        /// <summary>
        /// Return all users
        /// </summary>
        /// <returns></returns>
        public List<ClsUtenti> GetUtenti()
        {
            // Unlike the static overloads, this returns the list directly: empty when there are no
            // rows, null after an exception. PasswordVista is not set here.
            List<ClsUtenti> lst = new List<ClsUtenti>();

            try
            {
                Lanveren.Model.DB.Utenti_Collection uc = new Lanveren.Model.DB.Utenti_Collection();
                uc = Lanveren.Model.DB.Utenti.GetAllCollection();
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {
                        ClsUtenti utente = new ClsUtenti();
                        utente.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                        utente.Barcode_CartellaBase = u.Barcode_CartellaBase;
                        utente.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                        utente.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                        utente.CartellaEstratti = u.CartellaEstratti;
                        utente.CartellaModificati = u.CartellaModificati;
                        utente.CartellaReindicizzati = u.CartellaReindicizzati;
                        utente.CartellaScollegati = u.CartellaScollegati;
                        utente.CartellaSorgente = u.CartellaSorgente;
                        utente.Login = u.Login;
                        utente.Password = null;
                        utente.WindowsUser = u.WindowsUser;
                        utente.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                        utente.isWinUserToBFLive = u.NN_isWinUserToBFlive;

                        utente.email = u.email;
                        utente.note = u.note;
                        utente.idDittaOutlookAddin = u.idDittaOutlookAddin;

                        utente.Converita = u.Converita;
                        utente.DataModificaPassword = u.DataModificaPassword;
                        utente.idTema = Convert.ToInt32( u.idTema );
                        utente.DataUltimoLogin = u.DataUltimoLogin;
                        utente.Disattivo = (u.Disattivo == "S") ? true : false;
                        utente.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                        // This overrides the earlier idTema assignment, so the value kept is
                        // NN_idTema.
                        utente.idTema = u.NN_idTema;

                        lst.Add(utente);
                    }
                }
            }
            catch (Exception ex)
            {
                lst = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtenti");
            }

            return lst;
        }

        /// <summary>
        /// Return all users except the given one
        /// </summary>
        /// <param name="lst">users list</param>
        /// <returns></returns>
        public bool GetUtentiTranneCorrente(string utente, out List<ClsUtenti> lst)
        {
            // Skips only the row whose Login equals utente exactly, case included, so a null or
            // unknown utente excludes nothing.
            bool bRet = false;
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                Lanveren.Model.DB.Utenti_Collection uc = new Lanveren.Model.DB.Utenti_Collection();
                uc = Lanveren.Model.DB.Utenti.GetAllCollection();
                if (uc != null)
                {
                    foreach (Lanveren.Model.DB.Utenti u in uc)
                    {
                        if (u.Login != utente)
                        {
                            ClsUtenti altroUtente = new ClsUtenti();
                            altroUtente.AttivoWeb = (u.AttivoWeb == "S") ? true : false;
                            altroUtente.Barcode_CartellaBase = u.Barcode_CartellaBase;
                            altroUtente.Barcode_CartellaInputArchDiretta = u.Barcode_CartellaInputArchDiretta;
                            altroUtente.Barcode_CartellaInputSpezzamento = u.Barcode_CartellaInputSpezzamento;
                            altroUtente.CartellaEstratti = u.CartellaEstratti;
                            altroUtente.CartellaModificati = u.CartellaModificati;
                            altroUtente.CartellaReindicizzati = u.CartellaReindicizzati;
                            altroUtente.CartellaScollegati = u.CartellaScollegati;
                            altroUtente.CartellaSorgente = u.CartellaSorgente;
                            altroUtente.Login = u.Login;
                            altroUtente.Password = null;
                            altroUtente.WindowsUser = u.WindowsUser;
                            altroUtente.isWinUserToOutlook = u.NN_isWinUserToOutlook;
                            altroUtente.isWinUserToBFLive = u.NN_isWinUserToBFlive;
                            altroUtente.email = u.email;
                            altroUtente.note = u.note;
                            altroUtente.Converita = u.Converita;
                            altroUtente.DataModificaPassword = u.DataModificaPassword;
                            altroUtente.idDittaOutlookAddin = u.idDittaOutlookAddin;
                            altroUtente.DataUltimoLogin = u.DataUltimoLogin;
                            altroUtente.Disattivo = (u.Disattivo == "S") ? true : false;
                            altroUtente.ObbligoCambioPwd = (u.ObbligoCambioPwd == "S") ? true : false;
                            altroUtente.idTema = u.NN_idTema;

                            lstUtenti.Add(altroUtente);
                        }
                    }
                }

                bRet = true;
            }
            catch (Exception ex)
            {
                bRet = false;
                lstUtenti = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetUtentiTranneCorrente");
            }

            lst = lstUtenti;
            return bRet;

        }

        /// <summary>
        /// Controlla che l'utente del campo non sia lo stesso di uno precedente
        /// </summary>
        /// <param name="lstUtenti"></param>
        /// <returns></returns>
        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti)
        {
            // Compares every pair of positions, including each entry with itself, so a login
            // always counts itself once and only a count above one is a duplicate; letter case is
            // ignored. Example: logins a, B, b give count 2 at i=1, so the result is true. The
            // work grows with the square of the list size.
            bool bRet = false;

            try
            {
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    int count = 0;
                    for (int j = 0; j < lstUtenti.Count; j++)
                    {
                        if (lstUtenti[i].Login.ToLower() == lstUtenti[j].Login.ToLower())
                            count++;
                    }
                    if (count > 1)
                    {
                        bRet = true;
                        return bRet;
                    }
                }
            }
            catch (Exception ex)
            {
                // A null list or a null Login lands here and the result stays false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteEsistente");
            }

            return bRet;
        }


        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti, out string errAccount)
        {
            // Uses the same pairwise count, but break ends only the inner loop, and the outer loop
            // goes on. errAccount therefore ends as the lower-cased login of the last duplicated
            // entry in list order, or empty when there is none. Example: a, B, b gives b at i=1
            // and again at i=2.
            bool bRet = false;
            string ErrorLogin = String.Empty;
            try
            {
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    int count = 0;
                    for (int j = 0; j < lstUtenti.Count; j++)
                    {
                        if (lstUtenti[i].Login.ToLower() == lstUtenti[j].Login.ToLower())
                            count++;

                        if (count > 1)
                        {
                            ErrorLogin = lstUtenti[i].Login.ToLower();
                            bRet = true;
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteEsistente");
            }

            errAccount = ErrorLogin;
            return bRet;
        }

        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti, string newAccount)
        {
            // True as soon as any entry's Login equals newAccount ignoring case; no entry is
            // compared with itself here, so one hit is enough.
            bool bRet = false;

            try
            {
                int count = 0;
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    if (lstUtenti[i].Login.ToLower() == newAccount.ToLower())
                        count++;

                    if (count > 0)
                    {
                        bRet = true;
                        return bRet;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteEsistente");
            }

            return bRet;
        }

        public static bool IsUtenteWindowOutlookEsistente(List<ClsUtenti> lstUtenti, string newAccount, bool insert)
        {
            bool bRet = false;
            // numCheck is the number of matches tolerated: zero when inserting, one when editing,
            // where the edited user's own entry may already carry the same WindowsUser.
            int numCheck = 0;

            if (!insert) numCheck = 1; 
           
            try
            {
                int count = 0;
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    // Counts only entries with a non-null WindowsUser and isWinUserToOutlook set,
                    // compared ignoring case. Example with insert false: one match gives count 1,
                    // which is not above 1, so the scan goes on; a second match returns true.
                    if (lstUtenti != null && lstUtenti[i].WindowsUser != null && lstUtenti[i].WindowsUser.ToLower() == newAccount.ToLower() && lstUtenti[i].isWinUserToOutlook)
                        count++;

                    if (count > numCheck)
                    {
                        bRet = true;
                        return bRet;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception here is reported and the method answers false, as if no duplicate
                // had been found.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsUtenteWindowOutlookEsistente");
            }

            return bRet;
        }

        /// <summary>
        /// Elimina l'utente con login uguale a quella passata in ingresso
        /// </summary>
        /// <param name="utente"></param>
        /// <returns></returns>
        public bool EliminaUtente(string utente)
        {
            // Activated modules are deleted only when DeleteAll reports success. A login with no
            // row also returns true, so true does not mean that anything was removed.
            try
            {
                Lanveren.Model.DB.Utenti u = Lanveren.Model.DB.Utenti.GetByPk(utente);
                if (u != null)
                {
                    // The login is kept in a local before DeleteAll and used for the module
                    // cleanup afterwards.
                    string Login = u.Login;
                    if (u.DeleteAll())
                    {
                        using (ClsKEYModuliAttivati clsK = new ClsKEYModuliAttivati())
                            clsK.DeleteModuliAttivati(Login);
                    }

                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaUtente");
            }
            // Reached only after an exception has been reported.
            return false;

        }



        /// <summary>
        /// Verifica che l'utente abbia la Key GDPR per visualizzare il Wartermark nella anteprima dei documenti
        /// </summary>
        /// <returns></returns>
        public static bool IsUtenteAbilitatoWatermark()
        {

            // Returns true at the first group of the current login that has IsAbilitaWatermark
            // set, and false when none has it.
            try
            {
                var elencoGruppi = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetListaGruppiAppartenenzaUtente(ClsFramework.Login);
                foreach (var codGruppo in elencoGruppi)
                {
                    var gruppo = ClsGruppi.GetByPk(codGruppo);
                    if (gruppo.IsAbilitaWatermark) return true;

                }
                return false;

            }
            catch (Exception ex)
            {
                // After an exception is reported the method falls through to false, the same
                // answer as no enabled group.
                ClsException.GestException(ex, enumErrorType.ERRORE, "IsUtenteAbilitatoWatermark");
            }

            return false;
        }


        /// <summary>
        /// Used only by ImportUtentiDaActiveDirectory, which draws four bytes from it for each of
        /// the 20 characters of a generated password.
        /// </summary>
        private static readonly RandomNumberGenerator _rng = RandomNumberGenerator.Create();
        /// <summary>
        /// The alphabet holds 26 letters; a generated character's index is a random 32-bit value
        /// modulo this length.
        /// </summary>
        private const string _chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
    }
}
