/*
 * Represents one quick-access function chosen by a user and maps it between the
 * FW_UtenteFunzioneAccessoRapido data-layer entity, DataRow query results and the application.
 * Writes build an entity from CodiceDitta, Login, ID_FunzioneAccessoRapido and Ordine only, so
 * ID_Funz, Descrizione and isSelezionato are filled just by the per-user queries. Those queries
 * return a table that one ValorizzaClasseByDB overload reads column by column, while
 * GetAllCollection and GetByPk use the entity overload. Session values from ClsFramework, the
 * current login and language, feed the queries, Insert and DeleteAll.
 */
using System;
using System.Collections.Generic;
using System.Data;

using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Cls_FW_UtenteFunzioneAccessoRapido : Cls_Base
    {

        #region Members

        private const string NomeClasse = "Cls_FW_UtenteFunzioneAccessoRapido";

        private string _CodiceDitta;
        private string _Login;
        private int _ID_FunzioneAccessoRapido;
        private int _Ordine;
        private bool _isSelezionato;
        private int _ID_Funz;
        #endregion

        #region Proprieta

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }
        
        public int ID_FunzioneAccessoRapido
        {
            get { return _ID_FunzioneAccessoRapido; }
            set { _ID_FunzioneAccessoRapido = value; }
        }

        public int Ordine
        {
            get { return _Ordine; }
            set { _Ordine = value; }
        }

        public bool isSelezionato
        {
            get { return _isSelezionato; }
            set { _isSelezionato = value; }
        }

        public int ID_Funz
        {
            get { return _ID_Funz; }
            set { _ID_Funz = value; }
        }
        private string _Descrizione = "";
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        #endregion

        #region Costruttori
        public Cls_FW_UtenteFunzioneAccessoRapido(): base()
        {
        }

        public Cls_FW_UtenteFunzioneAccessoRapido(Object senderPerGestore) : base(senderPerGestore)
        {   
        }
        #endregion

        #region private Methods
        /// <summary>
        /// Only these four values reach the data layer; edits to the display fields are not saved.
        /// </summary>
        private FW_UtenteFunzioneAccessoRapido ValorizzaRecord()
        {
            
            return new FW_UtenteFunzioneAccessoRapido
                       {
                           CodiceDitta = CodiceDitta,
                           Login = Login,
                           ID_FunzioneAccessoRapido = ID_FunzioneAccessoRapido,
                           Ordine = Ordine,
                       };
        
        }

        /// <summary>
        /// In the entity overload, ID_Funz, Descrizione and isSelezionato stay at their defaults
        /// (0, empty, false), and a null ID_FunzioneAccessoRapido or Ordine becomes 0.
        /// </summary>
        private static Cls_FW_UtenteFunzioneAccessoRapido ValorizzaClasseByDB(FW_UtenteFunzioneAccessoRapido objDb)
        {
            var rec = new Cls_FW_UtenteFunzioneAccessoRapido();

            rec.CodiceDitta = objDb.CodiceDitta;
            rec.Login = objDb.Login;
            if (objDb.ID_FunzioneAccessoRapido.HasValue)
                rec.ID_FunzioneAccessoRapido = objDb.ID_FunzioneAccessoRapido.Value;
            if (objDb.Ordine.HasValue)
                rec.Ordine = objDb.Ordine.Value;
            return rec;
        }

        /// <summary>
        /// In the DataRow overload, CodiceDitta and Login start from the session, so a null column
        /// keeps the session value, while any other null column leaves its default. Every named
        /// column must exist in the table, because the DataRow indexer throws for an unknown name.
        /// That exception is caught by the calling query method, which then returns null.
        /// </summary>
        private static Cls_FW_UtenteFunzioneAccessoRapido ValorizzaClasseByDB(DataRow rd)
        {
            var rec = new Cls_FW_UtenteFunzioneAccessoRapido();

            rec.CodiceDitta = ClsFramework.CodiceDitta;
            rec.Login = ClsFramework.Login;

            if (rd["CodiceDitta"] != DBNull.Value)
                rec.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            if (rd["Login"] != DBNull.Value)
                rec.Login = Convert.ToString(rd["Login"]);
            if (rd["ID_FunzioneAccessoRapido"] != DBNull.Value)
                rec.ID_FunzioneAccessoRapido = Convert.ToInt32(rd["ID_FunzioneAccessoRapido"]);
            if (rd["Ordine"] != DBNull.Value)
                rec.Ordine = Convert.ToInt32(rd["Ordine"]);
            if (rd["ID_Funz"] != DBNull.Value)
                rec.ID_Funz = Convert.ToInt32(rd["ID_Funz"]);
            if (rd["Descrizione"] != DBNull.Value)
                rec.Descrizione = Convert.ToString(rd["Descrizione"]);
            if (rd["isSelezionato"] != DBNull.Value)
                rec.isSelezionato = Convert.ToBoolean(rd["isSelezionato"]);
            return rec;
        }
        #endregion

        #region Public Methods
        public bool Insert(ref string erroreRet)
        {
            try
            {
                // Only an empty Login is replaced with the session login.
                if (Login == "")
                    Login = ClsFramework.Login;

                // CodiceDitta is always overwritten with "*" before the insert, whatever the
                // caller set.
                CodiceDitta = "*";

                // A row from the per-user query may carry its function only in ID_Funz. When
                // ID_FunzioneAccessoRapido is 0 and ID_Funz is, say, 12, the inserted row gets 12.
                // If both are 0, the row is inserted with 0.
                if (ID_FunzioneAccessoRapido == 0)
                    {
                        if (ID_Funz > 0)
                            ID_FunzioneAccessoRapido = ID_Funz;
                    }

                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Update(ref string erroreRet)
        {
            try
            {
                // No defaults are applied here, unlike Insert: CodiceDitta and Login go to the
                // record exactly as set.
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                // Update reports the bare exception text, without the prefix that Insert and
                // Delete add.
                erroreRet = ex.ToString();
                return false;
            }
        }

        public bool Delete(ref string erroreRet)
        {
            try
            {
                // As with Update, the record is built from the current values without the defaults
                // that Insert applies.
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public static bool DeleteAll (ref string erroreRet)
        {
            try
            {
                // Only the session login is passed, so this cannot target another user.
                FW_UtenteFunzioneAccessoRapido.DeleteAll (ClsFramework.Login);
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }


        public static Cls_FW_UtenteFunzioneAccessoRapido_Collection GetFunzioniAcccessoRapidoByUtente()
        {
            try
            {
                var recC = new Cls_FW_UtenteFunzioneAccessoRapido_Collection();

                // The session language code is cast to int and combined with the session login. A
                // null or empty table gives an empty collection, and an exception gives null after
                // logging.
                var rd = FW_UtenteFunzioneAccessoRapido.GetFunzioniAcccessoRapidoByUtente((int)ClsFramework.CodiceLingua, ClsFramework.Login);

                if (rd != null && rd.Rows.Count > 0)
                {
                    foreach (DataRow row in rd.Rows)
                    {
                        recC.Add(ValorizzaClasseByDB(row));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFunzioniAcccessoRapidoByUtente");
                return null;
            }

        }

        /// <summary>
        /// Runs the per-user query for a login that has no entries, so the data layer returns the
        /// default functions (VisualizzaDefault = 'S' selected) instead of the user's own.
        /// </summary>
        public static Cls_FW_UtenteFunzioneAccessoRapido_Collection GetFunzioniAcccessoRapidoByDefault()
        {
            try
            {
                var recC = new Cls_FW_UtenteFunzioneAccessoRapido_Collection();

                // Rows are mapped the same way as in the per-user query, so where CodiceDitta or
                // Login columns are null they still get the session values.
                var rd = FW_UtenteFunzioneAccessoRapido.GetFunzioniAcccessoRapidoByUtente((int)ClsFramework.CodiceLingua, string.Empty);

                if (rd != null && rd.Rows.Count > 0)
                {
                    foreach (DataRow row in rd.Rows)
                    {
                        recC.Add(ValorizzaClasseByDB(row));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetFunzioniAcccessoRapidoByDefault");
                return null;
            }

        }

        public static Cls_FW_UtenteFunzioneAccessoRapido_Collection GetAllCollection()
        {
            try
            {
                // Entries go through the entity overload, so their ID_Funz, Descrizione and
                // isSelezionato stay at their defaults.
                var rec = FW_UtenteFunzioneAccessoRapido.GetAllCollection();
                var recC = new Cls_FW_UtenteFunzioneAccessoRapido_Collection();

                if (rec != null)
                {
                    foreach (FW_UtenteFunzioneAccessoRapido  obj in rec)
                    {
                        recC.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public static Cls_FW_UtenteFunzioneAccessoRapido GetByPk(string _CodiceDitta, string _Login, int _ID_FunzioneAccessoRapido)
        {
            try
            {
                // Returns null both when no entry matches and after a logged exception, so the
                // result alone cannot tell the two cases apart.
                var rec = FW_UtenteFunzioneAccessoRapido.GetByPk_All(_CodiceDitta,_Login,_ID_FunzioneAccessoRapido);

                if (rec != null)
                {
                    return ValorizzaClasseByDB(rec);
                }
                
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        #endregion

    }

    #region Collection Class

    [Serializable()]    
    public class Cls_FW_UtenteFunzioneAccessoRapido_Collection : List<Cls_FW_UtenteFunzioneAccessoRapido>    
    {
        /// <summary>
        /// Holds a paging total kept apart from Count; the retrieval methods here leave it at 0.
        /// </summary>
        private int _totaleRighePerPaginazione;        

        public Cls_FW_UtenteFunzioneAccessoRapido_Collection() : base()
        {}

        public int TotaleRighePerPaginazione 
        { 
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }        
    }
    #endregion
}
