/*
 * Configures EntityQuery for FW_UtenteFunzioneAccessoRapido. It sets the base SELECT as an aliased
 * subquery, a TOP 1 variant and the SQL type of each of the four columns. It then feeds the
 * commands the base builds to FW_UtenteFunzioneAccessoRapido.GetByDataReader, whole or paged.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{             
	public class FW_UtenteFunzioneAccessoRapido_Query : EntityQuery
	{
		public FW_UtenteFunzioneAccessoRapido_Query()
		{
			select = "SELECT * FROM (SELECT * FROM FW_UtenteFunzioneAccessoRapido) AS FW_UtenteFunzioneAccessoRapido";
			// Unlike in FW_FunzioniAccessoRapido_Query, TOP 1 sits inside the subquery here, so it
			// takes one table row before the outer query sees it.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FW_UtenteFunzioneAccessoRapido) AS FW_UtenteFunzioneAccessoRapido";

			{EntityQuery_ColumnSqlDbType a = new EntityQuery_ColumnSqlDbType();	
				a.Add("CodiceDitta",SqlDbType.NVarChar);
				a.Add("Login",SqlDbType.NVarChar);
				a.Add("ID_FunzioneAccessoRapido",SqlDbType.Int);
				a.Add("Ordine",SqlDbType.Int);
				ColumnCollectionSqldbtype = a;}
				

		}
		public FW_UtenteFunzioneAccessoRapido_Collection GetCollection()
		{
			return FW_UtenteFunzioneAccessoRapido.GetByDataReader(GetSqlCommand());
		}
		public FW_UtenteFunzioneAccessoRapido_Collection GetCollectionPaged(int? numPagina,int dimPagina,string ordineGriglia)
		{
			return FW_UtenteFunzioneAccessoRapido.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
