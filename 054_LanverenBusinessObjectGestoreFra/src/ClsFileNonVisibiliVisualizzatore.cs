/*
 * Manages a table of file kinds, each with an id, a description and an extension, through the
 * FileNonVisibiliVisualizzatore data entity. Insert, Update and Delete first build a new entity
 * from the current fields with ValorizzaRecord and hand it to the data layer, so the object's own
 * id decides which row is touched. The static readers fetch by id, by extension or all rows, and
 * map each through ValorizzaClasseByDB. Writers report failure by returning false with text in a
 * string parameter; readers log through ClsException.GestException and return null.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using MD = Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region ClsFileNonVisibiliVisualizzatore

    public class ClsFileNonVisibiliVisualizzatore : Cls_Base
    {
        #region Dichiarazione e Proprieta'
        /// <summary>
        /// Nullable id: it stays null until a caller sets it or it is read from the database, and
        /// Update and Delete act on whatever value it holds.
        /// </summary>
        private int? _ID_FileNonVisibiliVisualizzatore;
        public int? ID_FileNonVisibiliVisualizzatore
        {
            get { return this._ID_FileNonVisibiliVisualizzatore; }
            set { this._ID_FileNonVisibiliVisualizzatore = value; }
        }
        private string _Descrizione;
        public string Descrizione
        {
            get { return this._Descrizione; }
            set { this._Descrizione = value; }
        }
        private string _Estensione;
        public string Estensione
        {
            get { return this._Estensione; }
            set { this._Estensione = value; }
        }
        private const string NomeClasse = "ClsFileNonVisibiliVisualizzatore";
        #endregion
        #region Costruttori
        public ClsFileNonVisibiliVisualizzatore() : base() { }
        /// <summary>
        /// Costruttore utilizzato nel gestore
        /// </summary>
        /// <param name="senderPerGestore">sender</param>
        public ClsFileNonVisibiliVisualizzatore(object senderPerGestore)
            : base(senderPerGestore)
        { }
        #endregion

        #region Metodi Privati
        /// <summary>
        /// Builds a fresh entity rather than loading the stored one, so every column is taken from
        /// this object, null fields included.
        /// </summary>
        Lanveren.Model.DB.FileNonVisibiliVisualizzatore ValorizzaRecord()
        {
            Lanveren.Model.DB.FileNonVisibiliVisualizzatore a = new Lanveren.Model.DB.FileNonVisibiliVisualizzatore();
            a.ID_FileNonVisibiliVisualizzatore = this.ID_FileNonVisibiliVisualizzatore;
            a.Descrizione = this.Descrizione;
            a.Estensione = this.Estensione;

            return a;
        }

        /// <summary>
        /// Static so that the static readers can turn a database entity into a new business object
        /// without needing an instance.
        /// </summary>
        static ClsFileNonVisibiliVisualizzatore ValorizzaClasseByDB(Lanveren.Model.DB.FileNonVisibiliVisualizzatore objDb)
        {
            ClsFileNonVisibiliVisualizzatore item = new ClsFileNonVisibiliVisualizzatore();

            item.ID_FileNonVisibiliVisualizzatore = objDb.ID_FileNonVisibiliVisualizzatore;
            item.Descrizione = objDb.Descrizione;
            item.Estensione = objDb.Estensione;

            return item;
        }
        #endregion

        #region Metodi Pubblici
        /// <summary>
        /// Metodo per l'inserimento del record nel database
        /// </summary>
        /// <param name="strError">Eventuale errore</param>
        /// <returns>true=OK, false=errore</returns>
        public bool Insert(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.FileNonVisibiliVisualizzatore gf = ValorizzaRecord();
                // The data layer returns -1 for a failed insert. Any other value counts as success
                // and is not stored back into ID_FileNonVisibiliVisualizzatore.
                int newID = gf.Insert();
                if (newID == -1)
                {
                    // Text is appended to strError, not assigned, so messages left in the same
                    // variable by earlier calls are kept.
                    strError += "Errore nel salvataggio dei dati . ";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati . Err: " + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Metodo per l'aggiornamento del record nel database
        /// </summary>
        /// <param name="strError">Eventuale errore</param>
        /// <returns>true=OK, false=errore</returns>
        public bool Update(ref string strError)
        {
            try
            {
                Lanveren.Model.DB.FileNonVisibiliVisualizzatore gf = ValorizzaRecord();
                // The return value of the data-layer update is not checked; only an exception
                // turns the result into false.
                gf.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Cancella il record corrente
        /// </summary>
        /// <param name="err">descrizione dell'errore</param>        
        public bool Delete(bool bDeleteFile, out string err)
        {
            try
            {
                // err is an out parameter, so it is assigned on both paths; on success it is left
                // empty.
                err = "";
                Lanveren.Model.DB.FileNonVisibiliVisualizzatore objDb = ValorizzaRecord();
                objDb.Delete();

                return true;
            }
            catch (Exception ex)
            {
                // Unlike Insert and Update, this returns the full exception text with its stack
                // trace, not just the message.
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Restituisce il record  
        /// </summary>
        /// <param name="id">Identificativo del record</param>
        /// <returns>Record</returns>
        public static ClsFileNonVisibiliVisualizzatore GetByPk(int id)
        {
            try
            {
                MD.FileNonVisibiliVisualizzatore item = MD.FileNonVisibiliVisualizzatore.GetByPk(id);
                // A missing id yields null, the same value returned after a logged exception, so
                // callers cannot tell the two cases apart.
                if (item != null)
                {
                    return ClsFileNonVisibiliVisualizzatore.ValorizzaClasseByDB(item);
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
        #region Metodi Statici
        /// <summary>
        /// Restituisce tutti i record
        /// </summary>
        /// <returns>Collection dei record</returns>
        public static ClsFileNonVisibiliVisualizzatore_Collection GetAllCollection()
        {
            try
            {
                MD.FileNonVisibiliVisualizzatore_Collection lista = MD.FileNonVisibiliVisualizzatore.GetAllCollection();
                ClsFileNonVisibiliVisualizzatore_Collection newlista = new ClsFileNonVisibiliVisualizzatore_Collection();
                // A null list from the data layer gives an empty collection; null is returned only
                // when an exception was caught.
                if (lista != null)
                {
                    foreach (MD.FileNonVisibiliVisualizzatore item in lista as List<Lanveren.Model.DB.FileNonVisibiliVisualizzatore>)
                    {
                        newlista.Add(ClsFileNonVisibiliVisualizzatore.ValorizzaClasseByDB(item));
                    }
                }
                return newlista;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        /// <summary>
        /// Restituisce il record per estensione
        /// </summary>
        /// <returns>Record</returns>
        public static ClsFileNonVisibiliVisualizzatore GetByExt(string ext)
        {
            
            try
            {
                // The extension is passed on exactly as given, with no trimming or case change;
                // null is returned when no row matches.
                MD.FileNonVisibiliVisualizzatore item = MD.FileNonVisibiliVisualizzatore.GetByEsten(ext);
                if (item != null)
                {
                    return ClsFileNonVisibiliVisualizzatore.ValorizzaClasseByDB(item);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByExt");
                return null;
            }
        }
        #endregion
    }
    #endregion
    [Serializable]
    public class ClsFileNonVisibiliVisualizzatore_Collection : List<ClsFileNonVisibiliVisualizzatore>
    {
        /// <summary>
        /// Paging total for callers; the readers here never set it, so it stays 0.
        /// </summary>
        int _totaleRighePerPaginazione = 0;
        public ClsFileNonVisibiliVisualizzatore_Collection()
        { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
