/*
 * Wraps one row of the DocumentiVisione table as an editable object and converts it to and from
 * the Model.DB record. ValorizzaRecord builds a record from the current properties for Insert,
 * Update and Delete. ValorizzaClasseByDB builds an object from a loaded record for the static
 * readers. The read flag is a bool here and "S"/"N" in the record, and Salva chooses Update or
 * Insert from the ID. The collection class gathers assignments for one recipient, category and
 * field each, and then saves them all in one pass.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.Collections.ObjectModel;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region Documentivisione


    public class ClsDocumentiVisione : Cls_Base
    {
        /// <summary>
        /// Zero or less marks an object not yet stored: Salva sends it to Insert, which replaces it
        /// with the table maximum plus one.
        /// </summary>
        int _ID;
        string _LoginMittente;
        string _LoginDestinatario;
        string _CodiceDitta;
        int _CodiceCategoria;
        int _IdCampo;
        /// <summary>
        /// Held as a bool in memory. ValorizzaRecord writes "S" for true and "N" for false, and
        /// ValorizzaClasseByDB treats only an exact "S" as true, so any other stored value, null
        /// included, loads as false.
        /// </summary>
        bool _FlgLetto;
        DateTime? _DataAssegnazione;
        DateTime? _DataLettura;
        string _Note;

        private const string NomeClasse = "ClsDocumentiVisione";
        #region Property
        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        public string LoginMittente
        {
            get { return _LoginMittente; }
            set { _LoginMittente = value; }
        }

        public string LoginDestinatario
        {
            get { return _LoginDestinatario; }
            set { _LoginDestinatario = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        public int IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }

        public bool FlgLetto
        {
            get { return _FlgLetto; }
            set { _FlgLetto = value; }
        }

        public DateTime? DataAssegnazione
        {
            get { return _DataAssegnazione; }
            set { _DataAssegnazione = value; }
        }

        public DateTime? DataLettura
        {
            get { return _DataLettura; }
            set { _DataLettura = value; }
        }

        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }
        #endregion Property

        #region Constructors

        public ClsDocumentiVisione()
            : base()
        {
        }

        public ClsDocumentiVisione(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion

        #region Metodi

        /// <summary>
        /// Builds a new record from every property on each call, so each CRUD method sends the
        /// values as they are at call time, and nothing done to the record is copied back.
        /// </summary>
        private Model.DB.DocumentiVisione ValorizzaRecord()
        {

            return new Lanveren.Model.DB.DocumentiVisione()
            {
                ID = this.ID,
                LoginMittente = this.LoginMittente,
                LoginDestinatario = this.LoginDestinatario,
                CodiceDitta = this.CodiceDitta,
                CodiceCategoria = this.CodiceCategoria,
                IdCampo = this.IdCampo,
                FlgLetto = this.FlgLetto ? "S" : "N",
                DataAssegnazione = this.DataAssegnazione,
                DataLettura = this.DataLettura,
                Note = this.Note

              

            };

        }

        /// <summary>
        /// Category and field columns that are null keep the new object's default of 0; dates,
        /// logins and note are copied as they are, nulls included.
        /// </summary>
        private static ClsDocumentiVisione ValorizzaClasseByDB(Lanveren.Model.DB.DocumentiVisione objDb)
        {

            ClsDocumentiVisione objCls = new ClsDocumentiVisione();

            if (objDb.ID.HasValue == true)
            {
                objCls.ID = objDb.ID.Value;
            }
            objCls.ID = objDb.ID.Value;
            objCls.LoginMittente = objDb.LoginMittente;
            objCls.LoginDestinatario = objDb.LoginDestinatario;
            objCls.CodiceDitta = objDb.CodiceDitta;
            if (objDb.CodiceCategoria.HasValue == true)
            {
                objCls.CodiceCategoria = objDb.CodiceCategoria.Value;
            }
            if (objDb.IdCampo.HasValue == true)
            {
                objCls.IdCampo = objDb.IdCampo.Value;
            }
            objCls.DataAssegnazione = objDb.DataAssegnazione;
            objCls.FlgLetto = objDb.FlgLetto == "S" ? true : false;
            objCls.DataLettura = objDb.DataLettura;
            objCls.Note = objDb.Note;
            return objCls;


        }

        #region CRUD
        /// <summary>
        /// Takes the table maximum plus one as the new ID before building the record, e.g. a
        /// maximum of 41 gives 42. If the insert throws, the previous ID is restored so a later
        /// Salva still takes the insert path, and erroreRet gets the full exception text.
        /// </summary>
        public bool Insert(ref string erroreRet)
        {
            int idPrecedente = this.ID;
            try
            {
                this.ID = Model.DB.DocumentiVisione.GetMax() + 1;
                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                this.ID = idPrecedente;
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Writes every property to the stored row; on failure erroreRet gets the bare exception
        /// text, without the prefix used by Insert and Delete.
        /// </summary>
        public bool Update(ref string erroreRet)
        {
            try
            {
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Clears erroreRet first, then a positive ID updates and zero or negative inserts. Insert
        /// and Update catch their own exceptions, so this catch only covers what is thrown outside
        /// them.
        /// </summary>
        public bool Salva(ref string erroreRet)
        {
            erroreRet = "";
            try
            {
                if (ID > 0)
                { return Update(ref erroreRet); }
                else
                { return Insert(ref erroreRet); }
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Delete(ref string erroreRet)
        {
            try
            {
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }



        #endregion CRUD

        #region SELECT
        /// <summary>
        /// A null result from the model yields an empty collection, while an exception is logged
        /// through GestException and yields null, so callers must handle both cases.
        /// </summary>
        public static ClsDocumentiVisione_Collection GetAllCollection()
        {
            try
            {
                Model.DB.DocumentiVisione_Collection objDB_Collection = Model.DB.DocumentiVisione.GetAllCollection();

                ClsDocumentiVisione_Collection objCls_Collection = new ClsDocumentiVisione_Collection();

                if (objDB_Collection != null)
                {
                    foreach (Lanveren.Model.DB.DocumentiVisione objDB_Collection_Item in objDB_Collection)
                    {

                        objCls_Collection.Add(ValorizzaClasseByDB(objDB_Collection_Item));
                    }


                }
                return objCls_Collection;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Uses the logged-in user and company from ClsFramework; the two flags are passed to the
        /// model unchanged, and the filtering is done there.
        /// </summary>
        public static DataTable  GetdtDocumentiByUser(bool bLetto, bool bAllUser)
        {
            try
            {

                return Model.DB.DocumentiVisione.GetdtDocumentiByUser(ClsFramework.Login, ClsFramework.CodiceDitta, bLetto, bAllUser);

            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Passes the ID list straight to the model and returns its dictionary, or null after
        /// logging an exception.
        /// </summary>
        public static Dictionary<int, List<int>> GetAllDocByListId(List<int> lID)
        {
            try
            {

                return Model.DB.DocumentiVisione.GetAllDocByListId(lID);

            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Converts every record the model returns for the given codes; a null model result gives
        /// an empty collection, an exception gives null.
        /// </summary>
        public static ClsDocumentiVisione_Collection GetAllCollectionByCodDocumento(int codScheda, int codDocumento)
        {
            try
            {
                Model.DB.DocumentiVisione_Collection objDB_Collection = Model.DB.DocumentiVisione.GetAllCollectionByCodDocumento(codScheda, codDocumento);

                ClsDocumentiVisione_Collection objCls_Collection = new ClsDocumentiVisione_Collection();

                if (objDB_Collection != null)
                {
                    foreach (Lanveren.Model.DB.DocumentiVisione objDB_Collection_Item in objDB_Collection)
                    {
                        objCls_Collection.Add(ValorizzaClasseByDB(objDB_Collection_Item));
                    }
                }
                return objCls_Collection;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Returns 0 after logging an exception, which the caller cannot tell apart from a real
        /// count of zero.
        /// </summary>
        public static int GetCountAllCollectionByLoginDitta()
        {
            try
            {
                return Model.DB.DocumentiVisione.GetCountAllCollectionByLoginDitta(ClsFramework.Login, ClsFramework.CodiceDitta);
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return 0;
            }
        }
        /// <summary>
        /// Loads each ID by primary key and, only for rows not yet flagged "S", stamps the current
        /// time as the read date, sets "S" and updates. Missing IDs and already-read rows are
        /// skipped, so an ID listed twice is written once. An exception stops the loop: rows
        /// already processed stay updated, later ones are not, and false is returned.
        /// </summary>
        public static bool setLetto(List<int> DocumentiVisioneID)
        {
            try
            {
                foreach (int el in DocumentiVisioneID)
                {
                    Lanveren.Model.DB.DocumentiVisione objDB = Model.DB.DocumentiVisione.GetByPk(el);
                    if (objDB != null)
                    {
                        if (objDB.FlgLetto != "S")
                        {
                            objDB.DataLettura = DateTime.Now;
                            objDB.FlgLetto = "S";
                            objDB.Update();
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no row has this key and after a logged exception.
        /// </summary>
        public static ClsDocumentiVisione GetByPk(int id)
        {
            try
            {
                Model.DB.DocumentiVisione objDB = Model.DB.DocumentiVisione.GetByPk(id);
                ClsDocumentiVisione objCls = new ClsDocumentiVisione();

                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), Utilities.Utility.enumErrorType.ERRORE);
                return null;
            }
        }

        #endregion SELECT

        #endregion Metodi
    }
    #endregion
    #region Collection
    /// <summary>
    /// List of visibility assignments; TotaleRighePerPaginazione is only stored here and is not set
    /// by any method in this class.
    /// </summary>
    [Serializable]
    public class ClsDocumentiVisione_Collection : List<ClsDocumentiVisione>
    {
        int _totaleRighePerPaginazione;
        public ClsDocumentiVisione_Collection() : base() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #region methodi
        /// <summary>
        /// Sets the note only on unread entries whose sender matches the current login, compared
        /// trimmed and case-insensitive, e.g. sender "ABC " matches login "abc".
        /// </summary>
        public void AggiornaNote(string sNote)
        {
           
            foreach (var d in this)
            {
                if (d.LoginMittente.Trim().ToLower() == ClsFramework.Login.Trim().ToLower())
                 if (d.FlgLetto==false)
                    {
                        d.Note = sNote;
                    }
            }
        }
        /// <summary>
        /// Returns without adding when an entry already has the same recipient (trimmed,
        /// case-insensitive), category and field, so repeated calls keep one entry for each
        /// combination. The new entry takes sender and company from ClsFramework, keeps ID 0 so
        /// Salva inserts it, and starts unread with no read date.
        /// </summary>
        public void AddDistinct(string _LoginDestinatario, int _CodiceCategoria, int _IdCampo,string sNote)
        {
            foreach (ClsDocumentiVisione d in this)
            {
                if (d.LoginDestinatario.Trim().ToLower() == _LoginDestinatario.Trim().ToLower() &&
                    d.CodiceCategoria == _CodiceCategoria && d.IdCampo == _IdCampo)
                {
                    return;//evito di reinserire più volte lo stesso documento
                }
            }
            ClsDocumentiVisione added = new ClsDocumentiVisione();
            added.LoginDestinatario = _LoginDestinatario;
            added.LoginMittente = ClsFramework.Login;
            added.CodiceDitta = ClsFramework.CodiceDitta;
            added.CodiceCategoria = _CodiceCategoria;
            added.IdCampo = _IdCampo;
            added.DataAssegnazione = DateTime.Now;
            added.DataLettura = null;
            added.Note = "";
            // The sender was just set to the current login and the new object is still unread, so
            // in effect this only tests that sNote is not empty; a null or empty sNote leaves Note
            // as the empty string.
            if (!string.IsNullOrEmpty(sNote) && added.LoginMittente.Trim().ToLower() == ClsFramework.Login.Trim().ToLower())
                if (added.FlgLetto == false)
                {
                    added.Note = sNote;
                }
            added.FlgLetto = false;

            base.Add(added);
        }
        /// <summary>
        /// Stamps the given field ID on each entry before saving it, replacing the value set by
        /// AddDistinct. It stops at the first failure, leaving earlier entries saved and err
        /// holding that entry's error.
        /// </summary>
        public bool Salva(int _IdCampo,ref string err)
        {

            foreach (ClsDocumentiVisione d in this)
            {
                d.IdCampo = _IdCampo;
                if (d.Salva(ref err)==false)
                { 
                    return false;  
                }
            }
            return true;
        }
        #endregion methodi
    }
    #endregion
}
