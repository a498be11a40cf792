using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the Ditte table.
	/// </summary>
	public partial class Ditte : EntityTabella<Ditte, Ditte_Collection>
	{
		protected override string NomeTabella { get { return "Ditte"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

		public string Codice { get; set; }
		public string Descrizione { get; set; }

		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}
	}
}
