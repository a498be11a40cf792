/*
 * Maps DocumentiVisione rows, each an assignment of a document of a category from one login to
 * another within a company, with a read flag. Most methods query the table directly for counts, id
 * lists or DataTables. GetAllDocByListId instead loads rows one by one through GetByPk. Unread
 * means FlgLetto is anything but 'S', NULL included, in every query here that checks it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A document one user passed to another to see.
	/// </summary>
	public partial class DocumentiVisione : EntityTabella<DocumentiVisione, DocumentiVisione_Collection>
	{
		protected override string NomeTabella { get { return "DocumentiVisione"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "ID" }; } }

		public int? ID { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataAssegnazione { get; set; }
		public DateTime? DataLettura { get; set; }
		public string FlgLetto { get; set; }
		public int? IdCampo { get; set; }
		public string LoginDestinatario { get; set; }
		public string LoginMittente { get; set; }
		public string Note { get; set; }

		public struct Columns
		{
			public const string ID = "ID";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataAssegnazione = "DataAssegnazione";
			public const string DataLettura = "DataLettura";
			public const string FlgLetto = "FlgLetto";
			public const string IdCampo = "IdCampo";
			public const string LoginDestinatario = "LoginDestinatario";
			public const string LoginMittente = "LoginMittente";
			public const string Note = "Note";
		}

		public static DocumentiVisione GetByPk(object par_ID)
		{
			return GetByChiavi(par_ID);
		}

		/// <summary>
		/// Returns the highest ID as Massimo gives it, with nothing added.
		/// </summary>
		public static int GetMax()
		{
			return Massimo("ID");
		}

		public static DocumentiVisione_Collection GetAllCollectionByCodDocumento(object par_CodiceCategoria, object par_IdCampo)
		{
			// Returns every assignment of one document of the category, whichever users it went
			// to.
			return Seleziona("CodiceCategoria = @Cat AND IdCampo = @Doc", "@Cat", par_CodiceCategoria, "@Doc", par_IdCampo);
		}

		public static int GetCountAllCollectionByLoginDitta(object par_Login, object par_CodiceDitta)
		{
			// ISNULL makes a NULL FlgLetto count as unread; only 'S' marks a row read.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM DocumentiVisione WHERE LoginDestinatario = @Login AND CodiceDitta = @Ditta AND ISNULL(FlgLetto, 'N') <> 'S'", "@Login", par_Login, "@Ditta", par_CodiceDitta));
		}

		/// <summary>Documents passed to the user, or to all users: the unread ones only (bLetto, as the review list
		/// opens and reloads after marking), else all of them.</summary>
		public static DataTable GetdtDocumentiByUser(object par_Login, object par_CodiceDitta, bool bLetto, bool bAllUser)
		{
			// The review list (061 frmFiltroDocumentiInVisualizzazione) reads the row id, note and read flag by these names.
			return Leggi("SELECT v.*, v.ID AS DocumentiVisioneID, v.Note AS Note_Assegnazione, CAST(CASE WHEN v.FlgLetto = 'S' THEN 1 ELSE 0 END AS bit) AS Letto, "
				+ "t.Descrizione AS Categoria FROM DocumentiVisione v LEFT OUTER JOIN TestataProspettiva t ON t.Codice = v.CodiceCategoria WHERE v.CodiceDitta = @Ditta"
				+ (bAllUser ? "" : " AND v.LoginDestinatario = @Login") + (bLetto ? " AND ISNULL(v.FlgLetto, 'N') <> 'S'" : "") + " ORDER BY v.DataAssegnazione DESC",
				"@Ditta", par_CodiceDitta, "@Login", par_Login);
		}

		/// <summary>Category -> documents of the rows with the ids given.</summary>
		public static Dictionary<int, List<int>> GetAllDocByListId(List<int> lID)
		{
			Dictionary<int, List<int>> res = new Dictionary<int, List<int>>();
			// Runs one GetByPk query per id, and a null list gives an empty map. For example, ids
			// 5 and 6, both category 3 with document 10, give {3: [10]}.
			foreach (int id in lID ?? new List<int>())
			{
				DocumentiVisione d = GetByPk(id);
				// Skips missing rows and rows lacking a category or a document.
				if (d == null || !d.CodiceCategoria.HasValue || !d.IdCampo.HasValue) continue;
				if (!res.ContainsKey(d.CodiceCategoria.Value)) res[d.CodiceCategoria.Value] = new List<int>();
				if (!res[d.CodiceCategoria.Value].Contains(d.IdCampo.Value)) res[d.CodiceCategoria.Value].Add(d.IdCampo.Value);
			}
			return res;
		}

		/// <summary>Documents of the category passed to the user.</summary>
		public static List<int> GetElencoDocAssegnatiByCategoria(object par_Login, object par_CodiceDitta, object par_CodiceCategoria, bool bUsaFiltroRevisione)
		{
			List<int> res = new List<int>();
			// DISTINCT leaves one row per document, each converted to int.
			foreach (DataRow r in Leggi("SELECT DISTINCT IdCampo FROM DocumentiVisione WHERE LoginDestinatario = @Login AND CodiceDitta = @Ditta AND CodiceCategoria = @Cat", "@Login", par_Login, "@Ditta", par_CodiceDitta, "@Cat", par_CodiceCategoria).Rows)
				res.Add(System.Convert.ToInt32(r[0]));
			return res;
		}

		/// <summary>Categories (first column) with documents passed to the user in the company.</summary>
		public static DataTable GetCategoriaByUtenteDitta(object par_Login, bool bScrittura, object par_CodiceDitta)
		{
			// With bScrittura the result is an empty table that still has the CodiceCategoria
			// column, so callers reading the first column find no categories.
			if (bScrittura)
				return Leggi("SELECT DISTINCT CodiceCategoria FROM DocumentiVisione WHERE 1 = 0");
			return Leggi("SELECT DISTINCT CodiceCategoria FROM DocumentiVisione WHERE LoginDestinatario = @Login AND CodiceDitta = @Ditta", "@Login", par_Login, "@Ditta", par_CodiceDitta);
		}

		/// <summary>A document passed to the user may be read.</summary>
		public static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi DocumentoAssegnatoPermesso(object par_Login, object par_CodiceDitta, object par_CodiceCategoria, object par_IdCampo)
		{
			// Any matching assignment gives LETTURA and none gives NEGATO. No other enumPermessi
			// value comes out of this method.
			int n = System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM DocumentiVisione WHERE LoginDestinatario = @Login AND CodiceDitta = @Ditta AND CodiceCategoria = @Cat AND IdCampo = @Doc",
				"@Login", par_Login, "@Ditta", par_CodiceDitta, "@Cat", par_CodiceCategoria, "@Doc", par_IdCampo));
			return n > 0 ? Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi.LETTURA : Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumPermessi.NEGATO;
		}
	}

	[Serializable]
	public class DocumentiVisione_Collection : EntityTabella_Collection<DocumentiVisione>
	{
	}

	public class DocumentiVisione_Query : EntityTabella_Query<DocumentiVisione, DocumentiVisione_Collection>
	{
	}
}
