/*
 * Maps Mail_Parametri, one row per mailbox setup keyed by IdMailParametri, holding connection
 * data, credentials and the category codes its messages go to. Besides the key lookup, it gives
 * the next id for a new row and a company's rows by CodiceDitta.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A mailbox whose messages are filed into a category.
	/// </summary>
	public partial class Mail_Parametri : EntityTabella<Mail_Parametri, Mail_Parametri_Collection>
	{
		protected override string NomeTabella { get { return "Mail_Parametri"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "IdMailParametri" }; } }

		public int? IdMailParametri { get; set; }
		public int? CodCategoria { get; set; }
		public int? CodCategoriaNotifiche { get; set; }
		public string CodiceDitta { get; set; }
		public int? Converita { get; set; }
		public DateTime? DataUltimoAggiornamento { get; set; }
		public int? NumeroGiorniRecuperoEmail { get; set; }
		public int? ProtocolloSmtp { get; set; }
		public string imapAddress { get; set; }
		/// <summary>
		/// The port is kept as text, not as a number.
		/// </summary>
		public string imapPort { get; set; }
		public string indirizzoMittente { get; set; }
		public string mailbox { get; set; }
		public string password { get; set; }
		public string userName { get; set; }

		public struct Columns
		{
			public const string IdMailParametri = "IdMailParametri";
			public const string CodCategoria = "CodCategoria";
			public const string CodCategoriaNotifiche = "CodCategoriaNotifiche";
			public const string CodiceDitta = "CodiceDitta";
			public const string Converita = "Converita";
			public const string DataUltimoAggiornamento = "DataUltimoAggiornamento";
			public const string NumeroGiorniRecuperoEmail = "NumeroGiorniRecuperoEmail";
			public const string ProtocolloSmtp = "ProtocolloSmtp";
			public const string imapAddress = "imapAddress";
			public const string imapPort = "imapPort";
			public const string indirizzoMittente = "indirizzoMittente";
			public const string mailbox = "mailbox";
			public const string password = "password";
			public const string userName = "userName";
		}

		public static Mail_Parametri GetByPk(object par_IdMailParametri)
		{
			return GetByChiavi(par_IdMailParametri);
		}

		/// <summary>How the stored password is encrypted.</summary>
		public enum enum_Converita
		{
			/// <summary>
			/// The values are explicit, so adding a member must not renumber these three.
			/// </summary>
			Nessuna = 0,
			Singola = 1,
			Doppia = 2,
		}

		/// <summary>Next free id.</summary>
		public static int GetMaxCodice()
		{
			// The maximum plus one: with ids 1, 4 and 7 it returns 8, so gaps are not reused.
			return Massimo("IdMailParametri") + 1;
		}

		public static Mail_Parametri_Collection GetAllCollectionByDitta(object par_CodiceDitta)
		{
			// The ORDER BY travels inside the condition string given to Seleziona, so one
			// company's rows come back ordered by id.
			return Seleziona("CodiceDitta = @Ditta ORDER BY IdMailParametri", "@Ditta", par_CodiceDitta);
		}
	}

	[Serializable]
	public class Mail_Parametri_Collection : EntityTabella_Collection<Mail_Parametri>
	{
	}

	public class Mail_Parametri_Query : EntityTabella_Query<Mail_Parametri, Mail_Parametri_Collection>
	{
	}
}
