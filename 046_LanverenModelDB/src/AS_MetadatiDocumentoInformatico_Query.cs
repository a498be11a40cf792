/*
 * Builds queries on AS_MetadatiDocumentoInformatico through the EntityQuery base. The constructor
 * sets the wrapped SELECT texts and the SqlDbType of each of the seven columns. Both getters pass
 * the command the base class builds to AS_MetadatiDocumentoInformatico.GetByDataReader. GetByPk
 * and the name lookup in the entity class use this path with an equality condition.
 */
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
	/// <summary>
    /// Classe per utilizzo query della tabella   AS_MetadatiDocumentoInformatico
    /// </summary>
	public class AS_MetadatiDocumentoInformatico_Query : EntityQuery {

		public AS_MetadatiDocumentoInformatico_Query() {
			select = "SELECT * FROM (SELECT * FROM AS_MetadatiDocumentoInformatico) AS AS_MetadatiDocumentoInformatico";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_MetadatiDocumentoInformatico) AS AS_MetadatiDocumentoInformatico";
			EntityQuery_ColumnSqlDbType ColumnsType = new EntityQuery_ColumnSqlDbType();
			ColumnsType.Add("idMetadatoDocumentoInformatico",SqlDbType.Int);
			ColumnsType.Add("MetadatoDocumentoInformatico",SqlDbType.NVarChar);
			ColumnsType.Add("Tipo",SqlDbType.NVarChar);
			ColumnsType.Add("Obbligatorio",SqlDbType.NVarChar);
			ColumnsType.Add("ObbligatorietaDipendente",SqlDbType.NVarChar);
			ColumnsType.Add("idCampoObbligatorieta",SqlDbType.Int);
			ColumnsType.Add("Univoco",SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = ColumnsType;
		}

	    public AS_MetadatiDocumentoInformatico_Collection GetCollection() {
			return AS_MetadatiDocumentoInformatico.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// Paging arguments go to the base class unchanged; when the paged command returns
		/// totaleRigheQuery, the total row count lands in the collection's
		/// TotaleRighePerPaginazione.
		/// </summary>
		public AS_MetadatiDocumentoInformatico_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {
			return AS_MetadatiDocumentoInformatico.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));			
		}			
	}
}
