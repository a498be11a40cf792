/*
 * Finds the folder created for a business record and lists folders a given folder can be linked
 * to. Each lookup is bound to one company code and one AziendaBusiness, then to the fields that
 * identify the record: a job code, an opportunity code, or the year, number, series and type of a
 * document. The link list reads Fascicoli_Testa directly through Leggi and returns a plain
 * dictionary rather than entities.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A folder made automatically for a business record (order, offer, project, opportunity).
	/// </summary>
	public partial class BUS_FascicoliAutomatici : EntityTabella<BUS_FascicoliAutomatici, BUS_FascicoliAutomatici_Collection>
	{
		protected override string NomeTabella { get { return "BUS_FascicoliAutomatici"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodFascicolo" }; } }

		public int? CodFascicolo { get; set; }
		public string AziendaBusiness { get; set; }
		public int? CodCommessa { get; set; }
		public int? CodOppo { get; set; }
		public string ar_codart { get; set; }
		public int? codditt { get; set; }
		public int? mo_vers { get; set; }
		public short? td_anno { get; set; }
		public int? td_numord { get; set; }
		public string td_serie { get; set; }
		public string td_tipork { get; set; }
		public short? tm_anno { get; set; }

		public struct Columns
		{
			public const string CodFascicolo = "CodFascicolo";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodCommessa = "CodCommessa";
			public const string CodOppo = "CodOppo";
			public const string ar_codart = "ar_codart";
			public const string codditt = "codditt";
			public const string mo_vers = "mo_vers";
			public const string td_anno = "td_anno";
			public const string td_numord = "td_numord";
			public const string td_serie = "td_serie";
			public const string td_tipork = "td_tipork";
			public const string tm_anno = "tm_anno";
		}

		public static BUS_FascicoliAutomatici GetByPk(object par_CodFascicolo)
		{
			return GetByChiavi(par_CodFascicolo);
		}

		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodCommessa(object par_codditt, object par_AziendaBusiness, object par_CodCommessa)
		{
			// Primo reduces the matches to one entity. The codditt and AziendaBusiness filters
			// keep records of other companies from matching the same code.
			return Primo(Seleziona("codditt = @codditt AND AziendaBusiness = @Azienda AND CodCommessa = @Cod", "@codditt", par_codditt, "@Azienda", par_AziendaBusiness, "@Cod", par_CodCommessa));
		}

		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodOppo(object par_codditt, object par_AziendaBusiness, object par_CodOppo)
		{
			return Primo(Seleziona("codditt = @codditt AND AziendaBusiness = @Azienda AND CodOppo = @Cod", "@codditt", par_codditt, "@Azienda", par_AziendaBusiness, "@Cod", par_CodOppo));
		}

		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodOfferta(object par_codditt, object par_AziendaBusiness, object par_anno, object par_numord, object par_serie, object par_tipork)
		{
			// The four document fields together with the company pair identify the record.
			return Primo(Seleziona("codditt = @codditt AND AziendaBusiness = @Azienda AND td_anno = @anno AND td_numord = @numord AND td_serie = @serie AND td_tipork = @tipork",
				"@codditt", par_codditt, "@Azienda", par_AziendaBusiness, "@anno", par_anno, "@numord", par_numord, "@serie", par_serie, "@tipork", par_tipork));
		}

		/// <summary>The other folders of the company (code, description) the folder can be linked to;
		/// a user who is no administrator gets those the user created.</summary>
		public static Dictionary<int, string> GetFascicoliAssociabiliAFascicolo(object par_CodiceDitta, int codFascicolo, bool bAmministratore, object par_Login)
		{
			Dictionary<int, string> res = new Dictionary<int, string>();
			// Codice <> @Codice keeps the folder out of its own list. For a user who is not an
			// administrator, folders with no UtenteCreatore are also offered. @Login is passed
			// even when the administrator branch leaves it out of the text.
			DataTable dt = Leggi("SELECT Codice, Descrizione FROM Fascicoli_Testa WHERE CodiceDitta = @Ditta AND Codice <> @Codice" + (bAmministratore ? "" : " AND (UtenteCreatore = @Login OR UtenteCreatore IS NULL)") + " ORDER BY Descrizione",
				"@Ditta", par_CodiceDitta, "@Codice", codFascicolo, "@Login", par_Login);
			foreach (DataRow r in dt.Rows)
				res[System.Convert.ToInt32(r["Codice"])] = System.Convert.ToString(r["Descrizione"]);
			return res;
		}
	}

	[Serializable]
	public class BUS_FascicoliAutomatici_Collection : EntityTabella_Collection<BUS_FascicoliAutomatici>
	{
	}

	public class BUS_FascicoliAutomatici_Query : EntityTabella_Query<BUS_FascicoliAutomatici, BUS_FascicoliAutomatici_Collection>
	{
	}
}
