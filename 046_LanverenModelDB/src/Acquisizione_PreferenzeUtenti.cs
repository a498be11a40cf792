/*
 * Keeps, per user, the device and profile last picked for scanning. Each row is keyed by the user
 * name alone, so a user has at most one row. Reading and saving come from the EntityTabella base,
 * fed by the table name and key list below.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Last scan profile and device a user chose.
	/// </summary>
	public partial class Acquisizione_PreferenzeUtenti : EntityTabella<Acquisizione_PreferenzeUtenti, Acquisizione_PreferenzeUtenti_Collection>
	{
		protected override string NomeTabella { get { return "Acquisizione_PreferenzeUtenti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Utente" }; } }

		public string Utente { get; set; }
		public string LastPeriferica { get; set; }
		/// <summary>
		/// Nullable, so a row may exist holding a device but no profile.
		/// </summary>
		public int? LastProfilo { get; set; }

		public struct Columns
		{
			public const string Utente = "Utente";
			public const string LastPeriferica = "LastPeriferica";
			public const string LastProfilo = "LastProfilo";
		}

		public static Acquisizione_PreferenzeUtenti GetByPk(object par_Utente)
		{
			return GetByChiavi(par_Utente);
		}
	}

	[Serializable]
	public class Acquisizione_PreferenzeUtenti_Collection : EntityTabella_Collection<Acquisizione_PreferenzeUtenti>
	{
	}

	public class Acquisizione_PreferenzeUtenti_Query : EntityTabella_Query<Acquisizione_PreferenzeUtenti, Acquisizione_PreferenzeUtenti_Collection>
	{
	}
}
