/*
 * Looks up the lead recorded on one CRM activity in the company's business database, using the
 * firm code and activity number read from a barcode. Failure is reported through the bool result
 * and the msgErrore text, and lead is written only when a row is found.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Attività CRM del gestionale (tabella cract dell'azienda business della ditta).
    /// </summary>
    public class ClsAttivita : Cls_Base
    {
        public ClsAttivita() { }
        public ClsAttivita(object sender) : base(sender) { }

        /// <summary>Il lead (ca_codlead) dell'attività data; 0 se l'attività non ne ha.</summary>
        public bool Attivita_Lead(string codditt, int attivita, ref int lead, ref string msgErrore)
        {
            // Clearing the message first means a successful call never hands back text left over
            // from an earlier failed call that used the same variable.
            msgErrore = string.Empty;
            string aziendaBusiness = ClsFramework.AziendaBusiness;
            if (string.IsNullOrEmpty(aziendaBusiness))
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            SqlCommand cmd = new SqlCommand("SELECT ca_codlead FROM cract WHERE codditt = @codditt AND ca_codcrac = @attivita");
            cmd.Parameters.AddWithValue("@codditt", codditt);
            cmd.Parameters.AddWithValue("@attivita", attivita);
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, aziendaBusiness);
            if (dt == null || dt.Rows.Count == 0)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            // A NULL ca_codlead still counts as success and gives lead 0, so 0 is what the caller
            // sees both for an activity with no lead and for an activity whose lead column holds
            // zero.
            lead = dt.Rows[0][0] == DBNull.Value ? 0 : Convert.ToInt32(dt.Rows[0][0]);
            return true;
        }
    }
}
