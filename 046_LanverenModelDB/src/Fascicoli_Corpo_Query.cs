/*
 * Defines the query for Fascicoli_Corpo rows. It sets the base selects and the SQL types of its
 * five columns, then loads results into a Fascicoli_Corpo_Collection through commands built by the
 * base query.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    public class Fascicoli_Corpo_Query : EntityQuery
    {
        public Fascicoli_Corpo_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM Fascicoli_Corpo) AS Fascicoli_Corpo";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Fascicoli_Corpo) AS Fascicoli_Corpo";

            // Column names with their SqlDbType, stored in ColumnCollectionSqldbtype on the base
            // query.
            EntityQuery_ColumnSqlDbType t = new EntityQuery_ColumnSqlDbType();
            t.Add("CodFascicolo", SqlDbType.Int);
            t.Add("CodiceDitta", SqlDbType.VarChar);
            t.Add("CodProspettiva", SqlDbType.Int);
            t.Add("ChiaveProspettiva", SqlDbType.Int);
            t.Add("DaFascicolazioneAutomatica", SqlDbType.VarChar);

            ColumnCollectionSqldbtype = t;
        }

        public Fascicoli_Corpo_Collection GetCollection()
        {
            return Fascicoli_Corpo.GetByDataReader(GetSqlCommand());
        }

        public Fascicoli_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Same as GetCollection, but the command is built for one page of dimPagina rows in
            // the given grid order.
            return Fascicoli_Corpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
