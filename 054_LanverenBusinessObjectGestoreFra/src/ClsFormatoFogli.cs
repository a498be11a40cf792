/*
 * Wraps the sheet-format rows in a business object and copies data between the two shapes. Reads
 * go through the data layer's FormatiFogli type, and GetFormatoFogliGestitiByDB turns each row
 * into a new ClsFormatoFogli. Writes go the other way: ValorizzaRecordFormatoFoglioByDB copies the
 * six properties of the current instance into a fresh FormatiFogli record, then that record's
 * Insert, Update or Delete is called. Only the instance's own properties carry state between
 * calls, so the caller must fill them before writing, and every public method catches exceptions,
 * passes the text to ClsException.GestException and returns null or 0 instead of throwing.
 */
using System;
using System.Collections.Generic;

using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Only the constructor taking sender passes anything to Cls_Base. Objects built by the read
    /// methods use the parameterless one.
    /// </summary>
    public class ClsFormatoFogli : Cls_Base
    {
        private const string NomeClasse = "ClsFormatoFogli";

        private string descrizione;

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        /// <summary>
        /// All four position and size values are nullable, so both mapping methods carry a missing
        /// database value through as null rather than zero.
        /// </summary>
        private Nullable<decimal> top_mm;

        public Nullable<decimal> Top_mm
        {
            get { return top_mm; }
            set { top_mm = value; }
        }

        private Nullable<decimal> left_mm;

        public Nullable<decimal> Left_mm
        {
            get { return left_mm; }
            set { left_mm = value; }
        }

        private Nullable<decimal> height_mm;

        public Nullable<decimal> Height_mm
        {
            get { return height_mm; }
            set { height_mm = value; }
        }

        private Nullable<decimal> width_mm;

        public Nullable<decimal> Width_mm
        {
            get { return width_mm; }
            set { width_mm = value; }
        }

        private string valoreCapabilityTwain;

        public string ValoreCapabilityTwain
        {
            get { return valoreCapabilityTwain; }
            set { valoreCapabilityTwain = value; }
        }

        /// <summary>
        /// List of converted formats returned by GetAllCollection. TotaleRighePerPaginazione is a
        /// plain stored value that GetAllCollection never sets, so it reads 0 on that result.
        /// </summary>
        [Serializable()]
        public class FormatiFogli_Collection : List<ClsFormatoFogli>
        {
            private int _totaleRighePerPaginazione;
            public FormatiFogli_Collection()
            {
            }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

        }

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsFormatoFogli() { }


        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="sender">stringa identificativa da chi viene instanziata la classe
        /// </param>
        public ClsFormatoFogli(object sender) : base(sender)
        {
        }
        #endregion

        /// <summary>
        ///  Restituisce la collection dei formati di stampa
        /// </summary>
        /// <returns>FormatiFogli_Collection</returns>
        public FormatiFogli_Collection GetAllCollection()
        {
            const string NomeMetodo = "GetAllCollection";
            try
            {
                // Rows come from the data layer in the order it returns them, and the loop keeps
                // that order in the result.
                Lanveren.Model.DB.FormatiFogli_Collection col = FormatiFogli.GetAllCollection();
                FormatiFogli_Collection retColl = new FormatiFogli_Collection();
                foreach (FormatiFogli item in col)
                {
                    // Each row becomes a new object through the mapper. If mapping one row fails,
                    // the mapper returns null and that null is added to the list.
                    retColl.Add(GetFormatoFogliGestitiByDB(item));
                }
                return retColl;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                // A failure anywhere ends here, including a null collection from the data layer
                // making the foreach throw, so callers get null rather than an empty list.
                return null;
            }
        }

        /// <summary>
        /// Restituisce un formato di stampa
        /// </summary>
        /// <returns>ClsFormatoFogli</returns>
        public ClsFormatoFogli GetByPK(object descrizione)
        {
            const string NomeMetodo = "GetByPK";
            try
            {
                // The key is passed to the data layer unchanged. A null result means no matching
                // row and is returned as null without going through the mapper.
                FormatiFogli formato = FormatiFogli.GetByPk(descrizione);
                if (formato != null)
                {
                    return GetFormatoFogliGestitiByDB(formato);
                }
                return null;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

        /// <summary>
        /// Inserisce il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Insert()
        {
            const string NomeMetodo = "Insert";
            try
            {
                // The record is built from this instance's current properties, so they must be set
                // before calling. A returned 0 can come from the data layer or from an exception
                // caught below.
                FormatiFogli format = ValorizzaRecordFormatoFoglioByDB();
                return format.Insert();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }
        }

        /// <summary>
        /// Aggiorna il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Update()
        {
            const string NomeMetodo = "Update";
            try
            {
                // Same build step as Insert: every property, not only the key, is copied into the
                // record handed to Update.
                FormatiFogli format = ValorizzaRecordFormatoFoglioByDB();
                return format.Update();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }
        }

        /// <summary>
        /// cancella il record su database
        /// </summary>
        /// <returns>Int</returns>
        public int Delete()
        {
            const string NomeMetodo = "Delete";
            try
            {
                // Delete also receives a record fully built from the current properties; which of
                // them is used to find the row is decided by the data layer.
                FormatiFogli format = ValorizzaRecordFormatoFoglioByDB();
                return format.Delete();
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return 0;
            }
        }

        /// <summary>
        /// Restituisce la classe con i valori presenti su db
        /// </summary>
        /// <param name="tipiFormatoFogliDB"></param>
        /// <returns></returns>
        private ClsFormatoFogli GetFormatoFogliGestitiByDB(FormatiFogli tipiFormatoFogliDB)
        {
            const string NomeMetodo = "GetFormatoFogliGestitiByDB";
            try
            {
                // A fresh object is made with the parameterless constructor, so the sender of the
                // calling instance is not carried over.
                ClsFormatoFogli clsFormatoFogli = new ClsFormatoFogli();
                clsFormatoFogli.Height_mm = tipiFormatoFogliDB.Height_mm;
                clsFormatoFogli.Descrizione = tipiFormatoFogliDB.Descrizione;
                clsFormatoFogli.Left_mm = tipiFormatoFogliDB.Left_mm;
                clsFormatoFogli.Top_mm = tipiFormatoFogliDB.Top_mm;
                clsFormatoFogli.Width_mm = tipiFormatoFogliDB.Width_mm;
                clsFormatoFogli.ValoreCapabilityTwain = tipiFormatoFogliDB.ValoreCapabilityTwain;
                return clsFormatoFogli;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

        /// <summary>
        /// Restituisce l'oggetto DB valorizzato
        /// </summary>
        /// <returns></returns>
        private FormatiFogli ValorizzaRecordFormatoFoglioByDB()
        {

            const string NomeMetodo = "ValorizzaRecordFormatoFoglioByDB";
            try
            {
                // Mirror of GetFormatoFogliGestitiByDB: the same six fields are copied in the
                // opposite direction. A field added to one mapper has to be added to the other, or
                // a read-then-save round trip will not keep it.
                FormatiFogli tipiFormatoFogli = new FormatiFogli();
                tipiFormatoFogli.Descrizione = Descrizione;
                tipiFormatoFogli.Height_mm = Height_mm;
                tipiFormatoFogli.Left_mm = Left_mm;
                tipiFormatoFogli.Top_mm = Top_mm;
                tipiFormatoFogli.ValoreCapabilityTwain = ValoreCapabilityTwain;
                tipiFormatoFogli.Width_mm = Width_mm;
                return tipiFormatoFogli;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

    }
}
