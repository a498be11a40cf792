/*
 * Stores the default scan settings of each profile of a user, keyed by profile code and user. Its
 * columns and types are the same as those of Acquisizione_ValoriCorrenti. All persistence comes
 * from the EntityTabella base; the class adds only the key lookup and has no bulk delete.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Default scan settings of a profile.
	/// </summary>
	public partial class Acquisizione_ValoriDefault : EntityTabella<Acquisizione_ValoriDefault, Acquisizione_ValoriDefault_Collection>
	{
		protected override string NomeTabella { get { return "Acquisizione_ValoriDefault"; } }
		/// <summary>
		/// Two key columns; GetByPk passes profile code first and user second, matching this order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceProfilo", "Utente" }; } }

		public short? CodiceProfilo { get; set; }
		public string Utente { get; set; }
		public short? Alimentazione { get; set; }
		public int? Contrasto { get; set; }
		public string Deskew { get; set; }
		public string Duplex { get; set; }
		public string EliminaPagineBianche { get; set; }
		public string FormatoPagina { get; set; }
		public int? Luminosita { get; set; }
		public short? Risoluzione { get; set; }
		public short? TipoAcquisizione { get; set; }
		public short? TipoImmagine { get; set; }

		/// <summary>
		/// Kept identical to the Columns of Acquisizione_ValoriCorrenti, so a column name constant
		/// means the same in both tables.
		/// </summary>
		public struct Columns
		{
			public const string CodiceProfilo = "CodiceProfilo";
			public const string Utente = "Utente";
			public const string Alimentazione = "Alimentazione";
			public const string Contrasto = "Contrasto";
			public const string Deskew = "Deskew";
			public const string Duplex = "Duplex";
			public const string EliminaPagineBianche = "EliminaPagineBianche";
			public const string FormatoPagina = "FormatoPagina";
			public const string Luminosita = "Luminosita";
			public const string Risoluzione = "Risoluzione";
			public const string TipoAcquisizione = "TipoAcquisizione";
			public const string TipoImmagine = "TipoImmagine";
		}

		public static Acquisizione_ValoriDefault GetByPk(object par_CodiceProfilo, object par_Utente)
		{
			return GetByChiavi(par_CodiceProfilo, par_Utente);
		}
	}

	[Serializable]
	public class Acquisizione_ValoriDefault_Collection : EntityTabella_Collection<Acquisizione_ValoriDefault>
	{
	}

	public class Acquisizione_ValoriDefault_Query : EntityTabella_Query<Acquisizione_ValoriDefault, Acquisizione_ValoriDefault_Collection>
	{
	}
}
