/*
 * Builds filtered or paged queries on the Metadato table and turns their results into a
 * Metadato_Collection through Metadato.GetByDataReader. The constructor sets the select text and a
 * map from each column name to its SQL type. Metadato.GetByPk uses this class by adding a Nome
 * filter and then calling GetCollection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace Lanveren.Model.DB
{
	public class Metadato_Query : EntityQuery
	{        
        #region Constructors
	    public Metadato_Query(): base()
	    {
		   select = "SELECT * FROM (SELECT * FROM Metadato) AS Metadato";
		   selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Metadato) AS Metadato";

			// Uses the same types as Metadato.AddParameters: NVarChar for text columns, Int for
			// Lunghezza.
			EntityQuery_ColumnSqlDbType myColumn = new EntityQuery_ColumnSqlDbType();
			myColumn.Add(Metadato.Columns.Nome,SqlDbType.NVarChar);
			myColumn.Add(Metadato.Columns.Tipo,SqlDbType.NVarChar);
			myColumn.Add(Metadato.Columns.Descrizione,SqlDbType.NVarChar);
			myColumn.Add(Metadato.Columns.Lunghezza,SqlDbType.Int);
			myColumn.Add(Metadato.Columns.fInDocumentiVisione,SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = myColumn;
		}
        #endregion
        
        #region Public Methods
        /// <summary>
		/// Metodo che esegue la query per la collezione Metadato.
		/// </summary>
		/// <returns></returns>
		public Metadato_Collection GetCollection()
		{
			return Metadato.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// Metodo che esegue la query per la collezione Metadato con paginazione.
		/// </summary>
		/// <returns></returns>
		public Metadato_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			return Metadato.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
		}
        #endregion
     
	}
}
