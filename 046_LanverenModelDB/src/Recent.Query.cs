/*
 * Builds queries on the Recent table: the constructor sets the base class's select texts and the
 * SQL types of the Utente, Codice and Valore columns, and both methods pass a base-class command
 * to Recent.GetByDataReader, which returns a Recent_Collection.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Classe con la query di RECENT
    /// </summary>
    public class Recent_Query : EntityQuery
    {
        #region Costruttore

        /// <summary>
        /// Costruttore
        /// </summary>
        public Recent_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM Recent) AS Recent";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Recent) AS Recent";

            // The column type map is filled completely before it is assigned to the inherited
            // property.
            EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtypeTemp = new EntityQuery_ColumnSqlDbType();


            ColumnCollectionSqldbtypeTemp.Add("Utente", SqlDbType.VarChar);
ColumnCollectionSqldbtypeTemp.Add("Codice", SqlDbType.VarChar);
ColumnCollectionSqldbtypeTemp.Add("Valore", SqlDbType.VarChar);

            this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtypeTemp;
        }

        #endregion

        #region Metodi

        public Recent_Collection GetCollection()
        {
            return Recent.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Page number, page size and grid ordering are passed unchanged to GetSqlCommandPaged.
        /// </summary>
        public Recent_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return Recent.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion
    }
}
