/*
 * Maps FE_ProviderDittaImp rows, one per provider and company pair, onto an entity with three
 * activation flags holding 'S' when on. The finders read all of a company's rows, or the first one
 * active for receiving or for sending, through the inherited Seleziona and Primo.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Provider used by a company, and for what.
	/// </summary>
	public partial class FE_ProviderDittaImp : EntityTabella<FE_ProviderDittaImp, FE_ProviderDittaImp_Collection>
	{
		protected override string NomeTabella { get { return "FE_ProviderDittaImp"; } }
		/// <summary>
		/// The key is CodiceProvider plus CodiceDittaImp, so a company has at most one row per
		/// provider but may have several providers.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceProvider", "CodiceDittaImp" }; } }

		public int? CodiceProvider { get; set; }
		public string CodiceDittaImp { get; set; }
		public string flAttivoFirma { get; set; }
		public string flAttivoInvio { get; set; }
		public string flAttivoRicezione { get; set; }

		public struct Columns
		{
			public const string CodiceProvider = "CodiceProvider";
			public const string CodiceDittaImp = "CodiceDittaImp";
			public const string flAttivoFirma = "flAttivoFirma";
			public const string flAttivoInvio = "flAttivoInvio";
			public const string flAttivoRicezione = "flAttivoRicezione";
		}

		public static FE_ProviderDittaImp GetByPk(object par_CodiceProvider, object par_CodiceDittaImp)
		{
			return GetByChiavi(par_CodiceProvider, par_CodiceDittaImp);
		}

		public static FE_ProviderDittaImp_Collection GetProviderByDitta(object par_CodiceDittaImp)
		{
			// Returns every provider row of the company, whatever its flags.
			return Seleziona("CodiceDittaImp = @Ditta", "@Ditta", par_CodiceDittaImp);
		}

		public static FE_ProviderDittaImp GetProviderRicezioneByDitta(object par_CodiceDittaImp)
		{
			// If several of the company's rows have flAttivoRicezione = 'S', Primo returns the
			// first in the order Seleziona produces, since the filter has no ORDER BY.
			return Primo(Seleziona("CodiceDittaImp = @Ditta AND flAttivoRicezione = 'S'", "@Ditta", par_CodiceDittaImp));
		}

		public static FE_ProviderDittaImp GetProviderInvioByDitta(object par_CodiceDittaImp)
		{
			// Same rule with flAttivoInvio.
			return Primo(Seleziona("CodiceDittaImp = @Ditta AND flAttivoInvio = 'S'", "@Ditta", par_CodiceDittaImp));
		}
	}

	[Serializable]
	public class FE_ProviderDittaImp_Collection : EntityTabella_Collection<FE_ProviderDittaImp>
	{
	}

	public class FE_ProviderDittaImp_Query : EntityTabella_Query<FE_ProviderDittaImp, FE_ProviderDittaImp_Collection>
	{
	}
}
