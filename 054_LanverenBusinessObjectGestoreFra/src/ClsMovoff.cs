/*
 * Looks up offer data through Lanveren.Model.DB.movoff queries, keyed by company code, document
 * type, year, series, number and version. Every method reads the business company from
 * ClsFramework first and stops with a message when it is empty. Otherwise it adds that value to
 * the key and hands back the query result. The two string lookups return their value directly and
 * take the message by ref, and the existence check returns only a bool. The table lookups return a
 * bool, with the table and the message as out parameters.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data;
using System.Data.OleDb;
using Lanveren.BusinessObject.Utilities;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsMovoff : Cls_Base
    {
        #region Costanti di Classe
        private const string NomeClasse = "ClsMovoff";
        #endregion Costanti di Classe

        #region Campi

        #endregion Campi

        #region Proprietà


        #endregion Proprietà


        #region Costruttore

        public ClsMovoff() { }
        public ClsMovoff(object sender)
            : base(sender)
        {
        }
        #endregion Costruttore

        #region metodi

        /// <summary>
        /// restituisce il codice cliente relativo alla testata dell'offerta
        /// il valore -1 è un errore
        /// </summary>
        public string GetClienteByOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {


            // msgErrore is ref and is not cleared here, so a message the caller already holds
            // survives a successful call; it is set only when the business company is empty.
            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                // The empty string is the only failure value this method produces itself; any
                // other result comes straight from GetClienteByOfferta.
                return "";
            }

            return Lanveren.Model.DB.movoff.GetClienteByOfferta(codditt, tipork, anno, serie, numero, versione, aziendabusiness);
        }
        /// <summary>
        /// restituisce la lead relativa alla testata dell'offerta
        /// il valore -1 è un errore
        /// </summary>
        public string GetLeadByOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {


            // Same flow as GetClienteByOfferta, reading the lead instead of the customer;
            // msgErrore is again left untouched on success.
            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return "";
            }

            return Lanveren.Model.DB.movoff.GetLeadByOfferta(codditt, tipork, anno, serie, numero, versione, aziendabusiness);
        }
        /// <summary>
        /// metodo che controlla l'esistenza dell'offerta
        /// </summary>
        public bool chekEsistenzaOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {
            // The table is used only to count rows and is dropped on return.
            DataTable dt = new DataTable();
            msgErrore = string.Empty;



            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // A null result and a table with zero rows both mean the offer is missing and give the
            // same message, so true needs at least one row.
            dt = Lanveren.Model.DB.movoff.GetOfferta(codditt, tipork, anno, serie, numero, versione, aziendabusiness);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            if (dt.Rows.Count == 0)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }

            return true;
        }
        /// <summary>
        /// restituisce la lista degli articoli trovati nelle offerte una volta eliminati i duplicati (distinct)
        /// </summary>
        public bool Offerte_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, int versione, out DataTable dtArticoli, out string msgErrore)
        {
            // Version is part of the key, so each version of an offer has its own article list. On
            // a null query result dtArticoli is null on return, while an empty table counts as
            // success.
            dtArticoli = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtArticoli = Lanveren.Model.DB.movoff.GetDistinctArticoli(codditt, tipork, anno, serie, numero, versione, aziendabusiness);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// restituisce le righe di una determinata offerta
        /// </summary>
        public bool Offerta_Righe(string codditt, string tipork, int anno, string serie, int numero, int versione, out DataTable dtRighe, out string msgErrore)
        {
            // Same rules as the article list: a null table means false, and an empty table means
            // true with zero rows.
            dtRighe = new DataTable();
            msgErrore = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dtRighe = Lanveren.Model.DB.movoff.GetRighe(codditt, tipork, anno, serie, numero, versione, aziendabusiness);
            if (dtRighe == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        #endregion metodi

        #region Inner Class
        /// <summary>
        /// Serializable list of ClsMovoff objects with a separate paging total.
        /// </summary>
        [Serializable()]
        public class ClsMovoff_Collection : List<ClsMovoff>
        {
            /// <summary>
            /// Not tied to Count: a page of results can sit in the list while this holds the
            /// unpaged total, and each is set on its own.
            /// </summary>
            private int _totaleRighePerPaginazione;
            public ClsMovoff_Collection()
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
