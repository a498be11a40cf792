#pragma warning disable 1591
namespace Lanveren.Model.DB
{
    #region Usings
    using System.Data;
    using System.Data.SqlClient;
    #endregion

	/// <summary>
	///  Query Builder. It contains methods to easily manage a query.
	/// </summary>
    public class RecentLayout_Query : EntityQuery
    {        
        #region Construction
        /// <summary>
        /// The inner SELECT is wrapped in an alias named after the table, so filters and sorting
        /// added by the base query apply to column names from this table.
        /// </summary>
        public RecentLayout_Query()
        {
            select = "SELECT * FROM (SELECT * FROM RecentLayout) AS RecentLayout";
            selectTop1 = "SELECT Top 1 * FROM (SELECT * FROM RecentLayout) AS RecentLayout";
            // Declares the SQL type of each column used in filters; it must match AddParameters in
            // RecentLayout, which sends Utente and Ditta as VarChar.
            EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            columnCollectionSqldbtype.Add("Utente", SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Ditta", SqlDbType.VarChar);
			columnCollectionSqldbtype.Add("Identificatico", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("LayoutStr", SqlDbType.NVarChar);					
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
        }
        #endregion
        
        #region GetCollection
        ///<summary>
		///Esegue il comando sul database costruito in base ai campi 
		///passati alla classe e restituendo la lista dati richiesta.
		/// </summary>
        public RecentLayout_Collection GetCollection() 
        { 
            return RecentLayout.GetByDataReader(this.GetSqlCommand());
        } 
        #endregion
        
        #region GetCollectionPaged
        /// <summary>
        /// Crea una collection RecentLayout_Collection con i soli dati della pagina richiesta.
        /// </summary>
        /// <param name="numPagina">Definisce il numero della pagina richiesta.</param>
        /// <param name="ordineGriglia">Stringa di Ordinamento stile Order By.</param>
        /// <param name="dimPagina">Rappresenta la dimensione richiesta per la pagina, ovvero il numero di righe/record per pagina.</param>
        /// <returns>Restituisce una RecentLayout_Collection contenente solo i dati della pagina richiesta.</returns>
        public RecentLayout_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Sends the paged command through the same reader as GetCollection; RecentLayout's
            // reader sets the total row count to zero, so a pager gets no total from it.
            return RecentLayout.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
    }
}
#pragma warning restore 1591
