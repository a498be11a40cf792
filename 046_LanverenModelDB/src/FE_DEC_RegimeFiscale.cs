using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_DEC_RegimeFiscale table.
	/// </summary>
	public partial class FE_DEC_RegimeFiscale : EntityTabella<FE_DEC_RegimeFiscale, FE_DEC_RegimeFiscale_Collection>
	{
		protected override string NomeTabella { get { return "FE_DEC_RegimeFiscale"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class FE_DEC_RegimeFiscale_Collection : EntityTabella_Collection<FE_DEC_RegimeFiscale>
	{
	}

	public class FE_DEC_RegimeFiscale_Query : EntityTabella_Query<FE_DEC_RegimeFiscale, FE_DEC_RegimeFiscale_Collection>
	{
	}
}
