using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Link of a filed document to the business record it came from (fields are added per business object).
	/// </summary>
	public partial class BUS_SalvataggioDoc : EntityTabella<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
		protected override string NomeTabella { get { return "BUS_SalvataggioDoc"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id" }; } }
		protected override string ColonnaIdentity { get { return "Id"; } }

		public int? Id { get; set; }
		public string AziendaBusiness { get; set; }
		public string ChiaveEsterna1 { get; set; }
		public string ChiaveEsterna2 { get; set; }
		public int? ChiaveRecordCategoria { get; set; }
		public int? CodiceCategoria { get; set; }
		public string codditt { get; set; }
		public string em_idmsgest { get; set; }
		public string principale { get; set; }

		public struct Columns
		{
			public const string Id = "Id";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string ChiaveEsterna1 = "ChiaveEsterna1";
			public const string ChiaveEsterna2 = "ChiaveEsterna2";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string codditt = "codditt";
			public const string em_idmsgest = "em_idmsgest";
			public const string principale = "principale";
		}

		public static BUS_SalvataggioDoc GetByPk(object par_Id)
		{
			return GetByChiavi(par_Id);
		}

		/// <summary>True when the table has the column (the business object's key fields are columns).</summary>
		public static bool ControllaEsistenzaCampo(string campo)
		{
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'BUS_SalvataggioDoc' AND COLUMN_NAME = @Campo", "@Campo", campo)) > 0;
		}

		public static int CountByEm_idmsgest(object em_idmsgest)
		{
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM BUS_SalvataggioDoc WHERE em_idmsgest = @Id", "@Id", em_idmsgest));
		}

		/// <summary>Document of the category filed from the invoice with the two external keys (0 when none).</summary>
		public static int GetDocumentoByFE(object chiaveEsterna1, object chiaveEsterna2, int idCategoria, ref string Errore)
		{
			try
			{
				object o = Scalare("SELECT MIN(ChiaveRecordCategoria) FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @Cat AND ChiaveEsterna1 = @K1 AND ChiaveEsterna2 = @K2",
					"@Cat", idCategoria, "@K1", chiaveEsterna1, "@K2", chiaveEsterna2);
				return o == null || o == DBNull.Value ? 0 : System.Convert.ToInt32(o);
			}
			catch (Exception ex)
			{
				Errore = ex.Message;
				return 0;
			}
		}

		/// <summary>A document filed from a business record (a main link) may not be deleted.</summary>
		public static bool IsdocCancellabile(int idCategoria, int idDocumento)
		{
			return System.Convert.ToInt32(Scalare("SELECT COUNT(*) FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @Cat AND ChiaveRecordCategoria = @Doc AND principale = 'S'", "@Cat", idCategoria, "@Doc", idDocumento)) == 0;
		}
	}

	[Serializable]
	public class BUS_SalvataggioDoc_Collection : EntityTabella_Collection<BUS_SalvataggioDoc>
	{
	}

	public class BUS_SalvataggioDoc_Query : EntityTabella_Query<BUS_SalvataggioDoc, BUS_SalvataggioDoc_Collection>
	{
	}
}
