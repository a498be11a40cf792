/*
 * Maps each field of a category to the e-mail field that fills it for an e-mail type, keyed by
 * category, type and field number. GetCampiCategoriaOutlookDettagli lists every field of the
 * category with its mapping, if any. Salva writes such a list back together with the
 * Outlook_Mappatura_Testata header row, all in one transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which e-mail field fills which category field when an e-mail of a type is filed.
	/// </summary>
	public partial class Outlook_Mappatura_Dettaglio : EntityTabella<Outlook_Mappatura_Dettaglio, Outlook_Mappatura_Dettaglio_Collection>
	{
		protected override string NomeTabella { get { return "Outlook_Mappatura_Dettaglio"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codicecategoria", "TipoEmail", "NumCampo" }; } }

		public int? Codicecategoria { get; set; }
		public string TipoEmail { get; set; }
		public int? NumCampo { get; set; }
		public string CampoOutlook { get; set; }
		/// <summary>
		/// These two are filled only by the read below, from StrutturaProspettive; they are not
		/// stored in this table.
		/// </summary>
		[NonColonna] public string nomeCampoCategoria { get; set; }
		[NonColonna] public int numCampoCategoria { get; set; }

		public struct Columns
		{
			public const string Codicecategoria = "Codicecategoria";
			public const string TipoEmail = "TipoEmail";
			public const string NumCampo = "NumCampo";
			public const string CampoOutlook = "CampoOutlook";
			public const string nomeCampoCategoria = "nomeCampoCategoria";
			public const string numCampoCategoria = "numCampoCategoria";
		}

		public static Outlook_Mappatura_Dettaglio GetByPk(object par_Codicecategoria, object par_TipoEmail, object par_NumCampo)
		{
			return GetByChiavi(par_Codicecategoria, par_TipoEmail, par_NumCampo);
		}

		/// <summary>All the fields of the category, each with the e-mail field mapped to it (if any).</summary>
		public static Outlook_Mappatura_Dettaglio_Collection GetCampiCategoriaOutlookDettagli(object par_Codicecategoria, object par_TipoEmail)
		{
			// StrutturaProspettive drives the query, so every field of the category comes back, in
			// Posizione order. Unmapped fields have a null NumCampo and CampoOutlook, while
			// numCampoCategoria still holds the field number. TipoEmail is echoed from the
			// parameter.
			return GetByDataReader(Comando("SELECT s.CodScheda AS Codicecategoria, @Tipo AS TipoEmail, d.NumCampo, d.CampoOutlook, s.Nome AS nomeCampoCategoria, s.NumCampo AS numCampoCategoria FROM StrutturaProspettive s LEFT OUTER JOIN Outlook_Mappatura_Dettaglio d ON d.Codicecategoria = s.CodScheda AND d.NumCampo = s.NumCampo AND d.TipoEmail = @Tipo WHERE s.CodScheda = @Cat ORDER BY s.Posizione",
				"@Cat", par_Codicecategoria, "@Tipo", par_TipoEmail));
		}

		/// <summary>Replaces the mapping of the category and e-mail type (and its header, marked as the
		/// type's default when bDefault is "S") with the rows given.</summary>
		public static void Salva(List<Outlook_Mappatura_Dettaglio> righe, object par_Codicecategoria, object par_TipoEmail, string bDefault)
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			coll.AddCommand(Comando("DELETE Outlook_Mappatura_Dettaglio WHERE Codicecategoria = @Cat AND TipoEmail = @Tipo", "@Cat", par_Codicecategoria, "@Tipo", par_TipoEmail));
			// Only the exact string "S" counts; "s", "N" or null all store 'N'. The type's flag is
			// cleared on every category before this header is inserted, so this header ends up as
			// the type's only default. Example: with bDefault "S" for category 4, category 2's
			// header for the same type drops to 'N'.
			if (bDefault == "S")
				coll.AddCommand(Comando("UPDATE Outlook_Mappatura_Testata SET DefaultArchiviazioneManuale = 'N' WHERE TipoEmail = @Tipo", "@Tipo", par_TipoEmail));
			// The header is deleted and inserted again rather than updated, which also creates it
			// when it doesn't exist yet.
			coll.AddCommand(Comando("DELETE Outlook_Mappatura_Testata WHERE Codicecategoria = @Cat AND TipoEmail = @Tipo", "@Cat", par_Codicecategoria, "@Tipo", par_TipoEmail));
			// Convert.ToInt32 runs while the list is built, so a category that can't convert
			// throws before any statement is executed.
			coll.AddCommand(new Outlook_Mappatura_Testata { Codicecategoria = System.Convert.ToInt32(par_Codicecategoria), TipoEmail = System.Convert.ToString(par_TipoEmail), DefaultArchiviazioneManuale = bDefault == "S" ? "S" : "N" }.GetInsertCommand());
			foreach (Outlook_Mappatura_Dettaglio r in righe ?? new List<Outlook_Mappatura_Dettaglio>())
				if (!string.IsNullOrEmpty(r.CampoOutlook))
					coll.AddCommand(r.GetInsertCommand());
			TnetSql.ExecuteTransaction(coll);
		}
	}

	[Serializable]
	public class Outlook_Mappatura_Dettaglio_Collection : EntityTabella_Collection<Outlook_Mappatura_Dettaglio>
	{
	}

	public class Outlook_Mappatura_Dettaglio_Query : EntityTabella_Query<Outlook_Mappatura_Dettaglio, Outlook_Mappatura_Dettaglio_Collection>
	{
	}
}
