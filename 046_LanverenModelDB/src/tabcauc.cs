/*
 * Maps the tabcauc table to the tabcauc entity in the same way as the other EntityTabella classes.
 * NomeTabella and ChiaviPrimarie name the table and its one key column, and the properties and
 * Columns constants mirror its columns. The two static readers query the database chosen by idDb.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Accounting reasons of the business database.
	/// </summary>
	public partial class tabcauc : EntityTabella<tabcauc, tabcauc_Collection>
	{
		protected override string NomeTabella { get { return "tabcauc"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "tb_codcauc" }; } }

		/// <summary>
		/// Unlike the other columns, the key is a plain short, so it cannot hold null.
		/// </summary>
		public short tb_codcauc { get; set; }
		public string tb_descauc { get; set; }
		public short? tb_numregi { get; set; }
		public string tb_segnoiva { get; set; }
		public string tb_tipreg { get; set; }

		public struct Columns
		{
			public const string tb_codcauc = "tb_codcauc";
			public const string tb_descauc = "tb_descauc";
			public const string tb_numregi = "tb_numregi";
			public const string tb_segnoiva = "tb_segnoiva";
			public const string tb_tipreg = "tb_tipreg";
		}

		public static tabcauc GetByPk(object tb_codcauc, string idDb)
		{
			return Primo(GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabcauc WHERE tb_codcauc = @cod", "@cod", tb_codcauc)));
		}

		public static tabcauc_Collection GetAllCollection(string idDb)
		{
			return GetByDataTable(LeggiBus(idDb, "SELECT * FROM tabcauc ORDER BY tb_codcauc"));
		}
	}

	public class tabcauc_Query : EntityTabella_Query<tabcauc, tabcauc_Collection>
	{
	}
}
