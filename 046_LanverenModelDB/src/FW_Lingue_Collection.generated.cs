/*
 * Query builder for FW_Lingue: the constructor sets the plain and Top 1 SELECT texts and maps each
 * column name from FW_Lingue.Columns to its SqlDbType, and GetCollection runs the inherited
 * GetSqlCommand through FW_Lingue.GetByDataReader.
 */
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
	public class LANBERIA_fw_Lingue_Query : EntityQuery
	{

		public LANBERIA_fw_Lingue_Query()
		{
			select = "SELECT * FROM FW_Lingue";
			selectTop1 = "SELECT Top 1 * FROM FW_Lingue";
			var tbk = new EntityQuery_ColumnSqlDbType();
			tbk.Add( FW_Lingue.Columns.CodLingua, SqlDbType.SmallInt );
			tbk.Add( FW_Lingue.Columns.Descrizione, SqlDbType.NVarChar );
			tbk.Add( FW_Lingue.Columns.Sigla, SqlDbType.NVarChar );
			tbk.Add( FW_Lingue.Columns.FlItaliano, SqlDbType.Bit );
			tbk.Add( FW_Lingue.Columns.Ordine, SqlDbType.SmallInt );
			this.ColumnCollectionSqldbtype = tbk;
		}

		public FW_Lingue_Collection GetCollection()
		{
			return FW_Lingue.GetByDataReader( GetSqlCommand() );
		}

	}
}
