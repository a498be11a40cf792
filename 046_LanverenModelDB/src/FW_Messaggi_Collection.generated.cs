/*
 * Query builder for FW_Messaggi: the constructor sets the plain and Top 1 SELECT texts and maps
 * the eight column names from FW_Messaggi.Columns to their SqlDbType, such as UniqueIdentifier for
 * IdMessaggio, and GetCollection runs the inherited GetSqlCommand through
 * FW_Messaggi.GetByDataReader.
 */
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
	public class FW_Messaggi_Query : EntityQuery
	{

		public FW_Messaggi_Query()
		{
			select = "SELECT * FROM FW_Messaggi";
			selectTop1 = "SELECT Top 1 * FROM FW_Messaggi";
			var tbk = new EntityQuery_ColumnSqlDbType();
			tbk.Add( FW_Messaggi.Columns.IdMessaggio, SqlDbType.UniqueIdentifier );
			tbk.Add( FW_Messaggi.Columns.Livello1, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.Livello2, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.Livello3, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.Tipo, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.NomeProp, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.Testo, SqlDbType.NVarChar );
			tbk.Add( FW_Messaggi.Columns.IdProgr, SqlDbType.Int );
			this.ColumnCollectionSqldbtype = tbk;
		}

		public FW_Messaggi_Collection GetCollection()
		{
			return FW_Messaggi.GetByDataReader( GetSqlCommand() );
		}

	}
}
