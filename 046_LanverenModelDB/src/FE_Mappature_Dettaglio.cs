/*
 * Maps FE_Mappature_Dettaglio rows, each tying a numbered field of a category to an invoice field
 * code under an optional version, onto an entity with a three-column key.
 * GetCampiCategoriaFEDettagli reads the category's field list joined with any saved mapping. Salva
 * writes a set of rows back by deleting the version's rows and reinserting the given ones in a
 * single transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which category field an invoice field fills.
	/// </summary>
	public partial class FE_Mappature_Dettaglio : EntityTabella<FE_Mappature_Dettaglio, FE_Mappature_Dettaglio_Collection>
	{
		protected override string NomeTabella { get { return "FE_Mappature_Dettaglio"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "FE_Mappatura_Testata_ID", "CodiceCategoria", "NumCampoCategoria" }; } }

		public int? FE_Mappatura_Testata_ID { get; set; }
		public int? CodiceCategoria { get; set; }
		public int? NumCampoCategoria { get; set; }
		public int? FE_Codice_Campo { get; set; }
		public string Versione { get; set; }
		/// <summary>
		/// nomeCampoCategoriaTmp and numCampoCategoriaTmp are filled by
		/// GetCampiCategoriaFEDettagli's aliases from StrutturaProspettive, not from the mapping
		/// row.
		/// </summary>
		public string nomeCampoCategoriaTmp { get; set; }
		public int numCampoCategoriaTmp { get; set; }

		public struct Columns
		{
			public const string FE_Mappatura_Testata_ID = "FE_Mappatura_Testata_ID";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string NumCampoCategoria = "NumCampoCategoria";
			public const string FE_Codice_Campo = "FE_Codice_Campo";
			public const string Versione = "Versione";
			public const string nomeCampoCategoriaTmp = "nomeCampoCategoriaTmp";
			public const string numCampoCategoriaTmp = "numCampoCategoriaTmp";
		}

		public static FE_Mappature_Dettaglio GetByPk(object par_FE_Mappatura_Testata_ID, object par_CodiceCategoria, object par_NumCampoCategoria)
		{
			return GetByChiavi(par_FE_Mappatura_Testata_ID, par_CodiceCategoria, par_NumCampoCategoria);
		}

		/// <summary>All the fields of the category, each with the invoice field mapped to it (header id and field 0 where none).</summary>
		public static FE_Mappature_Dettaglio_Collection GetCampiCategoriaFEDettagli(object par_CodiceCategoria)
		{
			// The LEFT JOIN keeps every field of the category even if unmapped, which then comes
			// back with header id 0, FE_Codice_Campo 0 and a null Versione. The join does not
			// filter on version, so a field mapped under two versions yields two rows. s.NumCampo
			// fills both NumCampoCategoria and numCampoCategoriaTmp.
			return GetByDataReader(Comando("SELECT s.CodScheda AS CodiceCategoria, ISNULL(d.FE_Mappatura_Testata_ID, 0) AS FE_Mappatura_Testata_ID, ISNULL(d.FE_Codice_Campo, 0) AS FE_Codice_Campo, s.NumCampo AS NumCampoCategoria, d.Versione, s.Nome AS nomeCampoCategoriaTmp, s.NumCampo AS numCampoCategoriaTmp FROM StrutturaProspettive s LEFT OUTER JOIN FE_Mappature_Dettaglio d ON d.CodiceCategoria = s.CodScheda AND d.NumCampoCategoria = s.NumCampo WHERE s.CodScheda = @Cat ORDER BY s.Posizione, s.NumCampo",
				"@Cat", par_CodiceCategoria));
		}

		/// <summary>Replaces the category's rows of the version with those given, in one transaction; the
		/// category is the header (FE_Mappatura_Testata_ID) of the rows it saves.</summary>
		public static void Salva(FE_Mappature_Dettaglio_Collection dettagli, object par_CodiceCategoria, object par_Versione)
		{
			// Commands are only queued here and run together by ExecuteTransaction at the end, so
			// an exception while building them, such as a category Convert.ToInt32 cannot parse,
			// leaves the table untouched.
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			// ISNULL on both sides makes a null and an empty version equal: with par_Versione
			// null, rows whose Versione is null or '' are deleted, while rows of other versions of
			// the category stay.
			coll.AddCommand(Comando("DELETE FE_Mappature_Dettaglio WHERE CodiceCategoria = @Cat AND ISNULL(Versione, '') = ISNULL(@Ver, '')", "@Cat", par_CodiceCategoria, "@Ver", par_Versione == null ? null : par_Versione.ToString()));
			// A null collection is treated as empty, so the call then only deletes the version's
			// rows.
			foreach (FE_Mappature_Dettaglio d in dettagli ?? new FE_Mappature_Dettaglio_Collection())
			{
				// Each passed row is changed in place: Versione and FE_Mappatura_Testata_ID are
				// overwritten before its insert is built, e.g. category "12" gives header id 12,
				// while CodiceCategoria and NumCampoCategoria stay as the row carries them.
				d.Versione = par_Versione == null ? null : par_Versione.ToString();
				d.FE_Mappatura_Testata_ID = System.Convert.ToInt32(par_CodiceCategoria);
				coll.AddCommand(d.GetInsertCommand());
			}
			TnetSql.ExecuteTransaction(coll);
		}
	}

	[Serializable]
	public class FE_Mappature_Dettaglio_Collection : EntityTabella_Collection<FE_Mappature_Dettaglio>
	{
	}

	public class FE_Mappature_Dettaglio_Query : EntityTabella_Query<FE_Mappature_Dettaglio, FE_Mappature_Dettaglio_Collection>
	{
	}
}
