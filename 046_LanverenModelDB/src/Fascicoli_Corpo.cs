/*
 * Maps Fascicoli_Corpo, whose rows link a folder to documents through a four-column key
 * (CodFascicolo, CodiceDitta, CodProspettiva, ChiaveProspettiva). It also lists the rows of one
 * folder.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A document in a folder.
	/// </summary>
	public partial class Fascicoli_Corpo : EntityTabella<Fascicoli_Corpo, Fascicoli_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "Fascicoli_Corpo"; } }
		/// <summary>
		/// GetByPk hands its four arguments to GetByChiavi in this same order, so the two must stay
		/// aligned.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodFascicolo", "CodiceDitta", "CodProspettiva", "ChiaveProspettiva" }; } }

		public int? CodFascicolo { get; set; }
		public string CodiceDitta { get; set; }
		public int? CodProspettiva { get; set; }
		public int? ChiaveProspettiva { get; set; }
		public string DaFascicolazioneAutomatica { get; set; }

		public struct Columns
		{
			public const string CodFascicolo = "CodFascicolo";
			public const string CodiceDitta = "CodiceDitta";
			public const string CodProspettiva = "CodProspettiva";
			public const string ChiaveProspettiva = "ChiaveProspettiva";
			public const string DaFascicolazioneAutomatica = "DaFascicolazioneAutomatica";
		}

		public static Fascicoli_Corpo GetByPk(object par_CodFascicolo, object par_CodiceDitta, object par_CodProspettiva, object par_ChiaveProspettiva)
		{
			return GetByChiavi(par_CodFascicolo, par_CodiceDitta, par_CodProspettiva, par_ChiaveProspettiva);
		}

		public static Fascicoli_Corpo_Collection GetByCodice(object par_CodFascicolo, object par_CodiceDitta)
		{
			// Filters on the first two key columns only. The result therefore holds one row per
			// CodProspettiva and ChiaveProspettiva pair linked to that folder and CodiceDitta.
			return Seleziona("CodFascicolo = @Cod AND CodiceDitta = @Ditta", "@Cod", par_CodFascicolo, "@Ditta", par_CodiceDitta);
		}
	}

	[Serializable]
	public class Fascicoli_Corpo_Collection : EntityTabella_Collection<Fascicoli_Corpo>
	{
	}
}
