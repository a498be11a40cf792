/*
 * Builds the SELECT for table AS_ZalveNix_DitteBFDitteImpronta on top of EntityQuery and records
 * the SQL type of each of its three columns. The command that the base class builds from this
 * state goes to AS_ZalveNix_DitteBFDitteImpronta.GetByDataReader, which turns the rows into a
 * typed collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	///Class AS_ZalveNix_DitteBFDitteImpronta.
	///Class SELECT per la tabella AS_ZalveNix_DitteBFDitteImpronta.
	/// </summary>
	public class AS_ZalveNix_DitteBFDitteImpronta_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_DitteBFDitteImpronta_Query"></see>.
		/// </summary>
		public AS_ZalveNix_DitteBFDitteImpronta_Query()
		{
			this.select = "SELECT * FROM (" +
				"SELECT * FROM AS_ZalveNix_DitteBFDitteImpronta" +
				") AS AS_ZalveNix_DitteBFDitteImpronta";
			
			// TOP 1 is applied inside the derived table, so this variant reads at most one row.
			this.selectTop1 = "SELECT * FROM (" +
				"SELECT Top 1 * FROM AS_ZalveNix_DitteBFDitteImpronta" +
				") AS AS_ZalveNix_DitteBFDitteImpronta";
			
			// All three columns are typed VarChar, and this map is the only type information the
			// query holds for them.
			EntityQuery_ColumnSqlDbType element = new EntityQuery_ColumnSqlDbType();
			element.Add("CodiceDittaBF", SqlDbType.VarChar); 
			element.Add("CodiceAnagrafeDittaImprInf", SqlDbType.VarChar); 
			element.Add("Predefinito", SqlDbType.VarChar); 
			this.ColumnCollectionSqldbtype = element;
		}
		
		/// <summary>
		/// GetCollection della query.
		/// </summary>		
		public AS_ZalveNix_DitteBFDitteImpronta_Collection GetCollection()
		{
			return AS_ZalveNix_DitteBFDitteImpronta.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// GetCollectionPaged.
		/// </summary>
		public AS_ZalveNix_DitteBFDitteImpronta_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
            // Paging arguments go straight to the base class, so page number, size and order are
            // handled there.
            return AS_ZalveNix_DitteBFDitteImpronta.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}	
	}		
}
