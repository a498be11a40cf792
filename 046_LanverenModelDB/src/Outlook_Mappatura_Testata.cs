using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Outlook_Mappatura_Testata table.
	/// </summary>
	public partial class Outlook_Mappatura_Testata : EntityTabella<Outlook_Mappatura_Testata, Outlook_Mappatura_Testata_Collection>
	{
		protected override string NomeTabella { get { return "Outlook_Mappatura_Testata"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public int? Codicecategoria { get; set; }
		public string DefaultArchiviazioneManuale { get; set; }
		public string TipoEmail { get; set; }

		public struct Columns
		{
			public const string Codicecategoria = "Codicecategoria";
			public const string DefaultArchiviazioneManuale = "DefaultArchiviazioneManuale";
			public const string TipoEmail = "TipoEmail";
		}
	}

	[Serializable]
	public class Outlook_Mappatura_Testata_Collection : EntityTabella_Collection<Outlook_Mappatura_Testata>
	{
	}

	public class Outlook_Mappatura_Testata_Query : EntityTabella_Query<Outlook_Mappatura_Testata, Outlook_Mappatura_Testata_Collection>
	{
	}
}
