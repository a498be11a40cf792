/*
 * Maps the StrutturaProspettive table onto the generic EntityTabella base. Each row describes one
 * field of a category, keyed by CodScheda and NumCampo. Most finders filter on CodScheda,
 * optionally with a field number, name or metadata tag. The others find fields by the base table
 * they draw on, or by that table's field. GetPosizioneMassima gives the highest Posizione in a
 * category. Ordering defaults to Posizione with NumCampo as tie-break. A caller may replace that
 * ordering, and the replacement is checked before it is put into the SQL text.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A field of a category (TestataProspettiva.Codice = CodScheda).
	/// </summary>
	public partial class StrutturaProspettive : EntityTabella<StrutturaProspettive, StrutturaProspettive_Collection>
	{
		protected override string NomeTabella { get { return "StrutturaProspettive"; } }
		/// <summary>
		/// The key order is CodScheda then NumCampo, which GetByPk and its two aliases keep.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodScheda", "NumCampo" }; } }

		public int? CodScheda { get; set; }
		public int? NumCampo { get; set; }
		public string CampoAggiuntivo { get; set; }
		public string CampoDiSistema { get; set; }
		public string ChiavePrimaria { get; set; }
		public int? CodCampo { get; set; }
		public int? CodGruppo { get; set; }
		public int? CodTabella { get; set; }
		public string Descrizione { get; set; }
		public short? Lunghezza { get; set; }
		public string Metadato { get; set; }
		public string NascondiAdUtente { get; set; }
		public string Nome { get; set; }
		public string Obbligatorio { get; set; }
		public int? Posizione { get; set; }
		public string Tipo { get; set; }
		public string Univoco { get; set; }
		public string ValDefault { get; set; }
		public string Visibile { get; set; }

		public struct Columns
		{
			public const string CodScheda = "CodScheda";
			public const string NumCampo = "NumCampo";
			public const string CampoAggiuntivo = "CampoAggiuntivo";
			public const string CampoDiSistema = "CampoDiSistema";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string CodCampo = "CodCampo";
			public const string CodGruppo = "CodGruppo";
			public const string CodTabella = "CodTabella";
			public const string Descrizione = "Descrizione";
			public const string Lunghezza = "Lunghezza";
			public const string Metadato = "Metadato";
			public const string NascondiAdUtente = "NascondiAdUtente";
			public const string Nome = "Nome";
			public const string Obbligatorio = "Obbligatorio";
			public const string Posizione = "Posizione";
			public const string Tipo = "Tipo";
			public const string Univoco = "Univoco";
			public const string ValDefault = "ValDefault";
			public const string Visibile = "Visibile";
		}

		public static StrutturaProspettive GetByPk(object par_CodScheda, object par_NumCampo)
		{
			return GetByChiavi(par_CodScheda, par_NumCampo);
		}

		public static StrutturaProspettive_Collection GetByCodice(object par_CodScheda)
		{
			// Fields are ordered by Posizione. Fields with the same Posizione are ordered by
			// NumCampo, so fields at positions 2, 1, 1 with numbers 4, 7, 3 come out as 3, 7, 4.
			return Seleziona("CodScheda = @CodScheda ORDER BY Posizione, NumCampo", "@CodScheda", par_CodScheda);
		}

		public static StrutturaProspettive_Collection GetByCodice(object par_CodScheda, string colOrder)
		{
			// colOrder is put into the SQL as text, not as a parameter, so it is checked by
			// ControllaOrdinamento before the statement is built.
			ControllaOrdinamento(colOrder);
			// A null or empty colOrder falls back to "Posizione, NumCampo". For example, "Nome
			// DESC" produces the text "CodScheda = @CodScheda ORDER BY Nome DESC".
			return Seleziona("CodScheda = @CodScheda ORDER BY " + (string.IsNullOrEmpty(colOrder) ? "Posizione, NumCampo" : colOrder), "@CodScheda", par_CodScheda);
		}

		/// <summary>
		/// Same lookup as GetByPk, with the arguments in the same order. GetByCodiceSchedaNumCampo
		/// below is an identical alias.
		/// </summary>
		public static StrutturaProspettive GetByCodiceNumCampo(object par_CodScheda, object par_NumCampo)
		{
			return GetByPk(par_CodScheda, par_NumCampo);
		}

		public static StrutturaProspettive GetByCodiceSchedaNumCampo(object par_CodScheda, object par_NumCampo)
		{
			return GetByPk(par_CodScheda, par_NumCampo);
		}

		public static StrutturaProspettive GetByCodiceNomeCampo(object par_CodScheda, object par_Nome)
		{
			// The name is not part of the key, so the matches are collected and passed to Primo.
			return Primo(Seleziona("CodScheda = @CodScheda AND Nome = @Nome", "@CodScheda", par_CodScheda, "@Nome", par_Nome));
		}

		public static StrutturaProspettive_Collection GetByCodiceMetadato(object par_CodScheda, object par_Metadato)
		{
			// Several fields of one category may carry the same Metadato, so this returns a
			// collection and not a single row.
			return Seleziona("CodScheda = @CodScheda AND Metadato = @Metadato", "@CodScheda", par_CodScheda, "@Metadato", par_Metadato);
		}

		/// <summary>Category fields whose values come from a base table.</summary>
		public static StrutturaProspettive_Collection GetByCodiceTabella(object par_CodTabella)
		{
			return Seleziona("CodTabella = @CodTabella", "@CodTabella", par_CodTabella);
		}

		public static StrutturaProspettive_Collection GetByCodiceTabellaCodiceCampo(object par_CodTabella, object par_CodCampo)
		{
			// Narrows GetByCodiceTabella to the fields that use one particular field of that
			// table, across every category.
			return Seleziona("CodTabella = @CodTabella AND CodCampo = @CodCampo", "@CodTabella", par_CodTabella, "@CodCampo", par_CodCampo);
		}

		public static int GetPosizioneMassima(object par_CodScheda)
		{
			// Only rows of the given category count, so other categories never affect the maximum.
			return Massimo("Posizione", "CodScheda = @CodScheda", "@CodScheda", par_CodScheda);
		}
	}

	[Serializable]
	public class StrutturaProspettive_Collection : EntityTabella_Collection<StrutturaProspettive>
	{
	}

	public class StrutturaProspettive_Query : EntityTabella_Query<StrutturaProspettive, StrutturaProspettive_Collection>
	{
	}
}
