/*
 * Holds a barcode mapping header (code, category and description) in the business layer, plus a
 * list type for groups of headers. The static readers fetch Barcode_MappaturaTesta records by
 * category or by primary key. They map each record through the single-record GetTestataMappaturaBF
 * overload, which the collection overload calls once per item. Every instance built this way gets
 * senderStatico as its sender. Lookups return null when nothing is found or on error, and errors
 * are logged.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class TestaMappaturaBarcode : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "TestaMappaturaBarcode";
        /// <summary>
        /// Used as the sender of each header built by the mapping methods; it is null until
        /// assigned.
        /// </summary>
        public static object senderStatico;
        #endregion Costanti

        #region Attributi
        /// <summary>
        /// A null or zero code marks a header with no code yet, and ClsBarcodeMappatura.GetTestaDB
        /// then assigns one.
        /// </summary>
        private int? _Codice;
        private int? _CodCategoria;
        private string _Descrizione;
        
        #endregion Attributi

        #region Constructors
        public TestaMappaturaBarcode(Object sender)
            : base(sender)
        {
            senderPerGestore = sender;
        }
        #endregion Constructors

        #region Properties
        public int? Codice
        {
            get
            {
                return _Codice;
            }
            set
            {
                _Codice = value;
            }
        }
        public int? CodCategoria
        {
            get
            {
                return _CodCategoria;
            }
            set
            {
                _CodCategoria = value;
            }
        }
        public string Descrizione
        {
            get
            {
                return _Descrizione;
            }
            set
            {
                _Descrizione = value;
            }
        }

       
        #endregion Properties

        #region Metodi
        /// <summary>
        /// passca codice Categoria, ritorna lista generica di testate
        /// </summary>
        /// <param name="iCodiceCategoria"></param>
        /// <returns></returns>
        public static TestaMappaturaBarcode_Collection GetByCategoria(int iCodiceCategoria)
        {
            try
            {
                Lanveren.Model.DB.Barcode_MappaturaTesta_Collection collTestataMappaBf = Lanveren.Model.DB.Barcode_MappaturaTesta.GetByCategoria(iCodiceCategoria);

                // A null result from the database layer is passed on as null, not as an empty
                // collection, so callers check for null.
                if (collTestataMappaBf != null)
                {
                    return GetTestataMappaturaBF(collTestataMappaBf);
                }
                return null;
            }
            catch (Exception ex)
            {
                //Esegue codice al verificarsi di un'eccezione
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCategoria");
                return null;
            }

        }

        /// <summary>
        /// passata collection di dbo, genera la collection BF
        /// </summary>
        /// <param name="collTestaDB"></param>
        /// <returns></returns>
        private static TestaMappaturaBarcode_Collection GetTestataMappaturaBF(Lanveren.Model.DB.Barcode_MappaturaTesta_Collection collTestaDB)
        {
            try
            {
                TestaMappaturaBarcode_Collection collTestaBF = new TestaMappaturaBarcode_Collection();

                if (collTestaDB != null)
                {
                    foreach (Lanveren.Model.DB.Barcode_MappaturaTesta item in collTestaDB)
                    {
                        // Overload resolution picks the single-record version by the argument
                        // type. If that call fails, its null is added to the collection as an
                        // entry.
                        TestaMappaturaBarcode TestaBF = GetTestataMappaturaBF(item);
                        collTestaBF.Add(TestaBF);
                    }
                    return collTestaBF;
                }
                return null;
            }
            catch(Exception ex)
            {
                //Esegue codice al verificarsi di un'eccezione
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataMappaturaBF");
                return null;
            }
        }

        /// <summary>
        /// Mappatura DB nel model BF
        /// </summary>
        /// <param name="testaDB"></param>
        /// <returns></returns>
        private static TestaMappaturaBarcode GetTestataMappaturaBF(Lanveren.Model.DB.Barcode_MappaturaTesta testaDB)
        {
            try
            {
                TestaMappaturaBarcode testaBF = new TestaMappaturaBarcode(senderStatico);
                // Writes the backing fields directly, copying the three columns one-to-one.
                testaBF._CodCategoria = testaDB.CodCategoria;
                testaBF._Codice = testaDB.Codice;
                testaBF._Descrizione = testaDB.Descrizione;
                return testaBF;
            }
            catch(Exception ex)
            {
                //Esegue codice al verificarsi di un'eccezione
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataMappaturaBF");
                return null;
            }

        }

        /// <summary>
        /// metodo che, passata la chiave primaria, restituisce il modello della testata mappaturabarcode
        /// </summary>
        /// <param name="CodiceTestataMappatura"></param>
        /// <returns></returns>
        public static TestaMappaturaBarcode GetByPk(int CodiceTestataMappatura)
        {
            try
            {
                Lanveren.Model.DB.Barcode_MappaturaTesta modelBarcodeMappatura = Lanveren.Model.DB.Barcode_MappaturaTesta.GetByPk(CodiceTestataMappatura);
                // A missing key gives null, and so does an error.
                if (modelBarcodeMappatura != null)
                {
                    return GetTestataMappaturaBF(modelBarcodeMappatura);
                }
                return null;
            }
            catch(Exception ex)
            {
                //Esegue codice al verificarsi di un'eccezione
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        #endregion Metodi
    }

    /// <summary>
    /// A serializable list of headers with one extra value for paging.
    /// </summary>
    [Serializable]
    public class TestaMappaturaBarcode_Collection : List<TestaMappaturaBarcode>
    {
        /// <summary>
        /// Kept apart from Count; nothing in this class keeps the two values in step.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #region Constructors
        /// <summary>
        /// default constructor
        /// </summary>
        public TestaMappaturaBarcode_Collection()
        {
        }
        #endregion Constructors

        #region Properties
        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }
        }
        #endregion Properties
    }
}
