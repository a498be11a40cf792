/*
 * Query builder for the HH_Clienti_GetDoc view. The constructor stores the plain and Top 1 SELECT
 * texts, each wrapping the view in a derived table that takes the view's own name as its alias,
 * and registers CodCliente as an Int column. Both collection methods pass the inherited command,
 * plain or paged, to HH_Clienti_GetDoc.GetByDataReader, which turns each row into an entity.
 */
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;


namespace Lanveren.Model.DB 
{
    /// <summary>
    /// ENTITà 'HH_Clienti_GetDoc'
    /// </summary>
    public class HH_Clienti_GetDoc_Query : EntityQuery
    {
        public HH_Clienti_GetDoc_Query():base()
        {

            //Tabella(i) da aggiornare
            select = "SELECT * FROM (SELECT * FROM HH_Clienti_GetDoc) AS HH_Clienti_GetDoc";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM HH_Clienti_GetDoc) AS HH_Clienti_GetDoc";

            //Aggiungi la sezione _SqlDbType di ogni campo della query
            EntityQuery_ColumnSqlDbType colSqlDbType = new EntityQuery_ColumnSqlDbType();
            colSqlDbType.Add(HH_Clienti_GetDoc.Columns.CodCliente, SqlDbType.Int);
            ColumnCollectionSqldbtype = colSqlDbType;
        }

        new public HH_Clienti_GetDoc_Collection GetCollection()
        {
            return HH_Clienti_GetDoc.GetByDataReader(this.GetSqlCommand());
        }

        public HH_Clienti_GetDoc_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return HH_Clienti_GetDoc.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

}
