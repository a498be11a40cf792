/*
 * Records, for each company and base table field, which column of the business table fills it,
 * with a copy of the field's name. Lookups return all links of a company or of one base table.
 * Deletion is handed back as a command for the caller to run, and UpdateDescrizione refreshes the
 * copied names from CampiTabella.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which column of the business table fills a field of a base table.
	/// </summary>
	public partial class BUS_LinkCampiTabBaseCampiGestionale : EntityTabella<BUS_LinkCampiTabBaseCampiGestionale, BUS_LinkCampiTabBaseCampiGestionale_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkCampiTabBaseCampiGestionale"; } }
		/// <summary>
		/// Three key columns; GetByPk passes them in this order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "AziendaBusiness", "CodTabBase", "CodCampoTabBase" }; } }

		public string AziendaBusiness { get; set; }
		public int? CodTabBase { get; set; }
		public int? CodCampoTabBase { get; set; }
		public string CampoTabellaGestionale { get; set; }
		public string DescrCampoTabBase { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodTabBase = "CodTabBase";
			public const string CodCampoTabBase = "CodCampoTabBase";
			public const string CampoTabellaGestionale = "CampoTabellaGestionale";
			public const string DescrCampoTabBase = "DescrCampoTabBase";
		}

		public static BUS_LinkCampiTabBaseCampiGestionale GetByPk(object par_AziendaBusiness, object par_CodTabBase, object par_CodCampoTabBase)
		{
			return GetByChiavi(par_AziendaBusiness, par_CodTabBase, par_CodCampoTabBase);
		}

		public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(object par_AziendaBusiness)
		{
			return Seleziona("AziendaBusiness = @Azienda", "@Azienda", par_AziendaBusiness);
		}

		public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(object par_AziendaBusiness, object par_CodTabBase)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodTabBase = @CodTabBase", "@Azienda", par_AziendaBusiness, "@CodTabBase", par_CodTabBase);
		}

		public static SqlCommand GetDeleteCommand(object par_CodTabBase)
		{
			// The command is only built, not run. It filters on CodTabBase alone, so when executed
			// it removes that base table's links for every AziendaBusiness.
			return Comando("DELETE BUS_LinkCampiTabBaseCampiGestionale WHERE CodTabBase = @CodTabBase", "@CodTabBase", par_CodTabBase);
		}

		/// <summary>Refreshes the stored field descriptions from CampiTabella.</summary>
		public static bool UpdateDescrizione(object par_AziendaBusiness, object par_CodTabBase)
		{
			// A correlated subquery picks CampiTabella.Nome for the row's table and field. When no
			// CampiTabella row matches, the description is set to NULL.
			Esegui("UPDATE BUS_LinkCampiTabBaseCampiGestionale SET DescrCampoTabBase = (SELECT c.Nome FROM CampiTabella c WHERE c.CodTabella = BUS_LinkCampiTabBaseCampiGestionale.CodTabBase AND c.CodCampo = BUS_LinkCampiTabBaseCampiGestionale.CodCampoTabBase) WHERE AziendaBusiness = @Azienda AND CodTabBase = @CodTabBase",
				"@Azienda", par_AziendaBusiness, "@CodTabBase", par_CodTabBase);
			// True is returned whether or not any row changed. An exception from Esegui is not
			// caught here and reaches the caller.
			return true;
		}
	}

	[Serializable]
	public class BUS_LinkCampiTabBaseCampiGestionale_Collection : EntityTabella_Collection<BUS_LinkCampiTabBaseCampiGestionale>
	{
	}

	public class BUS_LinkCampiTabBaseCampiGestionale_Query : EntityTabella_Query<BUS_LinkCampiTabBaseCampiGestionale, BUS_LinkCampiTabBaseCampiGestionale_Collection>
	{
	}
}
