/*
 * Maps the BUS_SalvataggioDoc table to an entity with one property per column. Each row ties a
 * document of a category (CodiceCategoria, ChiaveRecordCategoria) to the business record it was
 * filed from. Counts and single values are read through the inherited Scalare helper with named
 * parameters, and key lookups go through GetByChiavi on the single Id key. The Columns constants
 * repeat the property names as column names.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Link of a filed document to the business record it came from (fields are added per business object).
	/// </summary>
	public partial class BUS_SalvataggioDoc : EntityTabella<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
		protected override string NomeTabella { get { return "BUS_SalvataggioDoc"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }
		/// <summary>
		/// Id is declared both as the only primary key and as the identity column, the one the
		/// database numbers.
		/// </summary>
		protected override string ColonnaIdentity { get { return "Id"; } }

		public int? Id { get; set; }
		public string AziendaBusiness { get; set; }
		public int? ChiaveRecordCategoria { get; set; }
		public int? CodiceCategoria { get; set; }
		public string DaArchiviazioneAutomatica { get; set; }
		public string DaArchiviazioneConBarcode { get; set; }
		public string DaAssociazioneDifferita { get; set; }
		public string IdMsg { get; set; }
		public string alo_codalf { get; set; }
		public string alo_codart { get; set; }
		public string ar_codart { get; set; }
		public int? co_comme { get; set; }
		public string codditt { get; set; }
		public string em_idmsgest { get; set; }
		public string ie_id_sdi { get; set; }
		public string ie_nome_fattura { get; set; }
		public string or_buyer_customer_party_endpoint_id { get; set; }
		public string or_id { get; set; }
		public DateTime? or_issue_date { get; set; }
		public int? pn_numreg { get; set; }
		public string principale { get; set; }
		public short? td_anno { get; set; }
		public int? td_numord { get; set; }
		public string td_serie { get; set; }
		public string td_tipork { get; set; }
		public short? tm_anno { get; set; }
		public int? tm_numdoc { get; set; }
		public string tm_serie { get; set; }
		public string tm_tipork { get; set; }

		/// <summary>
		/// Column names as constants, each spelled exactly as its property and as the column.
		/// </summary>
		public struct Columns
		{
			public const string Id = "Id";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string DaArchiviazioneAutomatica = "DaArchiviazioneAutomatica";
			public const string DaArchiviazioneConBarcode = "DaArchiviazioneConBarcode";
			public const string DaAssociazioneDifferita = "DaAssociazioneDifferita";
			public const string IdMsg = "IdMsg";
			public const string alo_codalf = "alo_codalf";
			public const string alo_codart = "alo_codart";
			public const string ar_codart = "ar_codart";
			public const string co_comme = "co_comme";
			public const string codditt = "codditt";
			public const string em_idmsgest = "em_idmsgest";
			public const string ie_id_sdi = "ie_id_sdi";
			public const string ie_nome_fattura = "ie_nome_fattura";
			public const string or_buyer_customer_party_endpoint_id = "or_buyer_customer_party_endpoint_id";
			public const string or_id = "or_id";
			public const string or_issue_date = "or_issue_date";
			public const string pn_numreg = "pn_numreg";
			public const string principale = "principale";
			public const string td_anno = "td_anno";
			public const string td_numord = "td_numord";
			public const string td_serie = "td_serie";
			public const string td_tipork = "td_tipork";
			public const string tm_anno = "tm_anno";
			public const string tm_numdoc = "tm_numdoc";
			public const string tm_serie = "tm_serie";
			public const string tm_tipork = "tm_tipork";
		}

		public static BUS_SalvataggioDoc GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}

		/// <summary>True when the table has the column (the business object's key fields are columns).</summary>
		public static bool ControllaEsistenzaCampo(string campo)
		{
			// The search is on table name only, so a BUS_SalvataggioDoc table in any schema
			// counts. The column name is passed as a parameter, and the result is true when
			// COUNT(*) is above zero.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'BUS_SalvataggioDoc' AND COLUMN_NAME = @Campo", "@Campo", campo)) > 0;
		}

		public static int CountByEm_idmsgest(object em_idmsgest)
		{
			// Counts the rows whose em_idmsgest equals the argument; zero means no row carries
			// that value.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM BUS_SalvataggioDoc WHERE em_idmsgest = @Id", "@Id", em_idmsgest));
		}

		/// <summary>Document of the category filed from the invoice with the two external keys, invoice name
		/// and SDI id (0 when none).</summary>
		public static int GetDocumentoByFE(object chiaveEsterna1, object chiaveEsterna2, int idCategoria, ref string Errore)
		{
			try
			{
				// MIN picks the lowest category record when several rows match the category,
				// invoice name and SDI id. With no match MIN yields NULL, which the next line
				// turns into 0.
				object o = Scalare("SELECT MIN(ChiaveRecordCategoria) FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @Cat AND ie_nome_fattura = @K1 AND ie_id_sdi = @K2",
					"@Cat", idCategoria, "@K1", chiaveEsterna1, "@K2", chiaveEsterna2);
				// A database NULL arrives as DBNull.Value and a missing result as null, and both
				// give 0. So 0 always means no document was found for those keys.
				return o == null || o == DBNull.Value ? 0 : System.Convert.ToInt32(o);
			}
			catch (Exception ex)
			{
				// On any failure the message goes to Errore and the result is 0, the same as no
				// match, so callers must check Errore to tell them apart. A successful call leaves
				// Errore as it was.
				Errore = ex.Message;
				return 0;
			}
		}

		/// <summary>A document filed from a business record (a main link) may not be deleted.</summary>
		public static bool IsdocCancellabile(int idCategoria, int idDocumento)
		{
			// The document is deletable only when no row with principale = 'S' links it to this
			// category; rows with any other value or NULL don't block it. For example, two links,
			// one 'S' and one 'N', give a count of 1 and so false.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @Cat AND ChiaveRecordCategoria = @Doc AND principale = 'S'", "@Cat", idCategoria, "@Doc", idDocumento)) == 0;
		}
	}

	[Serializable]
	public class BUS_SalvataggioDoc_Collection : EntityTabella_Collection<BUS_SalvataggioDoc>
	{
	}

	public class BUS_SalvataggioDoc_Query : EntityTabella_Query<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
	}
}
