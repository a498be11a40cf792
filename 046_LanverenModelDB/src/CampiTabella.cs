/*
 * Maps CampiTabella, the field definitions of the base tables. Each row, keyed by CodTabella and
 * CodCampo, gives a field's name, type, length, position and S flags for key, required, unique,
 * visible and auto-increment. The static lookups fetch a table's fields in different orders and
 * subsets, single fields by key or by name, and the highest CodCampo and Posizione. Flags are
 * compared with 'S', and the ISNULL defaults in the queries decide how a NULL flag counts.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A field of a base table (Tabelle.Codice = CodTabella).
	/// </summary>
	public partial class CampiTabella : EntityTabella<CampiTabella, CampiTabella_Collection>
	{
		protected override string NomeTabella { get { return "CampiTabella"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodTabella", "CodCampo" }; } }

		public int? CodTabella { get; set; }
		public int? CodCampo { get; set; }
		public string Autoincrementante { get; set; }
		public string CampoOggettoBus { get; set; }
		public string ChiavePrimaria { get; set; }
		public short? Lunghezza { get; set; }
		public string Metadato { get; set; }
		public string Nome { get; set; }
		public string Obbligatorio { get; set; }
		public int? Posizione { get; set; }
		public string Tipo { get; set; }
		public string Univoco { get; set; }
		public string ValDefault { get; set; }
		public string Visibile { get; set; }

		public struct Columns
		{
			public const string CodTabella = "CodTabella";
			public const string CodCampo = "CodCampo";
			public const string Autoincrementante = "Autoincrementante";
			public const string CampoOggettoBus = "CampoOggettoBus";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string Lunghezza = "Lunghezza";
			public const string Metadato = "Metadato";
			public const string Nome = "Nome";
			public const string Obbligatorio = "Obbligatorio";
			public const string Posizione = "Posizione";
			public const string Tipo = "Tipo";
			public const string Univoco = "Univoco";
			public const string ValDefault = "ValDefault";
			public const string Visibile = "Visibile";
		}

		public static CampiTabella GetByPk(object par_CodTabella, object par_CodCampo)
		{
			return GetByChiavi(par_CodTabella, par_CodCampo);
		}

		public static CampiTabella_Collection GetByCodice(object par_CodTabella)
		{
			// Fields by Posizione, with CodCampo breaking ties between equal positions.
			return Seleziona("CodTabella = @CodTabella ORDER BY Posizione, CodCampo", "@CodTabella", par_CodTabella);
		}

		/// <summary>Fields of a base table used by the multi-file links: all of them, key first.</summary>
		public static CampiTabella_Collection GetByCodiceMultifile(object par_CodTabella)
		{
			// DESC on ChiavePrimaria puts 'S' before 'N', and SQL Server sorts NULL last in
			// descending order, so key fields lead. For example, flags N, S, NULL come back as S,
			// N, NULL.
			return Seleziona("CodTabella = @CodTabella ORDER BY ChiavePrimaria DESC, Posizione, CodCampo", "@CodTabella", par_CodTabella);
		}

		public static CampiTabella GetByCodiceNumCampo(object par_CodTabella, object par_CodCampo)
		{
			// Same lookup as GetByPk, by table and field code.
			return GetByPk(par_CodTabella, par_CodCampo);
		}

		public static CampiTabella GetByCodiceTabellaCodiceCampo(object par_CodTabella, object par_CodCampo)
		{
			// Another name for the GetByPk lookup.
			return GetByPk(par_CodTabella, par_CodCampo);
		}

		public static CampiTabella GetByCodiceNomeCampo(object par_CodTabella, object par_Nome)
		{
			// Nome is not part of the key, so if two fields share a name both match and no order
			// is set.
			return Primo(Seleziona("CodTabella = @CodTabella AND Nome = @Nome", "@CodTabella", par_CodTabella, "@Nome", par_Nome));
		}

		public static CampiTabella GetCampoKeyTabella(object par_CodTabella)
		{
			// Only one field comes back even when the key has several: the one with the lowest
			// Posizione.
			return Primo(Seleziona("CodTabella = @CodTabella AND ChiavePrimaria = 'S' ORDER BY Posizione", "@CodTabella", par_CodTabella));
		}

		public static CampiTabella GetCampo_Autoinc(object par_CodTabella)
		{
			// Only fields flagged exactly 'S' count as auto-increment.
			return Primo(Seleziona("CodTabella = @CodTabella AND Autoincrementante = 'S'", "@CodTabella", par_CodTabella));
		}

		public static CampiTabella_Collection GetCollection_NotAutoinc(object par_CodTabella)
		{
			// ISNULL makes a NULL flag count as 'N'; without it, NULL <> 'S' is unknown and the
			// field would be dropped.
			return Seleziona("CodTabella = @CodTabella AND ISNULL(Autoincrementante, 'N') <> 'S' ORDER BY Posizione", "@CodTabella", par_CodTabella);
		}

		public static CampiTabella_Collection GetCollectionMetadato(object par_Metadato)
		{
			return Seleziona("Metadato = @Metadato", "@Metadato", par_Metadato);
		}

		public static int GetMaxIdCampo(object par_CodTabella)
		{
			// The highest CodCampo within the one table.
			return Massimo("CodCampo", "CodTabella = @CodTabella", "@CodTabella", par_CodTabella);
		}

		public static int GetPosizioneMassima(object par_CodTabella)
		{
			// The highest Posizione within the one table.
			return Massimo("Posizione", "CodTabella = @CodTabella", "@CodTabella", par_CodTabella);
		}

		public static int GetNumCampiTabellaVisibili_Not_Autoincrement(object par_CodTabella)
		{
			// A NULL Visibile counts as visible and a NULL Autoincrementante as not
			// auto-increment. For example, flags (NULL, NULL) count, while ('N', NULL) and (NULL,
			// 'S') don't.
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM CampiTabella WHERE CodTabella = @CodTabella AND ISNULL(Visibile, 'S') = 'S' AND ISNULL(Autoincrementante, 'N') <> 'S'", "@CodTabella", par_CodTabella));
		}
	}

	[Serializable]
	public class CampiTabella_Collection : EntityTabella_Collection<CampiTabella>
	{
	}

	public class CampiTabella_Query : EntityTabella_Query<CampiTabella, CampiTabella_Collection>
	{
	}
}
