using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Classe di implementazione anonima delle query specifiche
	/// </summary>
	public class DecodificaMagicNumber_Query : EntityQuery
	{
		
		public DecodificaMagicNumber_Query()
		{
			// The base query is wrapped in a derived table aliased with the table's own name.
			// Conditions added by the query builder can then reference columns by that name.
			select = "SELECT * FROM (SELECT * FROM DecodificaMagicNumber) AS DecodificaMagicNumber";
			// The inner TOP 1 is applied before any outer condition, so it limits the raw table
			// rather than the filtered result.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DecodificaMagicNumber) AS DecodificaMagicNumber";
			// Maps each column name to the SqlDbType used when building filter parameters. Names
			// come from Columns so they stay aligned with the entity.
			EntityQuery_ColumnSqlDbType cols = new EntityQuery_ColumnSqlDbType();
			cols.Add(DecodificaMagicNumber.Columns.Id, System.Data.SqlDbType.Int); 			
			cols.Add(DecodificaMagicNumber.Columns.Tipo, System.Data.SqlDbType.NVarChar); 			
			cols.Add(DecodificaMagicNumber.Columns.MagicNumberHex, System.Data.SqlDbType.NVarChar); 			
			cols.Add(DecodificaMagicNumber.Columns.MagicNumberIso, System.Data.SqlDbType.NVarChar); 			
			cols.Add(DecodificaMagicNumber.Columns.lunghezza, System.Data.SqlDbType.Int); 			
			cols.Add(DecodificaMagicNumber.Columns.Sistema, System.Data.SqlDbType.NVarChar); 			
			this.ColumnCollectionSqldbtype = cols;
		}
				
		/// <summary>
        /// Recupera la collection
        /// </summary>
        /// <returns>ritorna  DecodificaMagicNumber_Collection</returns>
		public DecodificaMagicNumber_Collection GetCollection() 
		{ 
			return DecodificaMagicNumber.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
        /// Recupera la collection
        /// </summary>
		/// <param name="numPagina">Numero di pagina</param>
		/// <param name="dimPagina">Dimensione della pagina</param>
		/// <param name="ordineGriglia">Campi da ordinare per la griglia</param>
        /// <returns>ritorna  DecodificaMagicNumber_Collection</returns>
		public DecodificaMagicNumber_Collection GetCollectionPaged(int? numPagina, int dimPagina,string ordineGriglia) 
		{ 
			// The command runs through GetByDataReader, which reads totaleRigheQuery from the
			// first row into TotaleRighePerPaginazione.
			return DecodificaMagicNumber.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
	}
}
