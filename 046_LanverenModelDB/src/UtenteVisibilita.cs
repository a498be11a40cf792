/*
 * Reads the visibility rules in the UtenteVisibilita table and answers whether, and for which
 * categories, a user can see documents. Each rule is keyed by category and a progressive number.
 * Plain lookups pass a filter and parameter name/value pairs to the base class's Seleziona or
 * GetByChiavi. The user checks build full SQL around SqlRegoleUtente, which matches a rule either
 * by the user's own code or by any group the user belongs to in Gruppi_AssociazioneUtenti. Write
 * and file-copy requirements are added as tests on the 'S' flags.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A rule that lets a user or group see the documents of a category whose field matches a value.
	/// </summary>
	public partial class UtenteVisibilita : EntityTabella<UtenteVisibilita, UtenteVisibilita_Collection>
	{
		protected override string NomeTabella { get { return "UtenteVisibilita"; } }
		/// <summary>
		/// The key order matches GetByPk's argument order: category first, then progressive.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria", "Progressivo" }; } }

		public int? CodCategoria { get; set; }
		public int? Progressivo { get; set; }
		public int? CodCampo { get; set; }
		public string CodDitta { get; set; }
		public string CodGruppo { get; set; }
		public string CodUtente { get; set; }
		public string CopiaFile { get; set; }
		public string Lettura { get; set; }
		public string Operatore { get; set; }
		public short? Ordinamento { get; set; }
		public string Scrittura { get; set; }
		public string ValoreAttributo { get; set; }
		public string ValoreAttributo2 { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string Progressivo = "Progressivo";
			public const string CodCampo = "CodCampo";
			public const string CodDitta = "CodDitta";
			public const string CodGruppo = "CodGruppo";
			public const string CodUtente = "CodUtente";
			public const string CopiaFile = "CopiaFile";
			public const string Lettura = "Lettura";
			public const string Operatore = "Operatore";
			public const string Ordinamento = "Ordinamento";
			public const string Scrittura = "Scrittura";
			public const string ValoreAttributo = "ValoreAttributo";
			public const string ValoreAttributo2 = "ValoreAttributo2";
		}

		public static UtenteVisibilita GetByPk(object par_CodCategoria, object par_Progressivo)
		{
			return GetByChiavi(par_CodCategoria, par_Progressivo);
		}

		public static UtenteVisibilita_Collection GetByCategoria(object par_CodCategoria)
		{
			// Rules come back in Ordinamento order, and Progressivo breaks ties between rules that
			// share an Ordinamento value.
			return Seleziona("CodCategoria = @CodCategoria ORDER BY Ordinamento, Progressivo", "@CodCategoria", par_CodCategoria);
		}

		public static UtenteVisibilita_Collection GetByCategoriaCodiceDitta(object par_CodCategoria, object par_CodDitta)
		{
			return Seleziona("CodCategoria = @CodCategoria AND CodDitta = @CodDitta ORDER BY Ordinamento, Progressivo", "@CodCategoria", par_CodCategoria, "@CodDitta", par_CodDitta);
		}

		public static UtenteVisibilita_Collection GetByUtente(object par_CodUtente)
		{
			// There is no ORDER BY, so rules of several categories come back in the database's
			// order.
			return Seleziona("CodUtente = @CodUtente", "@CodUtente", par_CodUtente);
		}

		private const string SqlRegoleUtente = "(v.CodUtente = @Utente OR v.CodGruppo IN (SELECT CodGruppo FROM Gruppi_AssociazioneUtenti WHERE Utente = @Utente))";

		/// <summary>True when a visibility rule of the category names the user or one of the user's groups
		/// (with the write flag when bScrittura).</summary>
		public static bool GetByCategoriaUtenteDitta(object par_CodCategoria, object par_Utente, bool bScrittura)
		{
			// COUNT(*) > 0 turns the matching rules into a yes/no. With bScrittura only rules
			// whose Scrittura is exactly 'S' count, so a rule with Scrittura null or 'N' counts
			// for reading but not for writing.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM UtenteVisibilita v WHERE v.CodCategoria = @CodCategoria AND " + SqlRegoleUtente + (bScrittura ? " AND v.Scrittura = 'S'" : ""),
				"@CodCategoria", par_CodCategoria, "@Utente", par_Utente)) > 0;
		}

		/// <summary>Categories (first column CodCategoria) that the user's visibility rules open.</summary>
		public static DataTable GetCategoriaByUtenteDitta(object par_Utente, bool bScrittura, object par_CodCategoria)
		{
			return GetCategoriaByUtenteDitta(par_Utente, bScrittura, par_CodCategoria, false);
		}

		public static DataTable GetCategoriaByUtenteDitta(object par_Utente, bool bScrittura, object par_CodCategoria, bool bCopiaFile)
		{
			// Each option adds one AND clause. A null par_CodCategoria drops the category test,
			// though the @CodCategoria pair is still passed, and bScrittura and bCopiaFile require
			// the matching 'S' flags. DISTINCT leaves one row per category even when several rules
			// match. Example: a user in two groups, each group with a rule on category 7, plus a
			// direct rule on 7, gives a single row with 7.
			return Leggi("SELECT DISTINCT v.CodCategoria FROM UtenteVisibilita v WHERE " + SqlRegoleUtente
				+ (par_CodCategoria == null ? "" : " AND v.CodCategoria = @CodCategoria")
				+ (bScrittura ? " AND v.Scrittura = 'S'" : "") + (bCopiaFile ? " AND v.CopiaFile = 'S'" : ""),
				"@Utente", par_Utente, "@CodCategoria", par_CodCategoria);
		}
	}

	[Serializable]
	public class UtenteVisibilita_Collection : EntityTabella_Collection<UtenteVisibilita>
	{
	}

	public class UtenteVisibilita_Query : EntityTabella_Query<UtenteVisibilita, UtenteVisibilita_Collection>
	{
	}
}
