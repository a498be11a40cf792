/*
 * Reads customer-order data through Lanveren.Model.DB.movord queries. It returns distinct
 * articles, job orders and centres, all rows of one order, details of a single row, and the
 * articles found in contracts built from an order. Each method resets its outputs, then checks
 * that ClsFramework gives a business company and stops with a message when it is empty, before any
 * query runs. The business company is then added to the key. Success is judged by the query
 * returning non-null or, for the row details, by its true result.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using System.Data.OleDb;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsMovord : Cls_Base
    {
        #region Costanti di Classe
        private const string NomeClasse = "ClsMovord";
        #endregion Costanti di Classe

        #region Campi

        #endregion Campi

        #region Proprietà


        #endregion Proprietà


        #region Costruttore

        public ClsMovord() { }
        public ClsMovord(object sender)
            : base(sender)
        {
        }
        #endregion Costruttore

        #region metodi

        /// <summary>
        /// restituisce la lista degli articoli trovati nei contratti compilati a partire dall'ordine cliente una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool CS_Contratti_DistinctArticoliDistinctArticoli(string codditt, int numero, ref DataTable dtArticoli, ref string msgErrore)
        {
            // Uses ref, not out, but both values are overwritten at once, so whatever the caller
            // passed in is discarded.
            dtArticoli = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // Keyed by company and order number only, without type, year or series. A null result
            // leaves dtArticoli null and returns false, while an empty table returns true.
            dtArticoli = Lanveren.Model.DB.movord.GetDistinctArticoliByContratti(codditt, numero, aziendabusiness);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Gives the article, job order and centre codes of one order row, found by the document
        /// key plus numRiga. The three outputs are reset to empty and zero first, so a failed
        /// business-company check returns known values.
        /// </summary>
        public bool Ordini_RigheGetInfoRiga(string codditt, string tipork, int anno, string serie, int numero, int numRiga, ref string codArticoli, ref int codCommessa, ref int codCentro, ref string msgErrore)
        {
            codArticoli = "";
            codCommessa = 0;
            codCentro = 0;
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // The outputs and the business company are passed by ref to GetInfoRiga, so after a
            // false result they hold whatever it left in them; only its bool decides success.
            if (Lanveren.Model.DB.movord.GetInfoRiga(codditt, tipork, anno, serie, numero, numRiga, ref codArticoli, ref codCommessa, ref codCentro, ref aziendabusiness) == false)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }


        /// <summary>
        /// restituisce la lista degli articoli trovati nei documenti una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool Ordini_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtArticoli, out string msgErrore)
        {
            // Same key as the other order lookups: null means false, and an empty table still
            // means true.
            dtArticoli = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtArticoli = Lanveren.Model.DB.movord.GetDistinctArticoli(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// restituisce la lista delle commesse trovate nelle righe documenti una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool Ordini_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCommesse, out string msgErrore)
        {
            // Same business-company guard and null rule as Ordini_DistinctArticoli; only the model
            // query differs.
            dtCommesse = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtCommesse = Lanveren.Model.DB.movord.GetDistinctCommesse(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dtCommesse == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }
        /// <summary>
        /// restituisce la lista dei centri trovati nelle righe documenti una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool Ordini_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCentri, out string msgErrore)
        {
            // Same guard and null rule again, this time reading the distinct centres of the order
            // rows.
            dtCentri = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtCentri = Lanveren.Model.DB.movord.GetDistinctCentri(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dtCentri == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// restituisce la lista delle righe del documento
        /// </summary>
        public bool Ordini_Righe(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtRighe, out string msgErrore)
        {
            // Returns every row of the order rather than a distinct list; after the guard, a null
            // table is the only failure.
            dtRighe = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtRighe = Lanveren.Model.DB.movord.GetRighe(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dtRighe == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }


        #endregion metodi

        #region Inner Class
        [Serializable()]
        public class ClsMovord_Collection : List<ClsMovord>
        {
            /// <summary>
            /// Kept apart from Count, so a single page can be held in the list while this field
            /// records the full total.
            /// </summary>
            private int _totaleRighePerPaginazione;
            public ClsMovord_Collection()
            {
            }
            /// <summary>
            /// Proprietà usata per salvare il totale delle righe che l'interrogazione sarebbe in grado di estrarre,
            /// senza indicare il filtro per pagine (START_INDEX/END_INDEX)
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion Inner Class
    }
}
