/*
 * Maps notification rules between this business object and the Model.DB.CampiNotifiche record, and
 * runs insert, update and delete through that record. Writes build a fresh model record from the
 * current properties; reads fetch model records and convert each one through GetDB. Insert and
 * Update call Valida first and return -1 when it fails. Insert also fills a blank company code
 * from ClsFramework.CodiceDitta and assigns the next Progressivo. Every query and persistence
 * method catches its own exceptions, passes them to ClsException.GestException, and returns -1,
 * false or null instead of throwing.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsCampiNotifiche : Cls_Base
    {
        /// <summary>
        /// Static, so a single value is shared by every instance.
        /// </summary>
        public static object senderStatico;

        private const string NomeClasse = "ClsCampiNotifiche";

        /// <summary>
        /// CodiceDitta, CodScheda and NumCampo together select a group of rules, and Progressivo
        /// numbers the rules inside that group (see Insert).
        /// </summary>
        private string _CodiceDitta;
        private int? _CodScheda;
        private int? _NumCampo;
        private int? _Progressivo;
        private string _ValoreCampo;
        private string _TestoOggetto;
        private string _TestoEmail;
        private string _indirizziEmail;

        public ClsCampiNotifiche() { }

        /// <summary>
        /// Costruttore. Passando l'oggetto sender
        /// nella gestione errori, verr  scritto anche il nome della pagina che si sta utilizzando.
        /// </summary>
        public ClsCampiNotifiche(Object sender) : 
            base(sender) {}

        public string CodiceDitta { get { return _CodiceDitta; } set { _CodiceDitta = value; } }
        public int? CodScheda { get { return _CodScheda; } set { _CodScheda = value; } }
        public int? NumCampo { get { return _NumCampo; } set { _NumCampo = value; } }
        public int? Progressivo { get { return _Progressivo; } set { _Progressivo = value; } }
        public string ValoreCampo { get { return _ValoreCampo; } set { _ValoreCampo = value; } }
        public string TestoOggetto { get { return _TestoOggetto; } set { _TestoOggetto = value; } }
        public string TestoEmail { get { return _TestoEmail; } set { _TestoEmail = value; } }

        /// <summary>
        /// ClsNotifiche.InvioEmail passes this string unchanged to MailMessage.To.Add, which
        /// accepts several addresses separated by commas.
        /// </summary>
        public string indirizziEmail { get { return _indirizziEmail; } set { _indirizziEmail = value; } }


        /// <summary>
        /// Valorizzo la classe Business con le informazioni lette dal db.
        /// </summary>
        /// <param name="db">oggetto Model contenente le informazioni del db</param>
        private static ClsCampiNotifiche GetDB(Lanveren.Model.DB.CampiNotifiche db)
        {
            try
            {
                // Copies every column one to one. A null db makes the initializer throw; the catch
                // logs that and returns null.
                ClsCampiNotifiche value = new ClsCampiNotifiche()
                {
                    CodiceDitta = db.CodiceDitta,
                    CodScheda = db.CodScheda,
                    indirizziEmail = db.indirizziEmail,
                    NumCampo = db.NumCampo,
                    Progressivo = db.Progressivo,
                    ValoreCampo = db.ValoreCampo,
                    TestoOggetto = db.TestoOggetto,
                    TestoEmail = db.TestoEmail
                };
                // GetByCodiceCategoriaNumCampo checks for null before calling here, but the
                // collection methods add whatever this returns. A failed conversion can therefore
                // leave a null element in their result.
                return value;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        private Lanveren.Model.DB.CampiNotifiche ValorizzaRecordByDB()
        {
            try
            {
                // A new record is built on every call, so the property values at the moment
                // Insert, Update or Delete runs are the ones written. If this returns null, the
                // caller's .Insert(), .Update() or .Delete() throws, and that caller's catch turns
                // it into -1.
                Lanveren.Model.DB.CampiNotifiche value = new Lanveren.Model.DB.CampiNotifiche()
                {
                    CodiceDitta = CodiceDitta, 
                    CodScheda = CodScheda, 
                    indirizziEmail = indirizziEmail, 
                    NumCampo = NumCampo, 
                    Progressivo = Progressivo, 
                    ValoreCampo = ValoreCampo, 
                    TestoOggetto = TestoOggetto, 
                    TestoEmail = TestoEmail
                };
                return value;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Inserimento in base dati
        /// </summary>
        public int Insert()
        {
            try
            {
                // Validation runs before any defaulting, so Valida sees the caller's values.
                // Progressivo is not validated because it is assigned below.
                if (Valida() == false)
                {
                    return -1;
                }
                // Both null and "" count as missing and fall back to the framework's current
                // company.
                if (string.IsNullOrEmpty(CodiceDitta))
                {
                    CodiceDitta = ClsFramework.CodiceDitta;
                }
                // Numbering is per (CodiceDitta, CodScheda, NumCampo) group. Example: if the group
                // already holds 1, 2 and 5, GetMax gives 5 and the new rule gets 6. The value is
                // stored on this object before the insert runs, so the caller sees it even when
                // the insert fails.
                this.Progressivo = Model.DB.CampiNotifiche.GetMax(CodiceDitta, CodScheda, NumCampo) + 1;
                // Returns whatever the model Insert returns. The -1 from this method means either
                // a validation failure or an exception.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Aggiornamento in base dati
        /// </summary>
        public int Update()
        {
            try
            {
                if (Valida() == false)
                {
                    return -1;
                }
                
                // Unlike Insert, this neither defaults CodiceDitta nor renumbers. The record is
                // written with the Progressivo the object already holds.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }


        public int Delete()
        {
            try
            {
                // Delete skips Valida, so an object with an empty value or empty addresses can
                // still be deleted.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Metodo di validazione dati utente
        /// </summary>
        public Boolean Valida()
        {
            try
            {
                // The checks run in order and stop at the first failure, so only one message is
                // logged per call. A null text passes the length checks. Example: a 251-character
                // TestoOggetto passes the 500 limit on TestoEmail and then fails at the 250 limit
                // here.
                if (this.TestoEmail != null && this.TestoEmail.Length > 500)
                {
                    ClsException.GestException(@"Il campo Testo e.mail ha superato la lunghezza massima consentita.", enumErrorType.ERRORE, "Valida");
                    return false;
                }
                if (this.TestoOggetto != null && this.TestoOggetto.Length > 250)
                {
                    ClsException.GestException(@"Il campo Testo oggetto  ha superato la lunghezza massima consentita.", enumErrorType.ERRORE, "Valida");
                    return false;
                }
                
                if (this.ValoreCampo != null && this.ValoreCampo.Length > 250)
                {
                    ClsException.GestException(@"Il campo Testo e.mail ha superato la lunghezza massima consentita.", enumErrorType.ERRORE, "Valida");
                    return false;
                }
                // The length check above lets both null and "" through, so this check is what
                // makes a value required. TestoOggetto and TestoEmail may stay empty.
                if (string.IsNullOrEmpty(ValoreCampo))
                {
                    ClsException.GestException(@"Il campo valore deve essere valorizzato.", enumErrorType.ERRORE, "Valida");
                    return false;
                }
                if (string.IsNullOrEmpty(indirizziEmail))
                {
                    ClsException.GestException(@"Il campo indirizzi Email deve essere valorizzato.", enumErrorType.ERRORE, "Valida");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Restituisce la collection di tutti gli elementi della tabella CampiNotifiche
        /// </summary>
        public static ClsCampiNotifiche_Collection GetAllCollection()
        {
            try
            {
                // Reads all rows, with no filter on company.
                Model.DB.CampiNotifiche_Collection collCampiNotifiche = Model.DB.CampiNotifiche.GetAllCollection();
                ClsCampiNotifiche_Collection ClsColl = new ClsCampiNotifiche_Collection();
                // A null result from the model gives an empty collection, not null. Callers get
                // null only on an exception, so they can tell a failure apart from no rows.
                if (collCampiNotifiche != null)
                {
                    foreach (Model.DB.CampiNotifiche dbCampiNotifiche in collCampiNotifiche)
                    {
                        ClsColl.Add(GetDB(dbCampiNotifiche));
                    }
                }
                return ClsColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Restituisce una collection filtrata per le categorie 
        /// </summary>
        /// <param name="codCategoria"></param>
        public static ClsCampiNotifiche_Collection GetByCodiceCategoria(int codCategoria)
        {
            try
            {
                // The company filter always comes from ClsFramework.CodiceDitta, never from a
                // parameter.
                Model.DB.CampiNotifiche_Collection collCampiNotifiche = Model.DB.CampiNotifiche.GetByCodiceCategoria(ClsFramework.CodiceDitta, codCategoria);
                ClsCampiNotifiche_Collection ClsColl = new ClsCampiNotifiche_Collection();

                if (collCampiNotifiche != null)
                {
                    foreach (Model.DB.CampiNotifiche dbCampiNotifiche in collCampiNotifiche)
                    {
                        ClsColl.Add(GetDB(dbCampiNotifiche));
                    }
                }

                return ClsColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceCategoria");
                return null;
            }
        }
        /// <summary>
        /// Returns one rule, or null both when none exists and on error. ClsNotifiche calls this
        /// with NumCampo -1 to find the rule for new documents.
        /// </summary>
        public static ClsCampiNotifiche GetByCodiceCategoriaNumCampo(int codCategoria,int NumCampo)
        {
            try
            {
                Model.DB.CampiNotifiche CampiNotifiche = Model.DB.CampiNotifiche.GetByCodiceCategoriaNumCampo(ClsFramework.CodiceDitta, codCategoria, NumCampo);

                if (CampiNotifiche != null)
                {
                    return GetDB(CampiNotifiche);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceCategoriaNumCampo");
                return null;
            }
        }

    }


    #region "Collection"

    /// <summary>
    /// Rappresenta la collection degli oggetti della classe ClsCampiNotifiche
    /// </summary>
    [Serializable()]
    public class ClsCampiNotifiche_Collection : List<ClsCampiNotifiche>
    {
        /// <summary>
        /// None of the methods shown here set this value, so it stays 0 unless a caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsCampiNotifiche_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
    #endregion
}
