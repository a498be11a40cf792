using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_Consolle_Notifiche_Passive table.
	/// </summary>
	public partial class FE_Consolle_Notifiche_Passive : EntityTabella<FE_Consolle_Notifiche_Passive, FE_Consolle_Notifiche_Passive_Collection>
	{
		protected override string NomeTabella { get { return "FE_Consolle_Notifiche_Passive"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? ChiaveRecordCategoria { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public DateTime? DataArrivoMail { get; set; }
		public string Descrizione { get; set; }
		public string Errori { get; set; }
		public string FileXml { get; set; }
		public int? Id_Notifica { get; set; }
		public string Id_Sdi { get; set; }
		public string MessaggeId { get; set; }
		public string NomeFattura { get; set; }
		public string Obsoleta { get; set; }
		public string Oggetto { get; set; }
		public string SyncroPec { get; set; }
		public string Tipo { get; set; }
		public short? TipoPec { get; set; }
		public short? TipoSDI { get; set; }
		public string U_IdNotifica { get; set; }
		public int NN_ChiaveRecordCategoria { get { return ChiaveRecordCategoria ?? default(int); } }
		public int NN_CodiceCategoria { get { return CodiceCategoria ?? default(int); } }
		public int NN_Id_Notifica { get { return Id_Notifica ?? default(int); } }

		public struct Columns
		{
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string DataArrivoMail = "DataArrivoMail";
			public const string Descrizione = "Descrizione";
			public const string Errori = "Errori";
			public const string FileXml = "FileXml";
			public const string Id_Notifica = "Id_Notifica";
			public const string Id_Sdi = "Id_Sdi";
			public const string MessaggeId = "MessaggeId";
			public const string NomeFattura = "NomeFattura";
			public const string Obsoleta = "Obsoleta";
			public const string Oggetto = "Oggetto";
			public const string SyncroPec = "SyncroPec";
			public const string Tipo = "Tipo";
			public const string TipoPec = "TipoPec";
			public const string TipoSDI = "TipoSDI";
			public const string U_IdNotifica = "U_IdNotifica";
		}
	}

	[Serializable]
	public class FE_Consolle_Notifiche_Passive_Collection : EntityTabella_Collection<FE_Consolle_Notifiche_Passive>
	{
	}

	public class FE_Consolle_Notifiche_Passive_Query : EntityTabella_Query<FE_Consolle_Notifiche_Passive, FE_Consolle_Notifiche_Passive_Collection>
	{
	}
}
