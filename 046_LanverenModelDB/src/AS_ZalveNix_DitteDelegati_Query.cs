/*
 * Builds the SELECT for table AS_ZalveNix_DitteDelegati on EntityQuery and passes the resulting
 * command to AS_ZalveNix_DitteDelegati.GetByDataReader. That method opens its own connection and
 * maps each row. GetByPk, GetByIdDelegato and GetByCodiceDittaAS add equality conditions to this
 * query before calling GetCollection.
 */
using System;
using System.Data;
using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	///Class AS_ZalveNix_DitteDelegati.
	///Class SELECT per la tabella AS_ZalveNix_DitteDelegati.
	/// </summary>
	public class AS_ZalveNix_DitteDelegati_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_DitteDelegati_Query"></see>.
		/// </summary>
		public AS_ZalveNix_DitteDelegati_Query()
		{
			// The alias on the outer query equals the table name, so qualified column references
			// keep working.
			this.select = "SELECT * FROM (" +
				"SELECT * FROM AS_ZalveNix_DitteDelegati" +
				") AS AS_ZalveNix_DitteDelegati";
			
			this.selectTop1 = "SELECT * FROM (" +
				"SELECT Top 1 * FROM AS_ZalveNix_DitteDelegati" +
				") AS AS_ZalveNix_DitteDelegati";
			
			// These types match the ones AddParameters gives the same columns.
			EntityQuery_ColumnSqlDbType element = new EntityQuery_ColumnSqlDbType();
			element.Add("CodiceAnagrafeDittaImprInf", SqlDbType.NVarChar); 
			element.Add("IdDelegato", SqlDbType.Int); 
			element.Add("DtInizioValDelegato", SqlDbType.DateTime); 
			element.Add("DtFineValDelegato", SqlDbType.DateTime); 
			this.ColumnCollectionSqldbtype = element;
		}
		
		/// <summary>
		/// GetCollection della query.
		/// </summary>		
		public AS_ZalveNix_DitteDelegati_Collection GetCollection()
		{
			return AS_ZalveNix_DitteDelegati.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// GetCollectionPaged.
		/// </summary>
		public AS_ZalveNix_DitteDelegati_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
            // GetByDataReader reads totaleRigheQuery from the first row into
            // TotaleRighePerPaginazione. If that column is missing or the result is empty, the
            // total stays 0.
            return AS_ZalveNix_DitteDelegati.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}	
	}		
}
