/*
 * Converts parameter definitions between the business class ClsElencoParametri and the database
 * record Lanveren.Model.DB.ElencoParametri, and passes reads and writes through to that record.
 * GetDB and ValorizzaRecordByDB copy the same three fields in opposite directions. Insert, Update
 * and Delete each build a record from the current property values and call the matching record
 * method. GetByPk and GetAll read records and convert each one through GetDB. Every method catches
 * its own exceptions, passes the text to ClsException.GestException with the method name, and
 * returns null, -1 or an empty collection instead of throwing.
 */
#region Using

using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsElencoParametri : Cls_Base
    {
        #region metodi statici

        public static object senderStatico;
        private const string NomeClasse = "ClsElencoParametri";

        #endregion

        #region variabili private

        private int _IdParametro;
        private string _DescrizioneParametro;
        private string _Note;

        #endregion

        #region costruttori

        public ClsElencoParametri()
            : base()
        {
        }

        ///<summary>
        /// costruttore di classe
        ///</summary>
        ///<param name="senderPerGestore">oggetto chiamante la funzione per la gestione errori</param>
        public ClsElencoParametri(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region proprietà pubbliche

        /// <summary>
        /// IdParametro (COD_PK)
        /// </summary>
        public int IdParametro
        {
            get { return _IdParametro; }
            set { _IdParametro = value; }
        }
        /// <summary>
        /// DescrizioneParametro
        /// </summary>
        public string DescrizioneParametro
        {
            get { return _DescrizioneParametro; }
            set { _DescrizioneParametro = value; }
        }
        /// <summary>
        /// Note
        /// </summary>
        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        #endregion

        #region metodi pubblici

        /// <summary>
        /// Builds a business object from a database record; because IdParametro is read through
        /// .Value, a record whose id is null throws InvalidOperationException, which is caught here
        /// and turns the result into null.
        /// </summary>
        public static ClsElencoParametri GetDB(Lanveren.Model.DB.ElencoParametri db)
        {
            try
            {
                return new ClsElencoParametri()
                {
                    IdParametro = db.IdParametro.Value,
                    DescrizioneParametro = db.DescrizioneParametro,
                    Note = db.Note
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Builds a new database record from the current property values; callers use the returned
        /// record for the actual Insert, Update or Delete, so property changes made after this call
        /// do not reach it.
        /// </summary>
        public Lanveren.Model.DB.ElencoParametri ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.ElencoParametri()
                {
                    IdParametro = this.IdParametro,
                    DescrizioneParametro = this.DescrizioneParametro,
                    Note = this.Note
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Returns true for every object, so Insert and Update never take their -1 validation
        /// branch.
        /// </summary>
        private Boolean Valida()
        {
            return true;
        }

        /// <summary>
        /// Returns true for every object, so Delete always reaches the record's Delete.
        /// </summary>
        private Boolean ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// Returns whatever the record's Insert returns, or -1 when validation fails or an
        /// exception is caught, so callers cannot tell those two -1 cases apart.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (this.Valida() == false)
                {
                    return -1;
                }
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        public int Update()
        {
            try
            {
                if (this.Valida() == false)
                {
                    return -1;
                }
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Returns the record's Delete result, or -1 on an exception.
        /// </summary>
        public int Delete()
        {
            try
            {
                if (ValidaCancellazione() == false)
                {
                    return -1;
                }

                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        #endregion

        #region Select

        /// <summary>
        /// Codice is passed unchanged to the record's GetByPk; a missing record and a failed read
        /// both return null.
        /// </summary>
        public static ClsElencoParametri GetByPk(Object Codice)
        {
            try
            {
                Lanveren.Model.DB.ElencoParametri obj = Lanveren.Model.DB.ElencoParametri.GetByPk(Codice);
                if (obj != null)
                {
                    return GetDB(obj);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// The output collection is created before the try, so callers get an empty collection
        /// rather than null when the read fails, possibly after some rows have already been added.
        /// </summary>
        public static ClsElencoParametri_Collection GetAll()
        {
            ClsElencoParametri_Collection outColl = new ClsElencoParametri_Collection();

            try
            {
                // Rows come back sorted by DescrizioneParametro, and the loop keeps that order.
                Lanveren.Model.DB.ElencoParametri_Collection coll = Lanveren.Model.DB.ElencoParametri.GetAllCollection_Ord("DescrizioneParametro");
                if (coll != null)
                {
                    foreach (var item in coll)
                    {
                        // A record that GetDB cannot convert is still added, as a null entry.
                        outColl.Add(GetDB(item));
                    }
                }
                return outColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAll");
                return outColl;
            }
        }
        #endregion

    }

    ///<summary>
    ///Collection class for ElencoParametri.
    ///</summary>
    [Serializable()]
    public class ClsElencoParametri_Collection : List<ClsElencoParametri>
    {
        /// <summary>
        /// Separate from Count; the loaders shown here never set it, so it stays 0 unless a caller
        /// assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsElencoParametri_Collection()
            : base()
        {
        }
        /// <summary>
        /// TotaleRighePerPaginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
