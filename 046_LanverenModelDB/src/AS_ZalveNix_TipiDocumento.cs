/*
 * Maps one table row to typed properties on the shared EntityTabella base and adds a lookup of the
 * document types in use. The base handles reading and writing, using the overridden table name and
 * key list. The static methods only pass it a condition and name/value parameter pairs. An empty
 * collection class and an empty query class complete the generic triple the base type expects.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the AS_ZalveNix_TipiDocumento table.
	/// </summary>
	public partial class AS_ZalveNix_TipiDocumento : EntityTabella<AS_ZalveNix_TipiDocumento, AS_ZalveNix_TipiDocumento_Collection>
	{
		protected override string NomeTabella { get { return "AS_ZalveNix_TipiDocumento"; } }
		/// <summary>
		/// A single key column, so GetByPk takes one value.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codice" }; } }

		public short? Codice { get; set; }
		public string Descrizione { get; set; }
		public string ValoreTagXml { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string ValoreTagXml = "ValoreTagXml";
		}

		public static AS_ZalveNix_TipiDocumento GetByPk(object par_Codice)
		{
			return GetByChiavi(par_Codice);
		}

		/// <summary>Document types with documents in the fiscal year's lots of the company and registry entry.</summary>
		public static AS_ZalveNix_TipiDocumento_Collection GetListaTipiDocZalveNixPerGenerazZalveNixormatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf)
		{
			// The IN subquery yields each code once even when many lot headers share it, so each
			// type appears once, ordered by Codice. With no matching lots the result is empty.
			return Seleziona("Codice IN (SELECT TipoDocumento FROM AS_Lotti_Testata WHERE AnnoImpostaZalveNix = @Anno AND CodiceDitta = @Ditta AND CodiceAnagraficaDittaZalveNix = @Anag) ORDER BY Codice",
				"@Anno", annoFiscale, "@Ditta", codiceDitta, "@Anag", codAnagrafeDittaImprInf);
		}
	}

	[Serializable]
	public class AS_ZalveNix_TipiDocumento_Collection : EntityTabella_Collection<AS_ZalveNix_TipiDocumento>
	{
	}

	public class AS_ZalveNix_TipiDocumento_Query : EntityTabella_Query<AS_ZalveNix_TipiDocumento, AS_ZalveNix_TipiDocumento_Collection>
	{
	}
}
