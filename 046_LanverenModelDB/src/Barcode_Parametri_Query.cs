/*
 * Configures the inherited EntityQuery for Barcode_Parametri. The base SELECT texts wrap the table
 * in a derived table under its own name, and a map gives each column's SqlDbType, with both
 * decimal columns typed as Float as in Barcode_Parametri.AddParameters. GetCollection and
 * GetCollectionPaged pass the command built by the base class to
 * Barcode_Parametri.GetByDataReader. That method turns the rows into objects and, for paged
 * results, reads totaleRigheQuery from the first row into TotaleRighePerPaginazione.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns Barcode_Parametri objects.
	/// </summary>
	public class Barcode_Parametri_Query : EntityQuery
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public Barcode_Parametri_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM Barcode_Parametri) AS Barcode_Parametri";
            // The inner query here is limited to a single row of the table.
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_Parametri) AS Barcode_Parametri";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("id", SqlDbType.Int);
			columnCollectionSqldbtype.Add("PercentualeTolleranza", SqlDbType.Float);
			columnCollectionSqldbtype.Add("ProgressivoBarcodeGenerico", SqlDbType.Int);
			columnCollectionSqldbtype.Add("CodCategoriaArchiviazioneBarcodeGenerici", SqlDbType.Int);
			columnCollectionSqldbtype.Add("GestisciBarcodeSpecifici", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("GestisciBarcodeGenerici", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("UtilizzaSerieTreCaratteri", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NumeroMassimoPagine", SqlDbType.SmallInt);
			columnCollectionSqldbtype.Add("PercentualeTolleranzaPaginaBianca", SqlDbType.Float);
			columnCollectionSqldbtype.Add("NumeroBarcodePrevisti", SqlDbType.SmallInt);
			columnCollectionSqldbtype.Add("IntervalloScansione", SqlDbType.SmallInt);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		/// <summary>
		/// Returns a collection of Barcode_Parametri objects.
		/// </summary>
		/// <returns></returns>
		public Barcode_Parametri_Collection GetCollection()
		{
			return Barcode_Parametri.GetByDataReader(this.GetSqlCommand());
		}
        public Barcode_Parametri_Collection GetCollectionPaged(int ? numPagina, int dimPagina, string ordineGriglia)
        {
            return Barcode_Parametri.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
	}
}
