using System;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Campo che l'importazione legge dall'XML della fattura elettronica (tabella FE_Campi_Import):
    /// il percorso XPath, il tipo, la lunghezza e come estrarne una parte (separatore e indice, o
    /// "I"/"F" per prendere i caratteri iniziali/finali), e i campi alternativi (ID separati da virgola).
    /// </summary>
    public class Cls_FE_Campi_Import : Cls_Base
    {
        public int ID { get; set; }
        public string Descizione { get; set; }
        public string XPathNavigator { get; set; }
        public string TipoCampo { get; set; }
        public int LunghezzaCampo { get; set; }
        public string Separatore { get; set; }
        public int IndiceSeparatore { get; set; }
        public string ID_Alternativo { get; set; } = string.Empty;

        /// <summary>
        /// Il campo con l'ID dato, o null se non c'è.
        /// </summary>
        public static Cls_FE_Campi_Import GetByPk(int? id)
        {
            if (id == null)
                return null;
            SqlCommand cmd = new SqlCommand("SELECT * FROM FE_Campi_Import WHERE ID = @ID");
            cmd.Parameters.AddWithValue("@ID", id.Value);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt == null || dt.Rows.Count == 0)
                return null;
            return DaRiga(dt.Rows[0]);
        }

        /// <summary>
        /// Tutti i campi, in ordine di ID.
        /// </summary>
        public static Cls_FE_Campi_Import_Collection GetAllCollection()
        {
            return DaTabella(TnetSql.ExecuteReader(new SqlCommand("SELECT * FROM FE_Campi_Import ORDER BY ID")));
        }

        /// <summary>
        /// I campi che danno la serie della fattura, come collezione.
        /// </summary>
        public static Cls_FE_Campi_Import_Collection GetAllCollectionBySerie()
        {
            return DaTabella(GetAllBySerie());
        }

        private static Cls_FE_Campi_Import_Collection DaTabella(DataTable dt)
        {
            Cls_FE_Campi_Import_Collection lista = new Cls_FE_Campi_Import_Collection();
            if (dt != null)
                foreach (DataRow r in dt.Rows)
                    lista.Add(DaRiga(r));
            return lista;
        }

        private static Cls_FE_Campi_Import DaRiga(DataRow r)
        {
            return new Cls_FE_Campi_Import
            {
                ID = Convert.ToInt32(r["ID"]),
                Descizione = Testo(r, "Descizione"),
                XPathNavigator = Testo(r, "XPathNavigator"),
                TipoCampo = Testo(r, "TipoCampo"),
                LunghezzaCampo = Numero(r, "LunghezzaCampo"),
                Separatore = Testo(r, "Separatore"),
                IndiceSeparatore = Numero(r, "IndiceSeparatore"),
                ID_Alternativo = Testo(r, "ID_Alternativo") ?? string.Empty,
            };
        }

        /// <summary>
        /// I campi che danno la serie della fattura (quelli la cui descrizione nomina la serie).
        /// </summary>
        public static DataTable GetAllBySerie()
        {
            return GetAllByDescrizione("Serie");
        }

        /// <summary>
        /// I campi che danno il numero della fattura (quelli la cui descrizione nomina il numero).
        /// </summary>
        public static DataTable GetAllByNumero()
        {
            return GetAllByDescrizione("Numero");
        }

        private static DataTable GetAllByDescrizione(string parola)
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM FE_Campi_Import WHERE Descizione LIKE @Descrizione ORDER BY ID");
            cmd.Parameters.AddWithValue("@Descrizione", "%" + parola + "%");
            return TnetSql.ExecuteReader(cmd);
        }

        private static string Testo(DataRow r, string colonna)
        {
            return r.Table.Columns.Contains(colonna) && r[colonna] != DBNull.Value ? r[colonna].ToString().Trim() : null;
        }

        private static int Numero(DataRow r, string colonna)
        {
            return r.Table.Columns.Contains(colonna) && r[colonna] != DBNull.Value ? Convert.ToInt32(r[colonna]) : 0;
        }
    }

    public class Cls_FE_Campi_Import_Collection : System.Collections.Generic.List<Cls_FE_Campi_Import>
    {
    }
}
