/*
 * Query builder for the MultiFile_ViewCampiTabBase view, shaped like the other entity queries. The
 * constructor stores the plain and Top 1 SELECT texts and records the SQL type of three integer
 * columns. The collection methods pass the inherited plain or paged command to
 * MultiFile_ViewCampiTabBase.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;


namespace Lanveren.Model.DB 
{
    /// <summary>
    /// ENTITà 'MultiFile_ViewCampiTabBase'
    /// </summary>
    public class MultiFile_ViewCampiTabBase_Query : EntityQuery
    {
        public MultiFile_ViewCampiTabBase_Query():base()
        {

            //Tabella(i) da aggiornare
            select = "SELECT * FROM (SELECT * FROM MultiFile_ViewCampiTabBase) AS MultiFile_ViewCampiTabBase";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM MultiFile_ViewCampiTabBase) AS MultiFile_ViewCampiTabBase";

            //Aggiungi la sezione _SqlDbType di ogni campo della query
            EntityQuery_ColumnSqlDbType colSqlDbType = new EntityQuery_ColumnSqlDbType();
            // These column names are literal strings, so renaming a view column means editing them
            // here.
            colSqlDbType.Add("CodiceCategoria", SqlDbType.Int);
            colSqlDbType.Add("CodiceTabBase", SqlDbType.Int);
            colSqlDbType.Add("CodCampo", SqlDbType.Int);
            ColumnCollectionSqldbtype = colSqlDbType;
        }

        /// <summary>
        /// new hides the inherited GetCollection, so this typed version runs only when it is called
        /// through a MultiFile_ViewCampiTabBase_Query reference.
        /// </summary>
        new public MultiFile_ViewCampiTabBase_Collection GetCollection()
        {
            return MultiFile_ViewCampiTabBase.GetByDataReader(this.GetSqlCommand());
        }

        public MultiFile_ViewCampiTabBase_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return MultiFile_ViewCampiTabBase.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

}
