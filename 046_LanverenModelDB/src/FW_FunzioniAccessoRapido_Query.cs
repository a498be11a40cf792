/*
 * Describes how to read the FW_FunzioniAccessoRapido table for the EntityQuery base. It sets the
 * base SELECT text as an aliased subquery, a TOP 1 variant, and the SQL type of each column. It
 * then passes the commands the base builds to FW_FunzioniAccessoRapido.GetByDataReader, which
 * turns them into a collection, either whole or one page at a time.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{             
	/// <summary>
	/// Summary description for FW_FunzioniAccessoRapido_Query.
	/// </summary>
	public class FW_FunzioniAccessoRapido_Query : EntityQuery
	{
		public FW_FunzioniAccessoRapido_Query()
		{
			select = "SELECT * FROM (SELECT * FROM FW_FunzioniAccessoRapido) AS FW_FunzioniAccessoRapido";
			// Here TOP 1 is written in the outer query, around the aliased subquery, not inside
			// it.
			selectTop1 = "SELECT Top 1 * FROM (SELECT * FROM FW_FunzioniAccessoRapido) AS FW_FunzioniAccessoRapido";

			{EntityQuery_ColumnSqlDbType a = new EntityQuery_ColumnSqlDbType();	
				a.Add("ID_FunzioneAccessoRapido",SqlDbType.Int);
				a.Add("CodiceAccessoRapido",SqlDbType.NVarChar);
				a.Add("TestoAccessoRapido",SqlDbType.NVarChar);
				a.Add("FunzioneAccessoRapido",SqlDbType.NVarChar);
				a.Add("IdMessaggio",SqlDbType.UniqueIdentifier);
				a.Add("VisualizzaDefault",SqlDbType.NVarChar);
				a.Add("NomeRisorsaImg",SqlDbType.NVarChar);
				a.Add("NomeMenu",SqlDbType.NVarChar);
				// The map is filled in a local and assigned once, so the inherited property
				// receives the complete column list in one step.
				ColumnCollectionSqldbtype = a;}
				
				
		}
		public FW_FunzioniAccessoRapido_Collection GetCollection()
		{
			return FW_FunzioniAccessoRapido.GetByDataReader(GetSqlCommand());
		}

		public FW_FunzioniAccessoRapido_Collection GetCollectionPaged(int? numPagina,int dimPagina,string ordineGriglia)
		{
			return FW_FunzioniAccessoRapido.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
