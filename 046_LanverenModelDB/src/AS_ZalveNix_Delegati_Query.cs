using System;
using System.Data;
using System.Data.SqlClient;



namespace Lanveren.Model.DB
{
	/// <summary>
	///Class AS_ZalveNix_Delegati.
	///Class SELECT per la tabella AS_ZalveNix_Delegati.
	/// </summary>
	public class AS_ZalveNix_Delegati_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_Delegati_Query"></see>.
		/// </summary>
		public AS_ZalveNix_Delegati_Query()
		{
			// The select is wrapped in a derived table aliased with the table name, so conditions
			// and ordering added by the base query can refer to columns as
			// AS_ZalveNix_Delegati.Column.
			this.select = "SELECT * FROM (" +
				"SELECT * FROM AS_ZalveNix_Delegati" +
				") AS AS_ZalveNix_Delegati";
			
			this.selectTop1 = "SELECT * FROM (" +
				"SELECT Top 1 * FROM AS_ZalveNix_Delegati" +
				") AS AS_ZalveNix_Delegati";
			
			// Parameter types for filter values are looked up by column name here, so every column
			// the query may filter on must be listed with its database type.
			EntityQuery_ColumnSqlDbType element = new EntityQuery_ColumnSqlDbType();
			element.Add("Id", SqlDbType.Int); 
			element.Add("DescrSintetica", SqlDbType.NVarChar); 
			element.Add("CodFiscale", SqlDbType.NVarChar); 
			element.Add("TipoSoggetto", SqlDbType.NVarChar); 
			element.Add("Cognome", SqlDbType.NVarChar); 
			element.Add("Nome", SqlDbType.NVarChar); 
			element.Add("Sesso", SqlDbType.NVarChar); 
			element.Add("ComuneStatoNascita", SqlDbType.NVarChar); 
			element.Add("Provincia", SqlDbType.NVarChar); 
			element.Add("DataNascita", SqlDbType.DateTime); 
			element.Add("Denominazione", SqlDbType.NVarChar); 
			element.Add("DomFisc_ComuneStato", SqlDbType.NVarChar); 
			element.Add("DomFisc_Provincia", SqlDbType.NVarChar); 
			element.Add("DomFisc_FrazVia", SqlDbType.NVarChar); 
			element.Add("DomFisc_NumCivico", SqlDbType.NVarChar); 
			element.Add("DomFisc_Cap", SqlDbType.NVarChar); 
			element.Add("Delegato_RelevantDocument", SqlDbType.VarBinary); 
			element.Add("Delegato_Role", SqlDbType.NVarChar); 
			element.Add("DtInizioValDelegato", SqlDbType.DateTime); 
			element.Add("DtFineValDelegato", SqlDbType.DateTime); 
			this.ColumnCollectionSqldbtype = element;
		}
		
		/// <summary>
		/// GetCollection della query.
		/// </summary>		
		public AS_ZalveNix_Delegati_Collection GetCollection()
		{
			// The rows are materialised by AS_ZalveNix_Delegati.GetByDataReader, so the reader
			// columns must match what that method reads.
			return AS_ZalveNix_Delegati.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// GetCollectionPaged.
		/// </summary>
		public AS_ZalveNix_Delegati_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
            // A null numPagina is passed through unchanged, and how it is handled is left to
            // GetSqlCommandPaged.
            return AS_ZalveNix_Delegati.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}	
	}		
}
