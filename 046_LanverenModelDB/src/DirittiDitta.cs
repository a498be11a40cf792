/*
 * Maps DirittiDitta rows, which give a company read and write values on an item picked by Tipo and
 * Codice. The three columns Ditta, Tipo and Codice form the key, so GetByPk finds at most one row.
 * The two finders return every company holding a right on one item, or every item of one type for
 * one company. Ditte.DuplicaDiritti copies these rows and Ditte.DeleteCascading removes them.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiDitta table.
	/// </summary>
	public partial class DirittiDitta : EntityTabella<DirittiDitta, DirittiDitta_Collection>
	{
		protected override string NomeTabella { get { return "DirittiDitta"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Ditta", "Tipo", "Codice" }; } }

		public string Ditta { get; set; }
		public string Tipo { get; set; }
		public int? Codice { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }

		public struct Columns
		{
			public const string Ditta = "Ditta";
			public const string Tipo = "Tipo";
			public const string Codice = "Codice";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
		}

		public static DirittiDitta GetByPk(object par_Ditta, object par_Tipo, object par_Codice)
		{
			return GetByChiavi(par_Ditta, par_Tipo, par_Codice);
		}

		public static DirittiDitta_Collection GetByTipoCodice(object par_Tipo, object par_Codice)
		{
			return Seleziona("Tipo = @Tipo AND Codice = @Codice", "@Tipo", par_Tipo, "@Codice", par_Codice);
		}

		public static DirittiDitta_Collection GetByTipoDitta(object par_Tipo, object par_Ditta)
		{
			return Seleziona("Tipo = @Tipo AND Ditta = @Ditta", "@Tipo", par_Tipo, "@Ditta", par_Ditta);
		}
	}

	[Serializable]
	public class DirittiDitta_Collection : EntityTabella_Collection<DirittiDitta>
	{
	}

	public class DirittiDitta_Query : EntityTabella_Query<DirittiDitta, DirittiDitta_Collection>
	{
	}
}
