/*
 * Maps FE_SoggettiEmittenti rows, keyed by FE_Codice_Campo, onto an entity pairing a PartitaIva
 * with a SoggettoEmittente text and a separate idSoggettoEmittente. GetByPk and
 * GetBySoggettoPartitaIva are the two ways to fetch a single row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Issuer of an invoice (by VAT number).
	/// </summary>
	public partial class FE_SoggettiEmittenti : EntityTabella<FE_SoggettiEmittenti, FE_SoggettiEmittenti_Collection>
	{
		protected override string NomeTabella { get { return "FE_SoggettiEmittenti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "FE_Codice_Campo" }; } }

		public int? FE_Codice_Campo { get; set; }
		public string PartitaIva { get; set; }
		public string SoggettoEmittente { get; set; }
		public int? idSoggettoEmittente { get; set; }
		/// <summary>
		/// Both NN_ properties return 0 for null, so a missing value reads the same as a stored 0.
		/// </summary>
		public int NN_FE_Codice_Campo { get { return FE_Codice_Campo ?? default(int); } }
		public int NN_idSoggettoEmittente { get { return idSoggettoEmittente ?? default(int); } }

		public struct Columns
		{
			public const string FE_Codice_Campo = "FE_Codice_Campo";
			public const string PartitaIva = "PartitaIva";
			public const string SoggettoEmittente = "SoggettoEmittente";
			public const string idSoggettoEmittente = "idSoggettoEmittente";
		}

		public static FE_SoggettiEmittenti GetByPk(object par_FE_Codice_Campo)
		{
			return GetByChiavi(par_FE_Codice_Campo);
		}

		public static FE_SoggettiEmittenti GetBySoggettoPartitaIva(object par_Soggetto, object par_PartitaIva)
		{
			// Both values must match exactly; the pair is not the key, so with duplicates only the
			// first row from Primo comes back.
			return Primo(Seleziona("SoggettoEmittente = @Sogg AND PartitaIva = @Piva", "@Sogg", par_Soggetto, "@Piva", par_PartitaIva));
		}
	}

	[Serializable]
	public class FE_SoggettiEmittenti_Collection : EntityTabella_Collection<FE_SoggettiEmittenti>
	{
	}

	public class FE_SoggettiEmittenti_Query : EntityTabella_Query<FE_SoggettiEmittenti, FE_SoggettiEmittenti_Collection>
	{
	}
}
