/*
 * Sets up a query over the TestataProspettiva table. The constructor stores a SELECT for all rows
 * and one for the first row, each wrapped as a derived table named TestataProspettiva. It then
 * records the SQL type of every column: identifiers, counters and settings for protocol, validity,
 * encryption, notification and watermark. GetCollection and GetCollectionPaged pass the base
 * class's command, plain or paged, to TestataProspettiva.GetByDataReader.
 */
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a query that returns TestataProspettiva objects.
	/// </summary>
	public class TestataProspettiva_Query : EntityQuery
	{
		public TestataProspettiva_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM TestataProspettiva) AS TestataProspettiva";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM TestataProspettiva) AS TestataProspettiva";
			EntityQuery_ColumnSqlDbType columnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
			// Codice, CartellaCorrente, ProgressivoFile, NumeroMesiValiditaDocumenti,
			// NotificheUtenti and ArgbFontWatermark are integers. The other flag and text columns
			// are strings, except the two Bit columns below.
			columnCollectionSqldbtype.Add("Codice", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("CartellaCorrente", SqlDbType.Int);
			columnCollectionSqldbtype.Add("ProgressivoFile", SqlDbType.Int);
			columnCollectionSqldbtype.Add("Versioning", SqlDbType.NVarChar);
			// TipoProtocollo and SerieProtocollo are text columns, the same kind of value as the
			// Tipo and Serie of a Protocollo row.
			columnCollectionSqldbtype.Add("TipoProtocollo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("SerieProtocollo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("AmmettiCambioProtocollo", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NumeroMesiValiditaDocumenti", SqlDbType.Int);
			columnCollectionSqldbtype.Add("DocumentiCriptati", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("NotificheUtenti", SqlDbType.Int);
			// AbilitaWatermark and FlWatermarkPaginaEmptyPdf are the only columns typed Bit. The
			// other yes/no style columns, such as Versioning and DocumentiCriptati, are NVarChar.
			columnCollectionSqldbtype.Add("AbilitaWatermark", SqlDbType.Bit);
			columnCollectionSqldbtype.Add("TestoWatermark", SqlDbType.NVarChar);
			columnCollectionSqldbtype.Add("FontWatermark", SqlDbType.NVarChar);
			// The font colour is stored as a single integer ARGB value, not as text.
			columnCollectionSqldbtype.Add("ArgbFontWatermark", SqlDbType.Int);
			columnCollectionSqldbtype.Add("FlWatermarkPaginaEmptyPdf", SqlDbType.Bit);
			this.ColumnCollectionSqldbtype = columnCollectionSqldbtype;
		}

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string CartellaCorrente = "CartellaCorrente";
			public const string ProgressivoFile = "ProgressivoFile";
			public const string Versioning = "Versioning";
			public const string TipoProtocollo = "TipoProtocollo";
			public const string SerieProtocollo = "SerieProtocollo";
			public const string AmmettiCambioProtocollo = "AmmettiCambioProtocollo";
			public const string NumeroMesiValiditaDocumenti = "NumeroMesiValiditaDocumenti";
			public const string DocumentiCriptati = "DocumentiCriptati";
			public const string NotificheUtenti = "NotificheUtenti";
			public const string AbilitaWatermark = "AbilitaWatermark";
			public const string TestoWatermark = "TestoWatermark";
			public const string FontWatermark = "FontWatermark";
			public const string ArgbFontWatermark = "ArgbFontWatermark";
			public const string FlWatermarkPaginaEmptyPdf = "FlWatermarkPaginaEmptyPdf";
		}

		/// <summary>
		/// Runs the unpaged command that the base class builds from the select text and column
		/// types set in the constructor.
		/// </summary>
		public TestataProspettiva_Collection GetCollection()
		{
			return TestataProspettiva.GetByDataReader(this.GetSqlCommand());
		}

		/// <summary>
		/// Arguments go unchanged to GetSqlCommandPaged, and the reader is turned into a collection
		/// the same way as in GetCollection.
		/// </summary>
		public TestataProspettiva_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return TestataProspettiva.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
