/*
 * Moves alert records between this business class and the Lanveren.Model.DB.AS_Allert record, with
 * insert, update, delete and lookups, and raises expiry alerts for lots and certificates. Every
 * write copies the current properties into a new DB record through ValorizzaRecord, and every read
 * copies DB records into new instances through ValorizzaClasseByDB.
 * AlertCheckLottiConControlloIntegritaInScadenza joins these paths using the login and company
 * code read from ClsFramework. For each of the two alert types it looks for an existing alert; if
 * there is none and the DB reports expired items, it shows an informational message and stores a
 * new alert.
 */
using System;
using System.Data.Common;
using System.Collections.Generic;




using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities.Utility;




namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_Allert : Cls_Base
    {
        /// <summary>
        /// These values are written into TipoAllert and passed as the type to GetByUtenteTipoToDay,
        /// so the two checks below look up and store their alerts separately.
        /// </summary>
        protected const string C_ALLERT_LOTTI_SCADENZA = "LottiScadenza";
        protected const string C_ALLERT_CERTIFICATI_SCADENZA = "CertificatiScadenza";

        #region COSTANTI NOMECLASSE
        private const string NomeClasse = "ClsAS_Allert";
        #endregion
        #region MEMBRI
        private Nullable<Int32> _AS_AllertID;
        private String _Login;
        private String _CodiceDitta;
        private Nullable<DateTime> _DataAllert;
        private String _TipoAllert;
        private String _Messaggio;
        #endregion
        #region PROPRIETA

        public Nullable<Int32> AS_AllertID
        {
            get { return _AS_AllertID; }
            set { _AS_AllertID = value; }
        }
       
        public String Login
        {
            get { return _Login; }
            set { _Login = value; }
        }
      
        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
      
        public Nullable<DateTime> DataAllert
        {
            get { return _DataAllert; }
            set { _DataAllert = value; }
        }
        /// <summary>
        /// String view of DataAllert, converted both ways through TnetConvert; assigning it
        /// replaces the DateTime value that the DB mapping uses.
        /// </summary>
        public string DataAllert_Str
        {
            get { return TnetConvert.ToDataString(_DataAllert); }
            set { _DataAllert = TnetConvert.ToDatetimeOrNull(value); }
        }
      
        public String TipoAllert
        {
            get { return _TipoAllert; }
            set { _TipoAllert = value; }
        }
      
        public String Messaggio
        {
            get { return _Messaggio; }
            set { _Messaggio = value; }
        }
        #endregion
        #region Costruttori
        public ClsAS_Allert()
        {

        }
        public ClsAS_Allert(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion
        /// <summary>
        /// Builds a fresh DB record from the current property values, including AS_AllertID, so
        /// Update and Delete act on whatever key this object holds when they are called.
        /// </summary>
        private Lanveren.Model.DB.AS_Allert ValorizzaRecord()
        {
            Lanveren.Model.DB.AS_Allert objDb = new Lanveren.Model.DB.AS_Allert();
            objDb.AS_AllertID = this.AS_AllertID;
            objDb.Login = this.Login;
            objDb.CodiceDitta = this.CodiceDitta;
            objDb.DataAllert = this.DataAllert;
            objDb.TipoAllert = this.TipoAllert;
            objDb.Messaggio = this.Messaggio;
            return objDb;
        }
        /// <summary>
        /// Uses the parameterless constructor, so instances read from the DB do not carry a
        /// senderPerGestore for the base class.
        /// </summary>
        private static ClsAS_Allert ValorizzaClasseByDB(Lanveren.Model.DB.AS_Allert objDb)
        {
            ClsAS_Allert newClasse = new ClsAS_Allert();
            newClasse.AS_AllertID = objDb.AS_AllertID;
            newClasse.Login = objDb.Login;
            newClasse.CodiceDitta = objDb.CodiceDitta;
            newClasse.DataAllert = objDb.DataAllert;
            newClasse.TipoAllert = objDb.TipoAllert;
            newClasse.Messaggio = objDb.Messaggio;
            return newClasse;
        }
        /// <summary>
        /// Returns false and appends a message to strError when the DB insert returns -1 or throws.
        /// Any AS_AllertID set by the caller is replaced by a newly computed key.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_Allert objDb = ValorizzaRecord();

                // The new key is the current maximum plus one, for example 41 gives 42. It is read
                // in a separate call before the insert runs.
                int IDRecord = Lanveren.Model.DB.AS_Allert.GetMaxCodice() + 1;
                objDb.AS_AllertID = IDRecord;


                // INSERT
                if (objDb.Insert() != -1)
                {
                    // Copies the key back so this same object can later be passed to Update or
                    // Delete.
                    this.AS_AllertID = objDb.AS_AllertID;

                    return true;
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The result of objDb.Update is not inspected, so true only means that no exception was
        /// thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_Allert objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }
       
        /// <summary>
        /// err is cleared on success; on an exception it receives the full exception text, stack
        /// trace included.
        /// </summary>
        public bool Delete(out String err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.AS_Allert objDb = ValorizzaRecord();
                objDb.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
       
        /// <summary>
        /// Returns null both when no row matches and when the lookup throws; the exception is
        /// passed to ClsException.GestException as ERRORE.
        /// </summary>
        public static ClsAS_Allert GetByPk(Int32 codice)
        {
            try
            {
                Lanveren.Model.DB.AS_Allert objDb = Lanveren.Model.DB.AS_Allert.GetByPk(codice);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
       
        /// <summary>
        /// A null DB collection produces an empty list, but an exception produces null, so callers
        /// must handle both results.
        /// </summary>
        public static ClsAS_Allert_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_Allert_Collection coll = Lanveren.Model.DB.AS_Allert.GetAllCollection();
                ClsAS_Allert_Collection classecoll = new ClsAS_Allert_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_Allert objDb in coll)
                    {
                        classecoll.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return classecoll;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public static void AlertCheckLottiConControlloIntegritaInScadenza()
        {
            // If the user is not enabled for signing lots, the method returns before either check
            // runs and msgErr is discarded.
            string msgErr = "";
            // controllo se l'utente č abilitato alla firma altimenti esco subito
            if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out msgErr))
                return;

            // The lot check runs only when this lookup returns null for the current login, company
            // and lot alert type.
            if (Lanveren.Model.DB.AS_Allert.GetByUtenteTipoToDay(ClsFramework.Login, ClsFramework.CodiceDitta, C_ALLERT_LOTTI_SCADENZA) == null)
            {

                List<string> listaScaduti = new List<string>();
                // The DB call fills listaScaduti through the reference; the list is used only when
                // the call returns true.
                if (Lanveren.Model.DB.AS_Allert.BchekLottiConVerificaIntegritaScaduti(ClsFramework.CodiceDitta, ref listaScaduti))
                {
                    // The informational message is raised before the alert row is stored.
                    ClsException.GestException(enumErrore.ErrScadenzaLotti1, enumErrorType.INFORMAZIONE);

                    // inserimento allert
                    ClsAS_Allert objAllert = new ClsAS_Allert();


                    objAllert.CodiceDitta = ClsFramework.CodiceDitta;
                    objAllert.Login = ClsFramework.Login;
                    objAllert.DataAllert = DateTime.Now;
                    // The items are joined with ", ". A text longer than 500 characters is cut to
                    // its first 499, so a 620-character join is stored as 499 characters.
                    objAllert.Messaggio = string.Join(", ", listaScaduti.ToArray());
                    if (objAllert.Messaggio.Length > 500)
                        objAllert.Messaggio = objAllert.Messaggio.Substring(0, 499);
                    objAllert.TipoAllert = C_ALLERT_LOTTI_SCADENZA;
                    string strErr = "";
                    // The result of Insert and strErr are not checked here.
                    objAllert.Insert(ref strErr);
                }
            }


            // The certificate check runs whether or not the lot check stored an alert.
            if (Lanveren.Model.DB.AS_Allert.GetByUtenteTipoToDay(ClsFramework.Login, ClsFramework.CodiceDitta, C_ALLERT_CERTIFICATI_SCADENZA) == null)
            {
                List<string> listaScaduti2 = new List<string>();
                if (Lanveren.Model.DB.AS_Allert.BchekCertificatiScaduti(ClsFramework.CodiceDitta, ref listaScaduti2))
                {
                    // Here the message argument joins the items with no separator, while the
                    // stored Messaggio uses ", ".
                    ClsException.GestException(enumErrore.ErrScadenzaCertificati3, enumErrorType.INFORMAZIONE,new string[] { string.Join("",listaScaduti2.ToArray()) });

                    // inserimento allert
                    ClsAS_Allert objAllert = new ClsAS_Allert();


                    objAllert.CodiceDitta = ClsFramework.CodiceDitta;
                    objAllert.Login = ClsFramework.Login;
                    objAllert.DataAllert = DateTime.Now;
                    objAllert.Messaggio = string.Join(", ", listaScaduti2.ToArray());
                    if (objAllert.Messaggio.Length > 500)
                        objAllert.Messaggio = objAllert.Messaggio.Substring(0, 499);
                    objAllert.TipoAllert = C_ALLERT_CERTIFICATI_SCADENZA;
                    string strErr = "";
                    objAllert.Insert(ref strErr);
                }

            }

        }
    }

    /// <summary>
    /// List of alerts with a paging total that no method in this class sets.
    /// </summary>
    [Serializable()]
    public class ClsAS_Allert_Collection : List<ClsAS_Allert>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        public ClsAS_Allert_Collection() : base()
        {
        }
    }
}
