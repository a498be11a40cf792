/*
 * Sets up the ParametriWatermark query: it gives the EntityQuery base the SELECT text and the SQL
 * type of each column, then passes the command built by the base to
 * ParametriWatermark.GetByDataReader to get a typed collection.
 */
using System.Data;

namespace Lanveren.Model.DB
{
    #region " class ParametriWatermark_Query "
    public class ParametriWatermark_Query : EntityQuery
	{
        #region " Costruttore "
        public ParametriWatermark_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, and the select
            // takes every column, as GetByReaderRow needs.
            select = "SELECT * FROM (SELECT * FROM ParametriWatermark) AS ParametriWatermark";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ParametriWatermark) AS ParametriWatermark";
            // Names and types here match those in ParametriWatermark.AddParameters, one entry per
            // column.
            EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            ColumnCollectionSqldbtype.Add("CodCategoria", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Progressivo", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Utilizzo", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("Valore", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("NumCampo", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Lunghezza", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("FontWatermark", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("ArgbFontWatermark", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Pagina", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Pos_X", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("Pos_Y", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("FlTuttePagine", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("FlPrompt", SqlDbType.NVarChar);

            this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
        }
        #endregion" Costruttore "

        #region "GetCollection"
        public ParametriWatermark_Collection GetCollection()
        {
            return ParametriWatermark.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// The paging total in the result is filled only if the rows of the paged command carry a
        /// totaleRigheQuery column.
        /// </summary>
        public ParametriWatermark_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return ParametriWatermark.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion "GetCollection"

    }
}
#endregion" class ParametriWatermark_Query "
