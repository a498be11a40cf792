/*
 * Maps rows of BUS_Ditte, keyed by all three of its columns, and offers lookups by one side of the
 * pairing. Only GetByPk is given all three values, so each of the other lookups may match several
 * rows. The single-entity lookups reduce those matches with Primo.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the BUS_Ditte table.
	/// </summary>
	public partial class BUS_Ditte : EntityTabella<BUS_Ditte, BUS_Ditte_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Ditte"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "DittaBed", "AziendaBusiness", "DittaBusiness" }; } }

		public string DittaBed { get; set; }
		public string AziendaBusiness { get; set; }
		public string DittaBusiness { get; set; }

		public struct Columns
		{
			public const string DittaBed = "DittaBed";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string DittaBusiness = "DittaBusiness";
		}

		public static BUS_Ditte GetByPk(object par_DittaBed, object par_AziendaBusiness, object par_DittaBusiness)
		{
			return GetByChiavi(par_DittaBed, par_AziendaBusiness, par_DittaBusiness);
		}

		public static BUS_Ditte GetByDittaBed(object par_DittaBed)
		{
			// DittaBed alone is only part of the key. Which of several matching rows comes back
			// depends on Primo and on a query order that is not set here.
			return Primo(Seleziona("DittaBed = @DittaBed", "@DittaBed", par_DittaBed));
		}

		public static BUS_Ditte GetByDittaBusiness(object par_DittaBusiness, object par_AziendaBusiness)
		{
			return Primo(Seleziona("DittaBusiness = @DittaBusiness AND AziendaBusiness = @AziendaBusiness", "@DittaBusiness", par_DittaBusiness, "@AziendaBusiness", par_AziendaBusiness));
		}

		public static BUS_Ditte_Collection GetByPkAziendaBusiness(object par_AziendaBusiness)
		{
			// Returns every row of that AziendaBusiness, as a collection.
			return Seleziona("AziendaBusiness = @AziendaBusiness", "@AziendaBusiness", par_AziendaBusiness);
		}
	}

	[Serializable]
	public class BUS_Ditte_Collection : EntityTabella_Collection<BUS_Ditte>
	{
	}

	public class BUS_Ditte_Query : EntityTabella_Query<BUS_Ditte, BUS_Ditte_Collection>
	{
	}
}
