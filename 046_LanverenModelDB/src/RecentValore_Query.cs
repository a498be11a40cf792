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
    public class RecentValore_Query : EntityQuery
    {        
        #region Construction
        /// <summary>
        /// The table query is wrapped under its own name as an alias, so added filters and sorting
        /// refer to this table's columns.
        /// </summary>
        public RecentValore_Query()
        {
            select = "SELECT * FROM (SELECT * FROM RecentValore) AS RecentValore";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RecentValore) AS RecentValore";
            // SQL types used for filter parameters; all NVarChar, matching AddParameters in
            // RecentValore.
            EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            columnCollectionSqldbtype.Add("Utente", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NomeOggettoPadre", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NomeOggetto", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Valore", SqlDbType.NVarChar);					
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
        }
        #endregion
        
        #region GetCollection
        ///<summary>
		///Esegue il comando sul database costruito in base ai campi 
		///passati alla classe e restituendo la lista dati richiesta.
		/// </summary>
        public RecentValore_Collection GetCollection() 
        { 
            return RecentValore.GetByDataReader(this.GetSqlCommand());
        } 
        #endregion
        
        #region GetCollectionPaged
        /// <summary>
        /// Crea una collection RecentValore_Collection con i soli dati della pagina richiesta.
        /// Tramite TotaleRighePerPaginazione viene restituito il numero totale di record di quella query.
        /// </summary>
        /// <param name="numPagina">Definisce il numero della pagina richiesta.</param>
        /// <param name="ordineGriglia">Stringa di Ordinamento stile Order By.</param>
        /// <param name="dimPagina">Rappresenta la dimensione richiesta per la pagina, ovvero il numero di righe/record per pagina.</param>
        /// <returns>Restituisce una RecentValore_Collection contenente solo i dati della pagina richiesta.</returns>
        public RecentValore_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // The total row count is set only if the paged SQL returns a totaleRigheQuery column.
            return RecentValore.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion
    }
}
#pragma warning restore 1591
