using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_SalvataggioDoc table.
	/// </summary>
	public partial class BUS_SalvataggioDoc : EntityTabella<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
		protected override string NomeTabella { get { return "BUS_SalvataggioDoc"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] {  }; } }

	}

	[Serializable]
	public class BUS_SalvataggioDoc_Collection : EntityTabella_Collection<BUS_SalvataggioDoc>
	{
	}

	public class BUS_SalvataggioDoc_Query : EntityTabella_Query<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
	}
}
