/*
 * Wraps warehouse-movement queries for one document behind methods that report failure as a false
 * or null result plus an Italian message. The document is identified by company code, document
 * type, year, series and number. Each method first reads the business company from ClsFramework at
 * call time, and stops before any query when that value is empty. Otherwise the business company
 * is added to the key, the matching Lanveren.Model.DB query on movmag or testmag runs, and its
 * result is passed back through out parameters or the return value. The class declares no fields
 * besides a name constant, so the methods can be called in any order.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using System.Data.OleDb;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsMovmag : Cls_Base
    {
        #region Costanti di Classe
        private const string NomeClasse = "ClsMovmag";
        #endregion Costanti di Classe

        #region Campi

        #endregion Campi

        #region Proprietà


        #endregion Proprietà


        #region Costruttore

        public ClsMovmag() { }
        /// <summary>
        /// Forwards the sender to Cls_Base unchanged; the parameterless overload above calls the
        /// base's parameterless constructor instead.
        /// </summary>
        public ClsMovmag(object sender)
            : base(sender)
        {
        }
        #endregion Costruttore

        #region metodi

        /// <summary>
        /// restituisce la lista degli articoli trovati nei movimenti di magazzino una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool DocMag_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // The out table starts as an empty DataTable, so callers get a non-null value when the
            // business-company check fails; it is replaced by the query result below.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            // The check compares with string.Empty alone, so it stops the call only for an empty
            // value.
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // Success is decided only by null. A table with zero rows still returns true, so
            // callers must check Rows.Count themselves. When the query returns null, dt is null on
            // return, not the empty table set above.
            dt = Lanveren.Model.DB.movmag.GetDistinctArticoli(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }
        /// <summary>
        /// restituisce la lista degli articoli trovati nei movimenti di magazzino una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool DocMag_DistinctArticoli_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // Same flow as DocMag_DistinctArticoli with the same key and business company; only
            // the model query differs, GetDistinctArticoli_movmag instead of GetDistinctArticoli.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // A null result leaves dt null for the caller, while an empty table counts as success.
            dt = Lanveren.Model.DB.movmag.GetDistinctArticoli_movmag(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }
        /// <summary>
        /// DocMag_Lotto_GetCodiceAlfanumerico
        /// </summary>
        public bool DocMag_Lotto_GetCodiceAlfanumerico(object par_codditt, object par_codart, object par_lotto, out string par_CodiceAlfanumerico, out string msgErrore)
        {
            // Unlike the table methods, this one returns true whenever the business company is
            // set, even when no lot is found; the code then stays an empty string.
            msgErrore = string.Empty;
            string aziendabusiness = ClsFramework.AziendaBusiness;
            par_CodiceAlfanumerico = "";

            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // The parameters are object and pass through to the model query untouched, so their
            // types are checked only there.
            DataTable dt = Lanveren.Model.DB.movmag.Lotto_GetCodiceAlfanumerico(par_codditt, par_codart, par_lotto, aziendabusiness);
            if (dt != null && dt.Rows.Count > 0)
            {
                // Only the first column of the first row is read and extra rows are ignored; a
                // DBNull cell gives an empty string through ToString.
                par_CodiceAlfanumerico = dt.Rows[0][0].ToString();
            }

            return true;
        }
        /// <summary>
        /// restituisce la lista delle commesse trovate nei movimenti di magazzino una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool DocMag_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // Same guard and null rule as the article lookup, but the result lists job orders
            // instead of articles; an empty table still returns true.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = Lanveren.Model.DB.movmag.GetDistinctCommesse(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }
        /// <summary>
        /// restituisce la lista dei centri trovati nei movimenti di magazzino una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool DocMag_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // Same guard and null rule as the article lookup, listing centres; dt is null on
            // return when the query gives null.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = Lanveren.Model.DB.movmag.GetDistinctCentri(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// DocMag_DistinctCommesse_movmag
        /// </summary>
        public bool DocMag_DistinctCommesse_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // Same flow as DocMag_DistinctCommesse, calling the _movmag query variant with the
            // same key.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = Lanveren.Model.DB.movmag.GetDistinctCommesse_movmag(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// DocMag_DistinctCentri_movmag
        /// </summary>
        public bool DocMag_DistinctCentri_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            // Same flow as DocMag_DistinctCentri, calling the _movmag query variant with the same
            // key.
            msgErrore = string.Empty;
            dt = new DataTable();

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = Lanveren.Model.DB.movmag.GetDistinctCentri_movmag(codditt, tipork, anno, serie, numero, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Reads the document header from testmag, not the movement rows, and returns its account
        /// and destination codes. Both outputs start at 0 and keep that value when the matching
        /// header field is null. A 0 with a true result therefore means the field is empty, not
        /// that the lookup failed.
        /// </summary>
        public bool DocMag_GetContoClienteCodDest(string codditt, string tipork, int anno, string serie, int numero, out int conto, out int coddest, out string msgErrore)
        {
            msgErrore = string.Empty;
            conto = 0;
            coddest = 0;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // GetByPk takes the full header key plus the business company; a missing header gives
            // null and a false result.
            Lanveren.Model.DB.testmag objModDb = Lanveren.Model.DB.testmag.GetByPk(codditt, tipork, anno, serie, numero, aziendabusiness);

            if (objModDb == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }

            if (objModDb.tm_conto != null)
                conto = (int)objModDb.tm_conto;
            if (objModDb.tm_coddest != null)
                coddest = (int)objModDb.tm_coddest;
            return true;
        }

        /// <summary>
        /// Returns the movement table for one row (riga) of the document. Null comes back with a
        /// message when the business company is empty. Otherwise the model result is returned as is
        /// with no null check, so a null return with an empty msgErrore comes from the query
        /// itself.
        /// </summary>
        public DataTable DocMag_GetByPkDB(string codditt, string tipork, int anno, string serie, int numero, int riga, out string msgErrore)
        {
            msgErrore = string.Empty;
            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return null;
            }

            return Lanveren.Model.DB.movmag.GetByPkDT(codditt, tipork, anno, serie, numero, riga,  aziendabusiness);
            
        } 

        #endregion metodi

        #region Inner Class
        /// <summary>
        /// Serializable list of ClsMovmag objects that also carries a row total for paging.
        /// </summary>
        [Serializable()]
        public class ClsMovmag_Collection : List<ClsMovmag>
        {
            /// <summary>
            /// Kept apart from Count: the list may hold a single page while this field holds the
            /// total the query could return, and neither value updates the other.
            /// </summary>
            private int _totaleRighePerPaginazione;
            public ClsMovmag_Collection()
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
