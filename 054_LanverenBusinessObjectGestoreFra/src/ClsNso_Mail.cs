using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe che gestisce la tabella NSO_Mail.
    /// </summary>
    public class ClsNso_Mail : Cls_Base
    {
        /// <summary>
        /// nome file con dati ricevuta.
        /// </summary>
        const string DATICERT = "daticert.xml";

        #region Proprietà

        /// <summary>
        /// Proprietà del campo idNsoMail
        /// </summary>
        int _idNsoMail;

        /// <summary>
        /// Proprietà del campo DittaZalveNix
        /// </summary>
        string _DittaZalveNix;

        /// <summary>
        /// Proprietà del campo IndirizzoPec
        /// </summary>
        string _IndirizzoPec;

        /// <summary>
        /// Proprietà del campo IndirizzoPecSdi
        /// </summary>
        string _IndirizzoPecSdi;

        /// <summary>
        /// Proprietà del campo Username
        /// </summary>
        string _Username;

        /// <summary>
        /// Proprietà del campo Password
        /// </summary>
        string _Password;

        /// <summary>
        /// Proprietà del campo Mailbox
        /// </summary>
        string _Mailbox;

        /// <summary>
        /// Proprietà del campo IndirizzoImap
        /// </summary>
        string _IndirizzoImap;

        /// <summary>
        /// Proprietà del campo PortaImap
        /// </summary>
        int _PortaImap;

        /// <summary>
        /// Proprietà del campo ProtocolloImap
        /// </summary>
        int _ProtocolloImap;

        /// <summary>
        /// Proprietà del campo NumGiorniRecMail
        /// </summary>
        short _NumGiorniRecMail;

        /// <summary>
        /// Proprietà del campo NomeFileNotificaXml
        /// </summary>
        string _NomeFileNotificaXml;

        /// <summary>
        /// Indica se la pwd è criptata col vecchio o nuovo metodo.
        /// </summary>
        int? _Converita;

        /// <summary>
        /// Set from and copied back to the record as is; nothing in this class sets it itself.
        /// </summary>
        bool _IsNew;

        /// <summary>
        /// Proprietà del campo IdNsoMail
        /// </summary>
        public int IdNsoMail
        {
            set { _idNsoMail = value; }
            get { return _idNsoMail; }
        }

        /// <summary>
        /// Proprietà del campo DittaZalveNix
        /// </summary>
        public string DittaZalveNix
        {
            set { _DittaZalveNix = value; }
            get { return _DittaZalveNix; }
        }

        /// <summary>
        /// Proprietà del campo IndirizzoPec
        /// </summary>
        public string IndirizzoPec
        {
            set { _IndirizzoPec = value; }
            get { return _IndirizzoPec; }
        }

        /// <summary>
        /// Proprietà del campo IndirizzoPecSdi
        /// </summary>
        public string IndirizzoPecSdi
        {
            set { _IndirizzoPecSdi = value; }
            get { return _IndirizzoPecSdi; }
        }

        /// <summary>
        /// Proprietà del campo Username
        /// </summary>
        public string Username
        {
            set { _Username = value; }
            get { return _Username; }
        }

        /// <summary>
        /// Proprietà del campo Password
        /// </summary>
        public string Password
        {
            set { _Password = value; }
            get { return _Password; }
        }

        /// <summary>
        /// Proprietà del campo Mailbox
        /// </summary>
        public string Mailbox
        {
            set { _Mailbox = value; }
            get { return _Mailbox; }
        }

        /// <summary>
        /// Proprietà del campo IndirizzoImap
        /// </summary>
        public string IndirizzoImap
        {
            set { _IndirizzoImap = value; }
            get { return _IndirizzoImap; }
        }

        /// <summary>
        /// Proprietà del campo PortaImap
        /// </summary>
        public int PortaImap
        {
            set { _PortaImap = value; }
            get { return _PortaImap; }
        }

        /// <summary>
        /// Proprietà del campo ProtocolloImap
        /// </summary>
        public int ProtocolloImap
        {
            set { _ProtocolloImap = value; }
            get { return _ProtocolloImap; }
        }

        /// <summary>
        /// Proprietà del campo Converita
        /// </summary>
        public int? Converita
        {
            set { _Converita = value; }
            get { return _Converita; }
        }

        /// <summary>
        /// Proprietà del campo NumGiorniRecMail
        /// </summary>
        public short NumGiorniRecMail
        {
            set { _NumGiorniRecMail = value; }
            get { return _NumGiorniRecMail; }
        }

        /// <summary>
        /// Proprietà del campo IsNew
        /// </summary>
        public bool IsNew
        {
            set { _IsNew = value; }
            get { return _IsNew; }
        }

        /// <summary>
        /// Proprietà del campo NomeFileNotificaXml
        /// </summary>
        public string NomeFileNotificaXml
        {
            set { _NomeFileNotificaXml = value; }
            get { return _NomeFileNotificaXml; }
        }

        #endregion

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsNso_Mail()
        {
            // Every new instance starts with the receipt file name "daticert.xml", so Valida
            // passes the notification-file check unless a caller clears it.
            this.NomeFileNotificaXml = DATICERT;
        }

        /// <summary>
        /// Costruttore della classe.
        /// </summary>
        /// <param name="senderPerGestore">classe chiamante</param>
        public ClsNso_Mail(object senderPerGestore) : base(senderPerGestore) 
        {
            // Same default as the parameterless constructor, so both paths give the same
            // NomeFileNotificaXml.
            this.NomeFileNotificaXml = DATICERT;
        }

        /// <summary>
        /// Funzione per risalire a un Entity di classe NSO_Mail.
        /// Tale entity è sempre relativa a una ditta e a un indirizzo PEC specificato dalla classe chiamante.
        /// </summary>
        /// <returns>Entity NSO_Mail</returns>
        private Lanveren.Model.DB.NSO_Mail ValorizzaRecord()
        {
            // Builds the entity to write back; the password is stored only in encrypted form,
            // never as the plain text held by this class.
            Lanveren.Model.DB.NSO_Mail clsRecord = new Lanveren.Model.DB.NSO_Mail();

            clsRecord.idNsoMail = this.IdNsoMail;
            clsRecord.DittaZalveNix = this.DittaZalveNix;
            clsRecord.IndirizzoPecSdi = this.IndirizzoPecSdi;
            clsRecord.IndirizzoPec = this.IndirizzoPec;
            clsRecord.Username = this.Username;
            clsRecord.Converita = this.Converita;

            // Both strings are filled by EncryptDataDouble; ivKey is returned but not stored on
            // the record, so the stored password must be readable by DecryptData without it.
            string ivKey = "";
            string password = "";
            // If encryption fails, Password stays unset on the record and Converita keeps the
            // value copied from the instance, so a failed encryption never marks the row as scheme
            // 2.
            if(ClsEncryptionSecurity.EncryptDataDouble(this.Password, ref password, ref ivKey))
            {
                clsRecord.Password = password;
                // Scheme 2 is the one ValorizzaClasseByDB reads back with DecryptData; scheme 1
                // goes through ClsCrypt.GetPasswordDecrypt instead.
                clsRecord.Converita = 2;//soluzione più forte
            }
            clsRecord.Mailbox = this.Mailbox;
            clsRecord.IndirizzoImap = this.IndirizzoImap;
            clsRecord.PortaImap = this.PortaImap;
            clsRecord.ProtocolloImap = this.ProtocolloImap;
            clsRecord.NumGiorniRecMail = this.NumGiorniRecMail;
            clsRecord.NomeFileNotificaXml = this.NomeFileNotificaXml;
            clsRecord.IsNew = this.IsNew;
            return clsRecord;                        
        }

        /// <summary>
        /// Funzione per valorizzare la classe NSO_Mail da un NSO_MailEntity.
        /// </summary>
        /// <param name="objDb">Entity contenente dati</param>
        /// <returns>Classe NSO_Mail</returns>
        private static ClsNso_Mail ValorizzaClasseByDB(Lanveren.Model.DB.NSO_Mail objDb)
        {
            // Reverse of ValorizzaRecord: loads the row and returns the password already
            // decrypted, so callers always work with plain text.
            ClsNso_Mail objClasse = new ClsNso_Mail();

            // Value on a null idNsoMail or NumGiorniRecMail throws InvalidOperationException; the
            // callers catch it and return null.
            objClasse.IdNsoMail = objDb.idNsoMail.Value;
            objClasse.DittaZalveNix = objDb.DittaZalveNix;
            objClasse.IndirizzoPecSdi = objDb.IndirizzoPecSdi;
            objClasse.IndirizzoPec = objDb.IndirizzoPec;
            objClasse.Username = objDb.Username;

            // A null stored password becomes an empty string, so the decrypt steps below never
            // receive null.
            if (objDb.Password != null)
            {
                objClasse.Password = objDb.Password;
            }
            else
                objClasse.Password = "";

            objClasse.Mailbox = objDb.Mailbox;
            objClasse.IndirizzoImap = objDb.IndirizzoImap;
            objClasse.PortaImap = objDb.NN_PortaImap;
            objClasse.ProtocolloImap = objDb.NN_ProtocolloImap;
            objClasse.NumGiorniRecMail = objDb.NumGiorniRecMail.Value;
            objClasse.NomeFileNotificaXml = objDb.NomeFileNotificaXml;
            // Overwrites the value just taken from NN_ProtocolloImap: a null ProtocolloImap means
            // 0, which the IMAP code treats as SSL.
            if(objDb.ProtocolloImap != null)
                objClasse.ProtocolloImap = objDb.ProtocolloImap.Value;
            else
                objClasse.ProtocolloImap = 0;

            objClasse.Converita = objDb.Converita;

            // The two checks are independent; with Converita null or any value other than 1 or 2,
            // the stored text is returned untouched.
            if (objClasse.Converita == 2)
            {
                string password = "";
                string ivKey = "";
                // The decrypt result is used without checking whether it succeeded, and ivKey is
                // passed in empty.
                ClsEncryptionSecurity.DecryptData(objClasse.Password, ref password, ref ivKey);
                objClasse.Password = password;
            } 
            if (objClasse.Converita == 1)
            {
                objClasse.Password = Lanveren.BusinessObject.Utilities.Utility.ClsCrypt.GetPasswordDecrypt(objClasse.Password);
            }

            objClasse.IsNew = objDb.IsNew;
            return objClasse;
        }

        /// <summary>
        /// Verifica che i dati obbligatori siano valorizzati.
        /// </summary>
        /// <param name="err">Messaggi di errore</param>
        /// <returns>true se i dati sono validi</returns>
        public Boolean Valida(out string err)
        {
            Boolean result = true;
            err = "";

            if (string.IsNullOrEmpty(IndirizzoPecSdi))
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.PEC_MITTENTE_SDI_NON_VALORIZZATO) + Environment.NewLine;
                result = false;
            }

            if (string.IsNullOrEmpty(IndirizzoPec))
            {
                // The empty-IndirizzoPec check reports the same message as the
                // empty-IndirizzoPecSdi check above.
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.PEC_MITTENTE_SDI_NON_VALORIZZATO) + Environment.NewLine;
                result = false;
            }

            if (string.IsNullOrEmpty(Username))
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.USERNAME_MITTENTE_NON_VALORIZZATO) + Environment.NewLine;
                result = false;
            }

            if (string.IsNullOrEmpty(IndirizzoImap))
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.INDIRIZZO_IMAP_NON_VALORIZZATO) + Environment.NewLine;
                result = false;
            }

            // Only zero is rejected here; any other port value passes.
            if (PortaImap == 0)
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.PORTA_IMAP_NON_VALORIZZATA) + Environment.NewLine;
                result = false;
            }

            if (string.IsNullOrEmpty(Mailbox))
            {
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.MAIL_BOX_NON_VALORIZZATA) + Environment.NewLine;
                result = false;
            }

            if (string.IsNullOrEmpty(NomeFileNotificaXml))
            {
                // The empty-file-name check reports the same message as the empty-mailbox check
                // above.
                err += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.MAIL_BOX_NON_VALORIZZATA) + Environment.NewLine;
                result = false;
            }
            
            return result;
        }

        /// <summary>
        /// Funzione per inserire su DB il rcord contenuto in un'istanza della classe NSO_Mail
        /// </summary>
        /// <param name="err">Stringa contenente eventuali messaggi di errore</param>
        /// <returns>true se inserimento è andato a buon fine</returns>
        public bool Insert(out string err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.NSO_Mail clsRecord = this.ValorizzaRecord();
                // The key is always taken from GetMaxCodice, so any IdNsoMail set on the instance
                // is ignored on insert.
                clsRecord.idNsoMail = Lanveren.Model.DB.NSO_Mail.GetMaxCodice();
                clsRecord.Insert();
                return true;
            }
            catch (Exception ex)
            {
                // The error text holds the full exception, stack trace included.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Funzione per aggiornare su DB il rcord contenuto in un'istanza della classe NSO_Mail
        /// </summary>
        /// <param name="err">Stringa contenente eventuali messaggi di errore</param>
        /// <returns>
        /// >0 Ok
        /// 0 Nessun aggiornamento
        /// <0 Errore
        /// </returns>
        public int Update(out string err)
        {
            err = "";
            try
            {
                Lanveren.Model.DB.NSO_Mail clsRecord = this.ValorizzaRecord();
                // Always set to 2, even when encryption failed inside ValorizzaRecord and Password
                // was left unset; this value overrides the Converita set there.
                clsRecord.Converita = 2;//convertito le pwd
                // The row count comes straight from the entity Update, which gives the >0 and 0
                // results; -1 comes only from the catch below.
                return clsRecord.Update();
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return -1;
            }
        }

        /// <summary>
        /// Funzione per cancellare da DB il rcord contenuto in un'istanza della classe NSO_Mail
        /// </summary>
        /// <param name="err">Stringa contenente eventuali messaggi di errore</param>
        /// <returns>true se cancellazione è andata a buon fine</returns>
        public bool  Delete(out string err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.NSO_Mail clsRecord = this.ValorizzaRecord();
                // Delete builds the full entity, so it also encrypts the password even though only
                // the key is needed.
                clsRecord.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        #region Funzioni di ricerca

        /// <summary>
        /// Restituisce il record della tabella NSO_Mail con la chiave indicata.
        /// </summary>
        /// <param name="id">Chiave del record</param>
        /// <returns>Record trovato o null</returns>
        public static ClsNso_Mail GetByPk(int id)
        {
            try
            {

                Lanveren.Model.DB.NSO_Mail ObjDB = Lanveren.Model.DB.NSO_Mail.GetByPk(id);
                if (ObjDB != null)
                    return ValorizzaClasseByDB(ObjDB);
                else
                    return null;
            }
            catch (Exception ex)
            {
                // Errors are logged and turned into null, so null means either not found or
                // failure.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Restituisce la collection di tutti i record della tabella NSO_Mail.
        /// </summary>
        /// <returns>Collection di record della tabella NSO_Mail</returns>
        public static ClsNso_Mail_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.NSO_Mail_Collection clsDbColl = Lanveren.Model.DB.NSO_Mail.GetAllCollection();
                ClsNso_Mail_Collection classeColl = new ClsNso_Mail_Collection();
                if (clsDbColl != null)
                {
                    foreach (Lanveren.Model.DB.NSO_Mail objDb in clsDbColl)
                    {
                        classeColl.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                // An empty collection means no rows; null means an exception was logged.
                return classeColl;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Restituisce la collection dei record della tabella NSO_Mail relativi alla ditta indicata.
        /// </summary>
        /// <returns>Collection di record della tabella NSO_Mail</returns>
        public static ClsNso_Mail_Collection GetAllCollectionByDittaZalveNix(string dittaZalveNix)
        {
            try
            {
                Lanveren.Model.DB.NSO_Mail_Collection clsDbColl = Lanveren.Model.DB.NSO_Mail.GetAllCollectionByDittaZalveNix(dittaZalveNix);
                ClsNso_Mail_Collection classeColl = new ClsNso_Mail_Collection();
                if (clsDbColl != null)
                {
                    foreach (Lanveren.Model.DB.NSO_Mail objDb in clsDbColl)
                    {
                        classeColl.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return classeColl;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionByDittaZalveNix");
                return null;
            }
        }

        #endregion
    }

    /// <summary>
    /// Array di oggetti di classe NSO_Mail
    /// </summary>
    [Serializable]
    public class ClsNso_Mail_Collection : List<ClsNso_Mail >
    {
        /// <summary>
        /// Only held here; nothing in this class sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// costruttore
        /// </summary>
        public ClsNso_Mail_Collection()
            : base()
        { }

        /// <summary>
        /// Proprietà del campo TotaleRighePerPaginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }
        }
    }
}
