/*
 * Sets up a query on FW_MessaggiLing: the constructor gives the inherited EntityQuery the base
 * SELECT texts and each column's SQL type. GetCollection then runs the built command through
 * FW_MessaggiLing.GetByDataReader.
 */
using System.Data.SqlClient;
using System.Data;
namespace Lanveren.Model.DB
{
     public partial class FW_MessaggiLing_Query : EntityQuery
	 {
        public FW_MessaggiLing_Query()
        {
            select = "SELECT * FROM FW_MessaggiLing";
            selectTop1 = "SELECT Top 1 * FROM FW_MessaggiLing";
            // These SQL types match the ones AddParameters uses for the same columns.
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("IdMessaggio", System.Data.SqlDbType.UniqueIdentifier);
            c.Add("CodLingua", System.Data.SqlDbType.SmallInt);
            c.Add("Testo", System.Data.SqlDbType.NVarChar);
            c.Add("TestoPers", System.Data.SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = c;
		}

        public FW_MessaggiLing_Collection GetCollection()
        {
            return FW_MessaggiLing.GetByDataReader(GetSqlCommand());
        }
	 }
}
