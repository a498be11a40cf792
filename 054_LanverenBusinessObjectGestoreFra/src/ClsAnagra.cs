using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Anagrafiche clienti/fornitori del gestionale (tabella anagra dell'azienda business della ditta).
    /// </summary>
    public class ClsAnagra : Cls_Base
    {
        /// <summary>
        /// I conti (an_conto) delle anagrafiche che hanno uno degli indirizzi email dati; lista vuota
        /// se la ditta non ha un'azienda business o se non c'è nessun indirizzo.
        /// </summary>
        public static List<string> GetAnagraficaByIndirizzoEmail(List<string> lstEmail)
        {
            List<string> conti = new List<string>();
            string CodAzienda = ClsFramework.AziendaBusiness;
            if (string.IsNullOrEmpty(CodAzienda) || lstEmail == null || lstEmail.Count == 0)
                return conti;

            SqlCommand cmd = new SqlCommand();
            List<string> parametri = new List<string>();
            for (int i = 0; i < lstEmail.Count; i++)
            {
                parametri.Add("@email" + i);
                cmd.Parameters.AddWithValue("@email" + i, (lstEmail[i] ?? "").Trim());
            }
            cmd.CommandText = "SELECT DISTINCT an_conto FROM anagra WHERE an_email IN (" + string.Join(", ", parametri) + ")";
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, CodAzienda);
            if (dt != null)
            {
                foreach (DataRow r in dt.Rows)
                {
                    if (r[0] != DBNull.Value)
                        conti.Add(r[0].ToString());
                }
            }
            return conti;
        }

        /// <summary>
        /// Il tipo dell'anagrafica (an_tipo: cliente, fornitore...) del conto dato, usato come tipo
        /// dell'oggetto del gestionale letto da barcode.
        /// </summary>
        public bool TipologiaOggettoAnagrafeClientiFornitori(string codditt, int conto, ref string tipoOggetto, ref string msgErrore)
        {
            string CodAzienda = ClsFramework.AziendaBusiness;
            if (string.IsNullOrEmpty(CodAzienda))
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            SqlCommand cmd = new SqlCommand("SELECT an_tipo FROM anagra WHERE codditt = @codditt AND an_conto = @conto");
            cmd.Parameters.AddWithValue("@codditt", codditt);
            cmd.Parameters.AddWithValue("@conto", conto);
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, CodAzienda);
            if (dt == null || dt.Rows.Count == 0 || dt.Rows[0][0] == DBNull.Value)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            tipoOggetto = dt.Rows[0][0].ToString();
            return true;
        }
    }
}
