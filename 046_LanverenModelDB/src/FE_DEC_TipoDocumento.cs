using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the FE_DEC_TipoDocumento table.
	/// </summary>
	public partial class FE_DEC_TipoDocumento : EntityTabella<FE_DEC_TipoDocumento, FE_DEC_TipoDocumento_Collection>
	{
		protected override string NomeTabella { get { return "FE_DEC_TipoDocumento"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class FE_DEC_TipoDocumento_Collection : EntityTabella_Collection<FE_DEC_TipoDocumento>
	{
	}

	public class FE_DEC_TipoDocumento_Query : EntityTabella_Query<FE_DEC_TipoDocumento, FE_DEC_TipoDocumento_Collection>
	{
	}
}
