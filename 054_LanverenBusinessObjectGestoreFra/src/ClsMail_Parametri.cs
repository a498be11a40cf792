/*
 * Carries one set of mail account settings (user, password, sender address, IMAP host, port and
 * mailbox, retrieval days, categories, company code) between callers and the Mail_Parametri table.
 * Writes go through ValorizzaRecord, which copies the properties into a new
 * Model.DB.Mail_Parametri record and tries to encrypt the password on the way out. Reads go
 * through ValorizzaClasseByDB, which turns a record back into an object and decrypts the password
 * according to its Converita flag. Insert, Update and Delete report failures through an error
 * string, while the static lookups log exceptions and return null. Valida stands apart: Insert and
 * Update do not call it, so callers must run it first if they want its checks.
 */
using System;
//Ocio,  non usare mai il namespace del framework , altrimenti rischi che il lowerCast dell'applicazione chiami 
//  il Lowercast implementato nel framework
using Lanveren.BusinessObject.Utilities.Utility;
using Model = Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// After loading, a password whose Converita marks it as encrypted holds the decrypted value.
    /// ValorizzaRecord tries to encrypt it again on every write, so an object can go through load,
    /// edit and Update without the caller handling encryption.
    /// </summary>
    public class ClsMail_Parametri : Cls_Base
    {

        #region Parametri

        /// <summary>
        /// Insert assigns the new key from GetMaxCodice on the record it writes, not on this
        /// object, so after Insert this property still holds its previous value.
        /// </summary>
        private int _IdMailParametri;
        private string _userName;
        private string _password;
        private string _indirizzoMittente;
        private string _imapAddress;
        private string _imapPort;
        private string _mailbox;
        private int _NumeroGiorniRecuperoEmail;
        private int _CodCategoria;
        private string _CodiceDitta;
        private DateTime _DataUltimoAggiornamento;
        private DateTime _DataFineAggiornamento;

        /// <summary>
        /// Loaded as 0 when the column is null.
        /// </summary>
        private int _ProtocolloSmtp;
        /// <summary>
        /// Nullable flag read from the record; it decides which decryption step, if any,
        /// ValorizzaClasseByDB applies to the stored password.
        /// </summary>
        private int? _Converita;
        /// <summary>
        /// Loaded as 0 when the record has no value for this column.
        /// </summary>
        private int _CodCategoriaNotifiche;
        //GESTIONE SELEZIONE PER PAGINA
        private bool _Selezionato;

        public int IdMailParametri { get => _IdMailParametri; set => _IdMailParametri = value; }
        public string userName { get => _userName; set => _userName = value; }
        public string password { get => _password; set => _password = value; }
        public string indirizzoMittente { get => _indirizzoMittente; set => _indirizzoMittente = value; }
        public string imapAddress { get => _imapAddress; set => _imapAddress = value; }
        public string imapPort { get => _imapPort; set => _imapPort = value; }
        public string mailbox { get => _mailbox; set => _mailbox = value; }
        public int NumeroGiorniRecuperoEmail { get => _NumeroGiorniRecuperoEmail; set => _NumeroGiorniRecuperoEmail = value; }
        public int CodCategoria { get => _CodCategoria; set => _CodCategoria = value; }
        public int CodCategoriaNotifiche { get => _CodCategoriaNotifiche; set => _CodCategoriaNotifiche = value; }
        public DateTime DataUltimoAggiornamento { get => _DataUltimoAggiornamento; set => _DataUltimoAggiornamento = value; }
        /// <summary>
        /// ValorizzaRecord does not copy it and ValorizzaClasseByDB does not set it, so it exists
        /// only in memory.
        /// </summary>
        public bool Selezionato { get => _Selezionato; set => _Selezionato = value; }
        public string CodiceDitta { get => _CodiceDitta; set => _CodiceDitta = value; }
        /// <summary>
        /// Reading the property while the field is still DateTime.MinValue stores DateTime.Now in
        /// the field and returns it. The first read therefore fixes the value, and later reads
        /// return that same instant until it is set again.
        /// </summary>
        public DateTime DataFineAggiornamento { get => _DataFineAggiornamento == DateTime.MinValue ? _DataFineAggiornamento = DateTime.Now : _DataFineAggiornamento; set => _DataFineAggiornamento = value; }
        public int ProtocolloSmtp { get => _ProtocolloSmtp; set => _ProtocolloSmtp = value; }
        public int? Converita { get => _Converita; set => _Converita = value; }

        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsMail_Parametri() : base() { }

        public ClsMail_Parametri(object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Valorizza un ClsMail_Parametri_s.
        /// </summary>
        private Model.DB.Mail_Parametri ValorizzaRecord()
        {
            // Builds a fresh database record from the current properties. Insert, Update and
            // Delete all start from it, so each of them encrypts the password again before
            // touching the table.
            Model.DB.Mail_Parametri objDb = new Model.DB.Mail_Parametri();
            
            objDb.IdMailParametri = this.IdMailParametri;
            objDb.userName = this.userName;
            objDb.password = this.password;

            string messaggioDiRiepilogo = "";
            string passwordCriptata = "";

            // The encrypted text replaces the password only when EncryptDataDouble returns true.
            // On false, the record keeps the password as set on this object and Converita stays
            // unset, which lets the fallback below take the object's own flag.
            if (ClsEncryptionSecurity.EncryptDataDouble(objDb.password, ref passwordCriptata, ref messaggioDiRiepilogo))
            {
                objDb.password = passwordCriptata;
                objDb.Converita = (int)Model.DB.Mail_Parametri.enum_Converita.Doppia;

            }
            objDb.indirizzoMittente = this.indirizzoMittente;
            objDb.imapAddress = this.imapAddress;
            objDb.imapPort = this.imapPort;
            objDb.mailbox = this.mailbox;
            objDb.NumeroGiorniRecuperoEmail = this.NumeroGiorniRecuperoEmail;
            objDb.CodCategoria = this.CodCategoria;
            objDb.CodCategoriaNotifiche = this.CodCategoriaNotifiche;
            objDb.DataUltimoAggiornamento = this.DataUltimoAggiornamento;
            // Dates earlier than 1 January 1900 are raised to it; for example, a
            // DataUltimoAggiornamento left at DateTime.MinValue is written as 1900-01-01.
            DateTime _DataBase = new DateTime(1900, 1, 1);
            if (objDb.DataUltimoAggiornamento < _DataBase) objDb.DataUltimoAggiornamento = _DataBase;

            objDb.CodiceDitta = this.CodiceDitta;
            objDb.ProtocolloSmtp = this.ProtocolloSmtp;
            // The object's own Converita is used only when the encryption step did not set the
            // flag. Callers such as Update set it again afterwards.
            objDb.Converita = objDb.Converita ?? this.Converita;
            return objDb;

        }

        /// <summary>
        /// Valorizza un ClsMail_Parametri partendo da un oggetto restituito da DB.
        /// </summary>
        private static ClsMail_Parametri ValorizzaClasseByDB(Model.DB.Mail_Parametri objDb)
        {
            // Maps a record to a new object and gives nullable columns defaults: empty password,
            // SMTP protocol 0, notification category 0 and update date 1900-01-01. Callers
            // therefore never see null in these properties.
            ClsMail_Parametri objClasse = new ClsMail_Parametri();



            objClasse.IdMailParametri = ((int)objDb.IdMailParametri);
            objClasse.userName = objDb.userName;
            if (objDb.password != null)
            {
                objClasse.password = objDb.password;

            }
            else
                objClasse.password = "";

            objClasse.indirizzoMittente = objDb.indirizzoMittente;
            objClasse.imapAddress = objDb.imapAddress;
            objClasse.imapPort = objDb.imapPort;
            objClasse.mailbox = objDb.mailbox;
            objClasse.NumeroGiorniRecuperoEmail = ((int)objDb.NumeroGiorniRecuperoEmail);

            if (objDb.ProtocolloSmtp != null)
                objClasse.ProtocolloSmtp = ((int)objDb.ProtocolloSmtp);
            else
                objClasse.ProtocolloSmtp = 0;


            objClasse.CodCategoria = ((int)objDb.CodCategoria);
            objClasse.CodCategoriaNotifiche = 0;
            // aggiunto campo usato ora per le notifiche
            if (objDb.CodCategoriaNotifiche != null)
            {
                objClasse.CodCategoriaNotifiche = ((int)objDb.CodCategoriaNotifiche);
            }
            if (objDb.DataUltimoAggiornamento != null)
            {
                objClasse.DataUltimoAggiornamento = ((DateTime)objDb.DataUltimoAggiornamento);
            }
            else
            {
                objClasse.DataUltimoAggiornamento = new DateTime(1900, 1, 1);
            }

            objClasse.CodiceDitta = objDb.CodiceDitta;
            // nuovo campo per gestione criptazione e decriptazione
            objClasse.Converita = objDb.Converita;
            // Decryption runs after all fields are copied. A Converita equal to Doppia sends the
            // stored text through DecryptData, and whatever that leaves in the output variable
            // becomes the password.
            if (objClasse.Converita == (int)Model.DB.Mail_Parametri.enum_Converita.Doppia)
            {
                string valoreLettoDecriptato = "";
                string messaggioDiDettaglio = "";
                ClsEncryptionSecurity.DecryptData(objClasse.password, ref valoreLettoDecriptato, ref messaggioDiDettaglio);
                objClasse.password = valoreLettoDecriptato;

            }
            // A Converita of 1 passes the password through ClsCrypt.GetPasswordDecrypt. A null
            // flag, or one matching neither check, leaves the stored password unchanged.
            if (objClasse.Converita == 1)
            {

                objClasse.password = Lanveren.BusinessObject.Utilities.Utility.ClsCrypt.GetPasswordDecrypt(objClasse.password);
            }
            return objClasse;
        }

        /// <summary>
        /// Valida un oggetto ClsMail_Parametri.
        /// </summary>
        public bool Valida(out string err)
        {
            // Every check runs even after one fails, so err collects one message per missing
            // value, each followed by a newline. For example, an object with an empty userName and
            // CodCategoria 0 returns false with two lines. Only presence is tested: imapPort is
            // not checked for being numeric, and password is not checked at all.
            bool ret = true;
            err = "";

            if (string.IsNullOrEmpty(indirizzoMittente))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB0558) + Environment.NewLine;
                ret = false;
            }
            if (string.IsNullOrEmpty(userName))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB2581) + Environment.NewLine;
                ret = false;
            }

            if (string.IsNullOrEmpty(imapAddress))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB0029) + Environment.NewLine;
                ret = false;
            }
            if (string.IsNullOrEmpty(imapPort))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB0142) + Environment.NewLine;
                ret = false;
            }
            if (string.IsNullOrEmpty(mailbox))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB0475) + Environment.NewLine;
                ret = false;
            }
            if (CodCategoria == 0)
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB0272) + Environment.NewLine;
                ret = false;
            }
            if (string.IsNullOrEmpty(CodiceDitta))
            {
                err += clsErrori.GetErrorDescription(enumErrore.errB1615) + Environment.NewLine;
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Inserisce in DB un nuovo record utilizzando la tabella [Mail_Parametri].
        /// </summary>
        public bool Insert(out string err)
        {

            try
            {
                err = "";
                var objDb = this.ValorizzaRecord();
                // The key is taken from GetMaxCodice at insert time, replacing whatever
                // IdMailParametri the object held.
                objDb.IdMailParametri = (Model.DB.Mail_Parametri.GetMaxCodice());
                // Forced to SqlDateTime.MinValue whatever the object held, which also replaces the
                // 1900 floor applied in ValorizzaRecord.
                objDb.DataUltimoAggiornamento = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
                objDb.Insert();

                return true;
            }
            catch (Exception ex)
            {
                // Any exception, including one from encryption or key generation, becomes false
                // plus a message with the full exception text.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
              

        /// <summary>
        /// Aggiorna in DB il record utilizzando la tabella [Mail_Parametri]..
        /// </summary>
        public int Update(out string err)
        {
           
            // Returns the value from the record's Update, or -1 when an exception is caught, so
            // callers must test for -1 rather than for a boolean.
            err = "";
            try
            {
                var objDb = this.ValorizzaRecord();
                // Keeps the date no lower than the smallest value SQL Server datetime accepts.
                if (objDb.DataUltimoAggiornamento <= System.Data.SqlTypes.SqlDateTime.MinValue.Value)
                {
                    objDb.DataUltimoAggiornamento = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
                }
                // Unlike Insert, Update always writes Converita as Doppia, replacing the value
                // ValorizzaRecord chose.
                objDb.Converita = (int)Model.DB.Mail_Parametri.enum_Converita.Doppia;
                return objDb.Update();
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return -1;
            }

        }

        /// <summary>
        /// Cancella in DB il record utilizzando la tabella [Mail_Parametri].
        /// </summary>
        public bool Delete(out string err)
        {

            try
            {
                err = "";
                // A full record is built, password encryption included, and handed to the model's
                // Delete; failures become false plus the exception text.
                var objDb = this.ValorizzaRecord();
                objDb.Delete();

                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        #endregion

        #region Static Methods

        /// <summary>
        /// Restituisce un ClsMail_Parametri in base alla sua PK. 
        /// Se non trova alcun record restituisce null.
        /// </summary>
        public static ClsMail_Parametri GetByPk(int id)
        {
            // A caught exception also returns null, after being logged through GestException, so
            // the return value alone can't tell a missing row from a failure.
            try
            {
                var objDb = Model.DB.Mail_Parametri.GetByPk(id);

                if (objDb != null) return ClsMail_Parametri.ValorizzaClasseByDB(objDb);

                return null;

            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Restituisce tutti i ClsMail_Parametri presenti sul DB, nella tabella [Mail_Parametri].
        /// </summary>
        public static ClsMail_Parametri_Collection GetAllCollection()
        {
            try
            {
                // A null result from the model gives an empty collection, while an exception gives
                // null after logging, so callers must handle both. TotaleRighePerPaginazione is
                // left at 0.
                var objDb = Model.DB.Mail_Parametri.GetAllCollection();
                ClsMail_Parametri_Collection objColl = new ClsMail_Parametri_Collection();

                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsMail_Parametri.ValorizzaClasseByDB(objDbRecord));


                return objColl;
            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Restituisce tutti i ClsMail_Parametri presenti sul DB, nella tabella [Mail_Parametri].
        /// </summary>
        public static ClsMail_Parametri_Collection GetAllCollectionByDitta()
        {
            try
            {
                // Filters by the company code held in ClsFramework.CodiceDitta at call time, not
                // by any object's CodiceDitta. Otherwise it behaves like GetAllCollection.
                var objDb = Model.DB.Mail_Parametri.GetAllCollectionByDitta(ClsFramework.CodiceDitta);
                ClsMail_Parametri_Collection objColl = new ClsMail_Parametri_Collection();

                if (objDb != null)
                    foreach (var objDbRecord in objDb)
                        objColl.Add(ClsMail_Parametri.ValorizzaClasseByDB(objDbRecord));


                return objColl;
            }
            catch (Exception ex)
            {
                BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,
                            "GetAllCollectionByDitta");
                return null;
            }
        }


        #endregion

    }
}
