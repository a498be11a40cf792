/*
 * Maps DirittiGruppiDitta rows, the read, write and substitute-storage values a group holds on a
 * company, keyed by company and group. GetByGruppi_Permessi turns a text list of group codes into
 * one parameter per code before querying. GetConservazioneSost reaches the groups through
 * Gruppi_AssociazioneUtenti and only counts matching rows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiGruppiDitta table.
	/// </summary>
	public partial class DirittiGruppiDitta : EntityTabella<DirittiGruppiDitta, DirittiGruppiDitta_Collection>
	{
		protected override string NomeTabella { get { return "DirittiGruppiDitta"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceDitta", "CodGruppo" }; } }

		public string CodiceDitta { get; set; }
		public string CodGruppo { get; set; }
		public string ConservazioneSost { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }

		public struct Columns
		{
			public const string CodiceDitta = "CodiceDitta";
			public const string CodGruppo = "CodGruppo";
			public const string ConservazioneSost = "ConservazioneSost";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
		}

		public static DirittiGruppiDitta GetByPk(object par_CodiceDitta, object par_CodGruppo)
		{
			return GetByChiavi(par_CodiceDitta, par_CodGruppo);
		}

		public static DirittiGruppiDitta_Collection GetByCodiceDitta(object par_CodiceDitta)
		{
			return Seleziona("CodiceDitta = @CodiceDitta", "@CodiceDitta", par_CodiceDitta);
		}

		public static DirittiGruppiDitta_Collection GetByGruppo(object par_CodGruppo)
		{
			return Seleziona("CodGruppo = @CodGruppo", "@CodGruppo", par_CodGruppo);
		}

		/// <summary>Rights on the company of the groups given as a comma separated list of quoted codes
		/// (as Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente makes it) or as one code.</summary>
		public static DataTable GetByGruppi_Permessi(string codiciGruppi, object par_CodiceDitta)
		{
			// The command starts with empty text and only the company parameter, because the IN
			// list is known only after the group codes are parsed.
			SqlCommand cmd = Comando("", "@CodiceDitta", par_CodiceDitta);
			List<string> nomi = new List<string>();
			foreach (string g in (codiciGruppi ?? "").Split(','))
			{
				// Strips spaces, then single quotes. For example, "'ADM', 'USR'" gives @G0 = ADM
				// and @G1 = USR and the text IN (@G0,@G1), and each code travels as a parameter,
				// not as SQL text.
				string cod = g.Trim().Trim('\'');
				if (cod.Length == 0) continue;
				string nome = "@G" + nomi.Count;
				nomi.Add(nome);
				cmd.Parameters.AddWithValue(nome, cod);
			}
			// With no codes left (null, empty or only commas) the list becomes IN (NULL). SQL
			// never matches that, so the table comes back empty rather than the statement failing
			// on an empty IN ().
			if (nomi.Count == 0)
				nomi.Add("NULL");
			cmd.CommandText = "SELECT * FROM DirittiGruppiDitta WHERE CodiceDitta = @CodiceDitta AND CodGruppo IN (" + string.Join(",", nomi) + ") ORDER BY Scrittura DESC, Lettura DESC";
			return TnetSql.ExecuteReader(cmd);
		}

		/// <summary>True when one of the user's groups has the substitute-storage right on the company.</summary>
		public static bool GetConservazioneSost(object par_Login, object par_CodiceDitta)
		{
			// Counts rows across all the user's groups, and any count above zero gives true.
			object o = Scalare("SELECT COUNT(*) FROM DirittiGruppiDitta d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Login AND d.CodiceDitta = @CodiceDitta AND d.ConservazioneSost = 'S'",
				"@Login", par_Login, "@CodiceDitta", par_CodiceDitta);
			return System.Convert.ToInt32(o) > 0;
		}
	}

	[Serializable]
	public class DirittiGruppiDitta_Collection : EntityTabella_Collection<DirittiGruppiDitta>
	{
	}

	public class DirittiGruppiDitta_Query : EntityTabella_Query<DirittiGruppiDitta, DirittiGruppiDitta_Collection>
	{
	}
}
