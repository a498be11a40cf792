/*
 * Moves rows of Lanveren.Model.DB.AS_IndiciConser between the DB layer and this business class.
 * Each row holds lot, document type, file name, notification identifiers and date, type, category,
 * field and company code. Writes copy every property into a new DB record through ValorizzaRecord,
 * and reads copy records into new instances through ValorizzaClasseByDB, so the two mappings must
 * list the same twelve fields. Insert gives the record a key equal to the current maximum plus one
 * and copies it back. Besides the key lookup and the full list, GetAllByPadre returns the rows the
 * DB links to a given parent company, category and document.
 */
using System;
using System.Collections.Generic;


using Lanveren.BusinessObject;
using Lanveren.BusinessObject.Utilities.Utility;




namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_IndiciConser : Cls_Base
    {

        #region COSTANTI NOMECLASSE
        private const string NomeClasse = "ClsAS_IndiciConser";
        #endregion
        #region MEMBRI
        private Nullable<Int32> _Id;
        private Nullable<Int32> _CodiceLotto;
        private Nullable<Int32> _CodiceTipoDocumento;
        private String _NomeFile;
        private Nullable<Int32> _Id_Notifica;
        /// <summary>
        /// Unlike Id_Notifica, this identifier is a string and is copied through unchanged.
        /// </summary>
        private String _Id_PadreNotifica;
        private String _MessageId;
        private Nullable<DateTime> _DataNotifica;
        private String _Tipo;
        private Nullable<Int32> _IdCategoria;
        private Nullable<Int32> _IdCampo;
        private String _CodiceDitta;
        #endregion
        #region PROPRIETA

        public Nullable<Int32> Id
        {
            get { return _Id; }
            set { _Id = value; }
        }
       
        public Nullable<Int32> CodiceLotto
        {
            get { return _CodiceLotto; }
            set { _CodiceLotto = value; }
        }
       
        public Nullable<Int32> CodiceTipoDocumento
        {
            get { return _CodiceTipoDocumento; }
            set { _CodiceTipoDocumento = value; }
        }
       
        public String NomeFile
        {
            get { return _NomeFile; }
            set { _NomeFile = value; }
        }
       
        public Nullable<Int32> Id_Notifica
        {
            get { return _Id_Notifica; }
            set { _Id_Notifica = value; }
        }
       
        public String Id_PadreNotifica
        {
            get { return _Id_PadreNotifica; }
            set { _Id_PadreNotifica = value; }
        }
       
        public String MessageId
        {
            get { return _MessageId; }
            set { _MessageId = value; }
        }
      
        public Nullable<DateTime> DataNotifica
        {
            get { return _DataNotifica; }
            set { _DataNotifica = value; }
        }
        /// <summary>
        /// String view of DataNotifica, converted both ways through TnetConvert; assigning it
        /// replaces the DateTime value that is mapped to the DB.
        /// </summary>
        public string DataNotifica_Str
        {
            get { return TnetConvert.ToDataString(_DataNotifica); }
            set { _DataNotifica = TnetConvert.ToDatetimeOrNull(value); }
        }
      
        public String Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
       
        public Nullable<Int32> IdCategoria
        {
            get { return _IdCategoria; }
            set { _IdCategoria = value; }
        }
       
        public Nullable<Int32> IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }
      
        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        #endregion
        #region Costruttori
        public ClsAS_IndiciConser()
        {

        }
        public ClsAS_IndiciConser(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion
        /// <summary>
        /// Copies all twelve properties, including Id, so Update and Delete act on the row whose Id
        /// this object holds. A property added to the class must be added here and in
        /// ValorizzaClasseByDB, or it will not be saved or read.
        /// </summary>
        private Lanveren.Model.DB.AS_IndiciConser ValorizzaRecord()
        {
            Lanveren.Model.DB.AS_IndiciConser objDb = new Lanveren.Model.DB.AS_IndiciConser();
            objDb.Id = this.Id;
            objDb.CodiceLotto = this.CodiceLotto;
            objDb.CodiceTipoDocumento = this.CodiceTipoDocumento;
            objDb.NomeFile = this.NomeFile;
            objDb.Id_Notifica = this.Id_Notifica;
            objDb.Id_PadreNotifica = this.Id_PadreNotifica;
            objDb.MessageId = this.MessageId;
            objDb.DataNotifica = this.DataNotifica;
            objDb.Tipo = this.Tipo;
            objDb.IdCategoria = this.IdCategoria;
            objDb.IdCampo = this.IdCampo;
            objDb.CodiceDitta = this.CodiceDitta;
            return objDb;
        }
        /// <summary>
        /// Uses the parameterless constructor, so instances read from the DB carry no
        /// senderPerGestore.
        /// </summary>
        private static ClsAS_IndiciConser ValorizzaClasseByDB(Lanveren.Model.DB.AS_IndiciConser objDb)
        {
            ClsAS_IndiciConser newClasse = new ClsAS_IndiciConser();
            newClasse.Id = objDb.Id;
            newClasse.CodiceLotto = objDb.CodiceLotto;
            newClasse.CodiceTipoDocumento = objDb.CodiceTipoDocumento;
            newClasse.NomeFile = objDb.NomeFile;
            newClasse.Id_Notifica = objDb.Id_Notifica;
            newClasse.Id_PadreNotifica = objDb.Id_PadreNotifica;
            newClasse.MessageId = objDb.MessageId;
            newClasse.DataNotifica = objDb.DataNotifica;
            newClasse.Tipo = objDb.Tipo;
            newClasse.IdCategoria = objDb.IdCategoria;
            newClasse.IdCampo = objDb.IdCampo;
            newClasse.CodiceDitta = objDb.CodiceDitta;
            return newClasse;
        }
        /// <summary>
        /// A DB result of -1 or an exception gives false and appends a message to strError; the
        /// caller's string is extended, not replaced. Any Id the caller has set is overwritten.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_IndiciConser objDb = ValorizzaRecord();

                // The key is read as the current maximum plus one, for example 118 gives 119. The
                // read is a separate call made before the insert.
                int IDRecord = Lanveren.Model.DB.AS_IndiciConser.GetMaxCodice() + 1;
                objDb.Id = IDRecord;


                // INSERT
                if (objDb.Insert() != -1)
                {
                    // Copying the key back lets the same object be passed to Update or Delete
                    // afterwards.
                    this.Id = objDb.Id;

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
        /// The return of objDb.Update is not inspected, so true only means that no exception was
        /// thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.AS_IndiciConser objDb = ValorizzaRecord();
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
        /// err is set to empty on success; on an exception it holds the full exception text, stack
        /// trace included.
        /// </summary>
        public bool Delete(out String err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.AS_IndiciConser objDb = ValorizzaRecord();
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
        /// Returns null for a missing row and also after an exception, which is passed to
        /// ClsException.GestException as ERRORE, so a null result does not tell the two cases
        /// apart.
        /// </summary>
        public static ClsAS_IndiciConser GetByPk(Int32 codice)
        {
            try
            {
                Lanveren.Model.DB.AS_IndiciConser objDb = Lanveren.Model.DB.AS_IndiciConser.GetByPk(codice);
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
        /// A null DB collection yields an empty list, while an exception yields null.
        /// </summary>
        public static ClsAS_IndiciConser_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_IndiciConser_Collection coll = Lanveren.Model.DB.AS_IndiciConser.GetAllCollection();
                ClsAS_IndiciConser_Collection classecoll = new ClsAS_IndiciConser_Collection();
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_IndiciConser objDb in coll)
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
        /// <summary>
        /// Cerca gli indici figli del documento padre
        /// </summary>
        /// <param name="par_CodDittaPadre">codice ditta del padre</param>
        /// <param name="idCategoriaPadre">id della categoria del padre</param>
        /// <param name="idDocumentoPadre">id del documento padre</param>
        /// <returns>dati trovati sul db</returns>
        public static ClsAS_IndiciConser_Collection GetAllByPadre(string par_CodDittaPadre, int idCategoriaPadre, int idDocumentoPadre)
        {
            try
            {
                // The category and document ids are passed to GetFigli as text, so 7 and 1520
                // become "7" and "1520". The company code is passed unchanged.
                Lanveren.Model.DB.AS_IndiciConser_Collection coll = Lanveren.Model.DB.AS_IndiciConser.GetFigli(par_CodDittaPadre, idCategoriaPadre.ToString(), idDocumentoPadre.ToString());
                ClsAS_IndiciConser_Collection classecoll = new ClsAS_IndiciConser_Collection();
                // When GetFigli returns null the result is an empty list, as with
                // GetAllCollection.
                if (coll != null)
                {
                    foreach (Lanveren.Model.DB.AS_IndiciConser objDb in coll)
                    {
                        classecoll.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return classecoll;

            }
            catch (Exception ex)
            {
                // Errors are logged under the name GetAllByPadre, and callers receive null rather
                // than an empty list.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllByPadre");
                return null;
            }
        }
    }

    /// <summary>
    /// List of index rows with a paging total; none of the methods above set it, so it stays 0
    /// unless a caller assigns it.
    /// </summary>
    [Serializable()]
    public class ClsAS_IndiciConser_Collection : List<ClsAS_IndiciConser>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        public ClsAS_IndiciConser_Collection() : base()
        {
        }
    }
}
