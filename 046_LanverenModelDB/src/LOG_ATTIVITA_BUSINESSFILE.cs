using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the LOG_ATTIVITA_BUSINESSFILE table.
	/// </summary>
	public partial class LOG_ATTIVITA_BUSINESSFILE : EntityTabella<LOG_ATTIVITA_BUSINESSFILE, LOG_ATTIVITA_BUSINESSFILE_Collection>
	{
		protected override string NomeTabella { get { return "LOG_ATTIVITA_BUSINESSFILE"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class LOG_ATTIVITA_BUSINESSFILE_Collection : EntityTabella_Collection<LOG_ATTIVITA_BUSINESSFILE>
	{
	}

	public class LOG_ATTIVITA_BUSINESSFILE_Query : EntityTabella_Query<LOG_ATTIVITA_BUSINESSFILE, LOG_ATTIVITA_BUSINESSFILE_Collection>
	{
	}
}
