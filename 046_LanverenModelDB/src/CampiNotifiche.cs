/*
 * Maps CampiNotifiche, the e-mail notifications bound to a category field. Each row, keyed by
 * company, category, field number and Progressivo, holds the triggering value, the subject and
 * body texts and the address list. Several notifications can exist for one field, told apart by
 * Progressivo. The lookups return them per category, the first one per field, or the highest
 * Progressivo in use.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// E-mail notification sent when a category field takes a value.
	/// </summary>
	public partial class CampiNotifiche : EntityTabella<CampiNotifiche, CampiNotifiche_Collection>
	{
		protected override string NomeTabella { get { return "CampiNotifiche"; } }
		/// <summary>
		/// Four-part key; GetByPk takes the parts in this order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceDitta", "CodScheda", "NumCampo", "Progressivo" }; } }

		public string CodiceDitta { get; set; }
		public int? CodScheda { get; set; }
		public int? NumCampo { get; set; }
		public int? Progressivo { get; set; }
		public string TestoEmail { get; set; }
		public string TestoOggetto { get; set; }
		public string ValoreCampo { get; set; }
		public string indirizziEmail { get; set; }

		public struct Columns
		{
			public const string CodiceDitta = "CodiceDitta";
			public const string CodScheda = "CodScheda";
			public const string NumCampo = "NumCampo";
			public const string Progressivo = "Progressivo";
			public const string TestoEmail = "TestoEmail";
			public const string TestoOggetto = "TestoOggetto";
			public const string ValoreCampo = "ValoreCampo";
			public const string indirizziEmail = "indirizziEmail";
		}

		public static CampiNotifiche GetByPk(object par_CodiceDitta, object par_CodScheda, object par_NumCampo, object par_Progressivo)
		{
			return GetByChiavi(par_CodiceDitta, par_CodScheda, par_NumCampo, par_Progressivo);
		}

		public static CampiNotifiche_Collection GetByCodiceCategoria(object par_CodiceDitta, object par_CodScheda)
		{
			// Sorted by field and then Progressivo, so the notifications of each field sit
			// together.
			return Seleziona("CodiceDitta = @Ditta AND CodScheda = @Cat ORDER BY NumCampo, Progressivo", "@Ditta", par_CodiceDitta, "@Cat", par_CodScheda);
		}

		public static CampiNotifiche GetByCodiceCategoriaNumCampo(object par_CodiceDitta, object par_CodScheda, object par_NumCampo)
		{
			// Ordering by Progressivo puts the lowest one first. For example, Progressivo 3 and 1
			// on field 5 give the row with 1.
			return Primo(Seleziona("CodiceDitta = @Ditta AND CodScheda = @Cat AND NumCampo = @Num ORDER BY Progressivo", "@Ditta", par_CodiceDitta, "@Cat", par_CodScheda, "@Num", par_NumCampo));
		}

		public static int GetMax(object par_CodiceDitta, object par_CodScheda, object par_NumCampo)
		{
			// Scoped to one company, category and field, so each field numbers its notifications
			// on its own.
			return Massimo("Progressivo", "CodiceDitta = @Ditta AND CodScheda = @Cat AND NumCampo = @Num", "@Ditta", par_CodiceDitta, "@Cat", par_CodScheda, "@Num", par_NumCampo);
		}
	}

	[Serializable]
	public class CampiNotifiche_Collection : EntityTabella_Collection<CampiNotifiche>
	{
	}

	public class CampiNotifiche_Query : EntityTabella_Query<CampiNotifiche, CampiNotifiche_Collection>
	{
	}
}
