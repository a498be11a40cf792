/*
 * Builds queries over DIFF_Link_CampiOggetto_CampiCategoria. The constructor fills the inherited
 * select texts and a column-to-SqlDbType map on EntityQuery. The two Get methods hand the command
 * the base builds to DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader to get entities, so
 * they depend on the state the constructor sets.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns DIFF_Link_CampiOggetto_CampiCategoria objects.
	/// </summary>
	public class DIFF_Link_CampiOggetto_CampiCategoria_Query : EntityQuery
	{
		public DIFF_Link_CampiOggetto_CampiCategoria_Query()
		{
			// The table sits inside a derived table aliased with its own name, so conditions and
			// ordering written against the table name still resolve on the outer query.
			this.select = "SELECT * FROM (SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria) AS DIFF_Link_CampiOggetto_CampiCategoria";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DIFF_Link_CampiOggetto_CampiCategoria) AS DIFF_Link_CampiOggetto_CampiCategoria";
			// Each name here matches a Columns constant one for one. CodCategoria and
			// CodiceCampoBed are the only Int columns; all the others are NVarChar.
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			columnCollectionSqldbtype.Add("AziendaBusiness", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodOggetto", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("TipologiaOggetto", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodCategoria", SqlDbType.Int);
			columnCollectionSqldbtype.Add("NomeCampoBus", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CodiceCampoBed", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Serie", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("Registro", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodOggetto = "CodOggetto";
			public const string TipologiaOggetto = "TipologiaOggetto";
			public const string CodCategoria = "CodCategoria";
			public const string NomeCampoBus = "NomeCampoBus";
			public const string CodiceCampoBed = "CodiceCampoBed";
			public const string Serie = "Serie";
			public const string Registro = "Registro";
		}

		public DIFF_Link_CampiOggetto_CampiCategoria_Collection GetCollection()
		{
			return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Page number, page size and grid ordering go straight to the inherited
		/// GetSqlCommandPaged, and numPagina may be null.
		/// </summary>
		public DIFF_Link_CampiOggetto_CampiCategoria_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
