/*
 * Maps KEY_ModuliAcquistati, keyed by Id, where each row pairs a module name with a count of
 * purchased users.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Purchased modules of the stored licence (read by the licence check).
	/// </summary>
	public partial class KEY_ModuliAcquistati : EntityTabella<KEY_ModuliAcquistati, KEY_ModuliAcquistati_Collection>
	{
		protected override string NomeTabella { get { return "KEY_ModuliAcquistati"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }

		public int? Id { get; set; }
		public string NomeModulo { get; set; }
		/// <summary>
		/// Not nullable, unlike the other numeric properties, so it reads 0 when no value has been
		/// set.
		/// </summary>
		public int UtentiAcquistati { get; set; }

		public struct Columns
		{
			public const string Id = "Id";
			public const string NomeModulo = "NomeModulo";
			public const string UtentiAcquistati = "UtentiAcquistati";
		}

		public static KEY_ModuliAcquistati GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}
	}

	[Serializable]
	public class KEY_ModuliAcquistati_Collection : EntityTabella_Collection<KEY_ModuliAcquistati>
	{
	}

	public class KEY_ModuliAcquistati_Query : EntityTabella_Query<KEY_ModuliAcquistati, KEY_ModuliAcquistati_Collection>
	{
	}
}
