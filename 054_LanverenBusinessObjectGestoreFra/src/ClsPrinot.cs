/*
 * Reads prima nota data for a company code, registration date and registration number through the
 * prinot and leads model classes, and reports each outcome as a bool plus an error message. Each
 * public method first reads ClsFramework.AziendaBusiness and stops with false when it is empty,
 * because that value is passed to every model query. The query result then goes back to the caller
 * through a ref or out parameter. GetLeadsPrimaNota is the one method that combines several
 * queries. It chooses between the lead of the customer or supplier on the linked document and the
 * leads stored against the entry itself.
 */
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// ClsPrinot declares no instance fields of its own, and every method reads the business
    /// company from ClsFramework at call time, so results follow whatever company the framework
    /// currently has selected.
    /// </summary>
    public class ClsPrinot : Cls_Base
    {
        #region Variabili Private
        private const string NomeClasse = "ClsPrinot";
        #endregion

        #region Costruttori

        public ClsPrinot() { }

        public ClsPrinot(object sender)
            : base(sender)
        {

        }
        #endregion

        /// <summary>
        /// Recupero la serie, registro e prima nota
        /// </summary>
        public bool SerieRegistroPrimaNota(string codditt, DateTime dataReg, int numReg, ref DataTable dtPrimaNota, ref string msgErrore)
        {
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            // The error text names ClsFramework.CodiceDitta, the framework's current company, not
            // the codditt argument, so the two can differ when a caller passes another company
            // code.
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // A null table is the only failure detected here; a non-null table with zero rows
            // still returns true, so callers must check Rows.Count themselves.
            dtPrimaNota = prinot.GetSerieRegistroPrimaNota(codditt, dataReg, numReg, aziendaBusiness);
            if ((Object.ReferenceEquals(null, dtPrimaNota)))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            // msgErrore is not cleared on success and still holds whatever the caller passed in,
            // so it should be read only after false is returned; the same holds for every method
            // of this class.
            return true;
        }

        /// <summary>
        /// Recupero il codice del conto e del codice destinazione
        /// </summary>
        public bool PrimaNota_GetClientiFornitori(string codditt, DateTime dataReg, int numReg, ref DataTable dtClientiFornitori, ref string msgErrore)
        {
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // Same contract as SerieRegistroPrimaNota: null from the model is a failure, while an
            // empty table counts as success.
            dtClientiFornitori = prinot.GetClientiFornitori(codditt, dataReg, numReg, aziendaBusiness);
            if ((Object.ReferenceEquals(null, dtClientiFornitori)))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Recupero la tipologia oggetto della prima nota
        /// </summary>
        public bool TipologiaOggettoPrimaNota(string codditt, DateTime dataReg, int numReg, ref string tipoOggetto, ref string msgErrore)
        {
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // Only the first row of the entry is read, so its causale alone decides the object
            // type for the whole entry.
            prinot primaRiga = prinot.PrinotGetPrimaRiga(codditt, dataReg, numReg, aziendaBusiness);
            if (Object.ReferenceEquals(null, primaRiga))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            // The causale is returned in its string form; for example a causale of 12 comes back
            // as "12".
            tipoOggetto = primaRiga.pn_causale.ToString();
            return true;
        }

        /// <summary>
        /// Recupero la struttura della prima nota in link diff
        /// </summary>
        public bool PrimaNota_GetStructTableLinkDiff(string codditt, DateTime dataReg, int numReg, ref DataTable dtStructTable, ref string msgErrore)
        {
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // The two struct-table methods share the same guards and differ only in the model
            // query they call; this one asks for the link-diff variant.
            dtStructTable = prinot.GetStructTablePrimaNotaLinkDiff(codditt, dataReg, numReg, aziendaBusiness);
            if ((Object.ReferenceEquals(null, dtStructTable)))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Recupero la struttura della prima nota
        /// </summary>
        public bool PrimaNota_GetStructTable(string codditt, DateTime dataReg, int numReg, ref DataTable dtStructTable, ref string msgErrore)
        {
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtStructTable = prinot.GetStructTablePrimaNota(codditt, dataReg, numReg, aziendaBusiness);
            if ((Object.ReferenceEquals(null, dtStructTable)))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Metodo per recuperare le lead relative alla prima nota. Se trovo il conto e il codice destinazione dal documento collegato
        /// leggo la riga principale della prima nota e, se il conto coincide, recupero la lead del cliente/fornitore;
        /// altrimenti carico le lead collegate direttamente alla prima nota
        /// </summary>
        public bool GetLeadsPrimaNota(string codditt, DateTime dataReg, int numReg, out List<int> ltLeads, ref string msgErrore)
        {
            // Assigned before any return because an out parameter must be set on every path; on
            // failure the caller gets an empty list, never null.
            ltLeads = new List<int>();

            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // Zero is only a starting value; both values are overwritten from the document head
            // before they are used.
            int conto = 0;
            int codDest = 0;
            var dtTesta = Lanveren.Model.DB.prinot.GetContoDestFromFattura(codditt, dataReg, numReg, aziendaBusiness);
            // A non-empty head result takes the customer/supplier route even when that route later
            // yields no lead; the direct lookup below runs only when the head query returns null
            // or no rows.
            if ((dtTesta != null) && (dtTesta.Rows.Count > 0))
            {
                // Only the first head row is used. A DBNull in tm_conto or tm_coddest makes
                // Convert.ToInt32 throw, and this method has no catch around it.
                conto = Convert.ToInt32(dtTesta.Rows[0]["tm_conto"]);
                codDest = Convert.ToInt32(dtTesta.Rows[0]["tm_coddest"]);

                prinot priNot = Lanveren.Model.DB.prinot.PrinotGetPrimaRiga(codditt, dataReg, numReg, aziendaBusiness);
                // The lead is taken only when the entry's main row posts to the same account as
                // the document head. Example: head tm_conto 1001 with first row NN_pn_conto 1001
                // adds one lead id; if the row holds 2002 instead, the list stays empty and the
                // method still returns true.
                if ((!object.ReferenceEquals(null, priNot)) && (priNot.NN_pn_conto == conto))
                {
                    ClsLeads _leads = new ClsLeads();
                    int id = 0;
                    // A failure inside ClsLeads leaves its message in msgErrore and returns false
                    // with an empty list; on success exactly one id is added.
                    if (!_leads.GetLeadsFromClieForn(codditt, conto, codDest, ref id, ref msgErrore))
                    {
                        return false;
                    }
                    ltLeads.Add(id);
                }
            }
            else
            {
                // Each row's le_codlead becomes one list entry in table order; a null table gives
                // an empty list and still returns true.
                var dtLeads = Lanveren.Model.DB.leads.GetLeadsFromPriNot(codditt, dataReg, numReg, aziendaBusiness);
                if (dtLeads != null)
                {
                    foreach (DataRow row in dtLeads.Rows)
                    {
                        ltLeads.Add(Convert.ToInt32(row["le_codlead"]));
                    }
                }
            }
            return true;
        }
        #region Collection
        /// <summary>
        /// Inner Class di ClsPrinot e' la collection di ClsPrinot
        /// </summary>
        [Serializable()]
        public class ClsPrinot_Collection : List<ClsPrinot>
        {
            #region Variabili Private
            private int _totaleRighePerPaginazione;
            #endregion

            #region Costruttori
            public ClsPrinot_Collection() { }

            #endregion

            #region Properties

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }
}
