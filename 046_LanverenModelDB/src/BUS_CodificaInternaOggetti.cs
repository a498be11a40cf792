/*
 * Maps rows that pair an object code and an object type with an internal coding and an extended
 * description. The pair forms the key, so GetByPk returns a single row. The two lookups each
 * filter on one half of the key and return collections; persistence comes from the EntityTabella
 * base.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_CodificaInternaOggetti table.
	/// </summary>
	public partial class BUS_CodificaInternaOggetti : EntityTabella<BUS_CodificaInternaOggetti, BUS_CodificaInternaOggetti_Collection>
	{
		protected override string NomeTabella { get { return "BUS_CodificaInternaOggetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodOggetto", "TipologiaOggetto" }; } }

		public string CodOggetto { get; set; }
		public string TipologiaOggetto { get; set; }
		public string CodificaInterna { get; set; }
		public string DescrizioneEstesa { get; set; }

		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string TipologiaOggetto = "TipologiaOggetto";
			public const string CodificaInterna = "CodificaInterna";
			public const string DescrizioneEstesa = "DescrizioneEstesa";
		}

		public static BUS_CodificaInternaOggetti GetByPk(object par_CodOggetto, object par_TipologiaOggetto)
		{
			return GetByChiavi(par_CodOggetto, par_TipologiaOggetto);
		}

		public static BUS_CodificaInternaOggetti_Collection GetByCodOggetto(object par_CodOggetto)
		{
			// Only half of the key is given, so the result can hold one row per TipologiaOggetto,
			// or be empty.
			return Seleziona("CodOggetto = @CodOggetto", "@CodOggetto", par_CodOggetto);
		}

		public static BUS_CodificaInternaOggetti_Collection GetByTipologiaOggetto(object par_TipologiaOggetto)
		{
			// Likewise returns every object code recorded under that type.
			return Seleziona("TipologiaOggetto = @Tipologia", "@Tipologia", par_TipologiaOggetto);
		}
	}

	[Serializable]
	public class BUS_CodificaInternaOggetti_Collection : EntityTabella_Collection<BUS_CodificaInternaOggetti>
	{
	}

	public class BUS_CodificaInternaOggetti_Query : EntityTabella_Query<BUS_CodificaInternaOggetti, BUS_CodificaInternaOggetti_Collection>
	{
	}
}
