/*
 * Queries the T_Tmp_Multifile table and returns its rows as a T_Tmp_Multifile_Collection. The
 * constructor sets the SQL text and column types that EntityQuery uses, and both getters pass a
 * command built by the base class to T_Tmp_Multifile.GetByDataReader.
 */
#pragma warning disable 1591

namespace Lanveren.Model.DB
{
	public  class T_Tmp_Multifile_Query : EntityQuery
	{
        public T_Tmp_Multifile_Query()
            : base()
        {
            select = "SELECT * FROM (SELECT * FROM T_Tmp_Multifile) AS T_Tmp_Multifile";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM T_Tmp_Multifile) AS T_Tmp_Multifile";
            // ValoreDecimale is mapped to Float, SQL Server's floating-point type, not Decimal.
            EntityQuery_ColumnSqlDbType columns = new EntityQuery_ColumnSqlDbType();
            columns.Add("Id_Key_Tmp", System.Data.SqlDbType.UniqueIdentifier);
            columns.Add("Utente", System.Data.SqlDbType.NVarChar);
            columns.Add("ValoreNumerico", System.Data.SqlDbType.Int);
            columns.Add("ValoreStringa", System.Data.SqlDbType.NVarChar);
            columns.Add("ValoreDecimale", System.Data.SqlDbType.Float);
            columns.Add("ValoreData", System.Data.SqlDbType.DateTime);
            ColumnCollectionSqldbtype = columns;
        }

		public T_Tmp_Multifile_Collection GetCollection()
		{
			return T_Tmp_Multifile.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// numPagina may be null; the base class's GetSqlCommandPaged builds the paging and
		/// ordering.
		/// </summary>
		public T_Tmp_Multifile_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return T_Tmp_Multifile.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
#pragma warning restore 1591
