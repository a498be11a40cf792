/*
 * Builds filtered and paged reads of NSO_Cartelle. The constructor sets the base SELECT text and a
 * map from column names to SQL types in the inherited EntityQuery. Callers then add conditions, as
 * GetByPk does with AddWhereUguale, and GetCollection or GetCollectionPaged pass the resulting
 * SqlCommand to NSO_Cartelle.GetByDataReader to map rows.
 */
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    #region "Generic Query"
    public class NSO_Cartelle_Query : EntityQuery
    { 
        public NSO_Cartelle_Query()
        {
            this.select = "SELECT * FROM (SELECT * FROM NSO_Cartelle) AS NSO_Cartelle";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM NSO_Cartelle) AS NSO_Cartelle";
            // The types match those that NSO_Cartelle.AddParameters gives the same columns,
            // including Bit for IsImpersonate.
            EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            ColumnCollectionSqldbtype.Add("idNsoCartella", SqlDbType.Int);
            ColumnCollectionSqldbtype.Add("DittaZalveNix", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("DescrizionePathCartella", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("PathCartella_In", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("PathCartella_Out", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("PathCartella_Out_Err", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("PathCartella_Log", SqlDbType.NVarChar);
            ColumnCollectionSqldbtype.Add("IsImpersonate", SqlDbType.Bit);
            this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
        } 
        
        /// <summary>
        /// Metodo per lanciare la Sql
        /// </summary>
        public NSO_Cartelle_Collection GetCollection()
        {
            return NSO_Cartelle.GetByDataReader(this.GetSqlCommand()); 
        }  
        
        /// <summary>
        /// Metodo per ottenere la collection impaginata
        /// </summary>
        public NSO_Cartelle_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // The page total reaches TotaleRighePerPaginazione only if the paged SQL returns an
            // int column named totaleRigheQuery; otherwise it stays 0.
            return NSO_Cartelle.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }  
    } 
    #endregion
}
