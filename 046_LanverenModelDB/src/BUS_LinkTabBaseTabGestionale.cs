/*
 * Maps, per business database, a base table code to a table of that database, together with its
 * filter, active flag and company-code field. Lookups go through the EntityTabella base with
 * GetByChiavi and Seleziona. The copy and description methods run set-based SQL through Esegui
 * instead of loading rows. DuplicaAssociazioni copies both this table and
 * BUS_LinkCampiTabBaseCampiGestionale, the field-level rows keyed by the same CodTabBase.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which table of a business database a base table reads from.
	/// </summary>
	public partial class BUS_LinkTabBaseTabGestionale : EntityTabella<BUS_LinkTabBaseTabGestionale, BUS_LinkTabBaseTabGestionale_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkTabBaseTabGestionale"; } }
		/// <summary>
		/// A base table code is unique only within one business database.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "AziendaBusiness", "CodTabBase" }; } }

		public string AziendaBusiness { get; set; }
		public int? CodTabBase { get; set; }
		public string Attivo { get; set; }
		public string CampoCodiceDittaGestionale { get; set; }
		public string DescrTabBase { get; set; }
		public string FiltroWhere { get; set; }
		public string TabellaGestionale { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodTabBase = "CodTabBase";
			public const string Attivo = "Attivo";
			public const string CampoCodiceDittaGestionale = "CampoCodiceDittaGestionale";
			public const string DescrTabBase = "DescrTabBase";
			public const string FiltroWhere = "FiltroWhere";
			public const string TabellaGestionale = "TabellaGestionale";
		}

		public static BUS_LinkTabBaseTabGestionale GetByPk(object par_AziendaBusiness, object par_CodTabBase)
		{
			return GetByChiavi(par_AziendaBusiness, par_CodTabBase);
		}

		public static BUS_LinkTabBaseTabGestionale_Collection GetAllCollection(object par_AziendaBusiness)
		{
			return Seleziona("AziendaBusiness = @Azienda", "@Azienda", par_AziendaBusiness);
		}

		/// <summary>
		/// Deletes by CodTabBase alone, across every business database. It only builds the command,
		/// so the caller decides when it runs and in which transaction.
		/// </summary>
		public static SqlCommand GetDeleteCommand(object par_CodTabBase)
		{
			return Comando("DELETE BUS_LinkTabBaseTabGestionale WHERE CodTabBase = @CodTabBase", "@CodTabBase", par_CodTabBase);
		}

		public static bool DuplicaAssociazioni(object par_Origine, object par_Destinazione)
		{
			// NOT EXISTS on the destination key skips base tables already linked there, so
			// repeating the copy adds only the missing rows.
			Esegui("INSERT INTO BUS_LinkTabBaseTabGestionale (AziendaBusiness, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo) SELECT @Dest, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo FROM BUS_LinkTabBaseTabGestionale o WHERE o.AziendaBusiness = @Orig AND NOT EXISTS (SELECT 1 FROM BUS_LinkTabBaseTabGestionale d WHERE d.AziendaBusiness = @Dest AND d.CodTabBase = o.CodTabBase)",
				"@Dest", par_Destinazione, "@Orig", par_Origine);
			// Field links are copied second, under the same rule on (CodTabBase, CodCampoTabBase);
			// no transaction is opened around the two statements in this method.
			Esegui("INSERT INTO BUS_LinkCampiTabBaseCampiGestionale (AziendaBusiness, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale) SELECT @Dest, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale FROM BUS_LinkCampiTabBaseCampiGestionale o WHERE o.AziendaBusiness = @Orig AND NOT EXISTS (SELECT 1 FROM BUS_LinkCampiTabBaseCampiGestionale d WHERE d.AziendaBusiness = @Dest AND d.CodTabBase = o.CodTabBase AND d.CodCampoTabBase = o.CodCampoTabBase)",
				"@Dest", par_Destinazione, "@Orig", par_Origine);
			// The row counts from Esegui are not read, so the result is true whenever no exception
			// is thrown.
			return true;
		}

		/// <summary>Refreshes the stored descriptions of the base tables from Tabelle.</summary>
		public static bool UpdateDescrizione(object par_AziendaBusiness)
		{
			// Correlated subquery: a CodTabBase with no matching Tabelle row gets DescrTabBase set
			// to NULL.
			Esegui("UPDATE BUS_LinkTabBaseTabGestionale SET DescrTabBase = (SELECT t.Descrizione FROM Tabelle t WHERE t.Codice = BUS_LinkTabBaseTabGestionale.CodTabBase) WHERE AziendaBusiness = @Azienda", "@Azienda", par_AziendaBusiness);
			return true;
		}
	}

	[Serializable]
	public class BUS_LinkTabBaseTabGestionale_Collection : EntityTabella_Collection<BUS_LinkTabBaseTabGestionale>
	{
	}

	public class BUS_LinkTabBaseTabGestionale_Query : EntityTabella_Query<BUS_LinkTabBaseTabGestionale, BUS_LinkTabBaseTabGestionale_Collection>
	{
	}
}
