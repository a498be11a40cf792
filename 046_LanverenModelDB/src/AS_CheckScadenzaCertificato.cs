/*
 * Keeps, per company and category, the earliest signing-certificate expiry found in the category's
 * dynamic data table; AS_Allert reads these rows to warn of expiring certificates.
 * AggiornaScadenzaCertificatoByCategoria rebuilds a category's rows, and
 * AggiornaScadenzaCertificatoByLotto calls it for each category present in a lot.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Earliest signing-certificate expiry of the signed documents of a category.
	/// </summary>
	public partial class AS_CheckScadenzaCertificato : EntityTabella<AS_CheckScadenzaCertificato, AS_CheckScadenzaCertificato_Collection>
	{
		protected override string NomeTabella { get { return "AS_CheckScadenzaCertificato"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceDitta", "CodiceCategoria" }; } }

		public string CodiceDitta { get; set; }
		public int? CodiceCategoria { get; set; }
		public DateTime? DataMinimaScadenzaCertificato { get; set; }

		public struct Columns
		{
			public const string CodiceDitta = "CodiceDitta";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string DataMinimaScadenzaCertificato = "DataMinimaScadenzaCertificato";
		}

		public static AS_CheckScadenzaCertificato GetByPk(object par_CodiceDitta, object par_CodiceCategoria)
		{
			return GetByChiavi(par_CodiceDitta, par_CodiceCategoria);
		}

		/// <summary>Stores per company the earliest certificate expiry of the category's signed documents
		/// (column "Data scadenza certificato" of the category's data table).</summary>
		public static bool AggiornaScadenzaCertificatoByCategoria(object par_CodiceCategoria, string descrizione, ref string errore)
		{
			try
			{
				// The table name is the dynamic-data prefix plus the description, bracketed with
				// any "]" doubled so that the whole description stays one identifier. A null
				// description gives just the prefix.
				string tabella = "[" + Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.Prefisso.DATIDINAMICI + (descrizione ?? "").Replace("]", "]]") + "]";
				TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
				coll.AddCommand(Comando("DELETE AS_CheckScadenzaCertificato WHERE CodiceCategoria = @Cat", "@Cat", par_CodiceCategoria));
				// The read runs before and outside the transaction. The delete and all inserts are
				// then applied together, so a failed insert leaves the old rows in place.
				// Companies with no expiry date get no row after the rebuild.
				foreach (DataRow r in TnetSql.ExecuteReader("SELECT CodiceDitta, MIN([Data scadenza certificato]) AS Scadenza FROM " + tabella + " WHERE [Data scadenza certificato] IS NOT NULL GROUP BY CodiceDitta").Rows)
					coll.AddCommand(new AS_CheckScadenzaCertificato { CodiceDitta = System.Convert.ToString(r["CodiceDitta"]), CodiceCategoria = System.Convert.ToInt32(par_CodiceCategoria), DataMinimaScadenzaCertificato = System.Convert.ToDateTime(r["Scadenza"]) }.GetInsertCommand());
				TnetSql.ExecuteTransaction(coll);
				return true;
			}
			catch (Exception ex)
			{
				// The message is prefixed with the description so the caller can tell which
				// category failed.
				errore = descrizione + ": " + ex.Message;
				return false;
			}
		}

		public static bool AggiornaScadenzaCertificatoByLotto(object par_CodLotto, ref string errore)
		{
			try
			{
				// Stops at the first failing category, and categories already processed keep their
				// new rows. The inner join skips categories without a TestataProspettiva row.
				foreach (DataRow r in Leggi("SELECT DISTINCT c.CodCategoria, t.Descrizione FROM AS_Lotti_Corpo c INNER JOIN TestataProspettiva t ON t.Codice = c.CodCategoria WHERE c.CodLotto = @Lotto", "@Lotto", par_CodLotto).Rows)
					if (!AggiornaScadenzaCertificatoByCategoria(r[0], System.Convert.ToString(r[1]), ref errore))
						return false;
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				return false;
			}
		}
	}

	[Serializable]
	public class AS_CheckScadenzaCertificato_Collection : EntityTabella_Collection<AS_CheckScadenzaCertificato>
	{
	}

	public class AS_CheckScadenzaCertificato_Query : EntityTabella_Query<AS_CheckScadenzaCertificato, AS_CheckScadenzaCertificato_Collection>
	{
	}
}
