/*
 * Maps the FE_Stati table to an entity whose text flag columns (IsPa, IsSdi, FeRigenerabile) hold
 * 'S' when set. It offers static lookups built on the EntityTabella base: by primary key, by the
 * StatodocEasy value, and lists filtered on one flag. Every list is sorted by the order column.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// States of an electronic invoice.
	/// </summary>
	public partial class FE_Stati : EntityTabella<FE_Stati, FE_Stati_Collection>
	{
		protected override string NomeTabella { get { return "FE_Stati"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "codice" }; } }

		public string codice { get; set; }
		public string CodicePA { get; set; }
		public string CodiceSdi { get; set; }
		public string FeRigenerabile { get; set; }
		public string IsCancellabileDocEasy { get; set; }
		public string IsPa { get; set; }
		public string IsSdi { get; set; }
		public string StatodocEasy { get; set; }
		public string descr { get; set; }
		/// <summary>
		/// Nullable, so in the ascending lists rows with no order value come first, because SQL
		/// Server sorts NULL before any value.
		/// </summary>
		public int? order { get; set; }

		public struct Columns
		{
			public const string codice = "codice";
			public const string CodicePA = "CodicePA";
			public const string CodiceSdi = "CodiceSdi";
			public const string FeRigenerabile = "FeRigenerabile";
			public const string IsCancellabileDocEasy = "IsCancellabileDocEasy";
			public const string IsPa = "IsPa";
			public const string IsSdi = "IsSdi";
			public const string StatodocEasy = "StatodocEasy";
			public const string descr = "descr";
			public const string order = "order";
		}

		public static FE_Stati GetByPk(object par_codice)
		{
			return GetByChiavi(par_codice);
		}

		/// <summary>
		/// Searches the StatodocEasy column, not the key. The query has no ORDER BY, so when
		/// several rows share the value, which one comes first is not fixed.
		/// </summary>
		public static FE_Stati GetByPkDocEasy(object par_StatodocEasy)
		{
			return Primo(Seleziona("StatodocEasy = @Stato", "@Stato", par_StatodocEasy));
		}

		public static FE_Stati_Collection GetCollectionIsPA()
		{
			// order is bracketed because it is a reserved word in SQL. A flag holding anything
			// other than 'S', including NULL, leaves the row out.
			return Seleziona("IsPa = 'S' ORDER BY [order]");
		}

		public static FE_Stati_Collection GetCollectionIsSDI()
		{
			return Seleziona("IsSdi = 'S' ORDER BY [order]");
		}

		public static FE_Stati_Collection GetCollectionIsStatoRigenerabile()
		{
			return Seleziona("FeRigenerabile = 'S' ORDER BY [order]");
		}

		public static DataTable GetAllCollectionDataTable()
		{
			return Leggi("SELECT * FROM FE_Stati ORDER BY [order]");
		}
	}

	[Serializable]
	public class FE_Stati_Collection : EntityTabella_Collection<FE_Stati>
	{
	}

	public class FE_Stati_Query : EntityTabella_Query<FE_Stati, FE_Stati_Collection>
	{
	}
}
