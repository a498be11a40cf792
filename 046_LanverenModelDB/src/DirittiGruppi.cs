/*
 * Maps DirittiGruppi rows, the read, write and file-copy values a user group holds on an item
 * picked by Tipo and Codice. Besides the key lookup and two plain finders, two methods join
 * Gruppi_AssociazioneUtenti on CodGruppo to go from a user to the groups it belongs to. Those two
 * return raw DataTables from the inherited Leggi rather than entities.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the DirittiGruppi table.
	/// </summary>
	public partial class DirittiGruppi : EntityTabella<DirittiGruppi, DirittiGruppi_Collection>
	{
		protected override string NomeTabella { get { return "DirittiGruppi"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodGruppo", "Tipo", "Codice" }; } }

		public string CodGruppo { get; set; }
		public string Tipo { get; set; }
		public int? Codice { get; set; }
		public string CopiaFile { get; set; }
		public string Lettura { get; set; }
		public string Scrittura { get; set; }

		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Tipo = "Tipo";
			public const string Codice = "Codice";
			public const string CopiaFile = "CopiaFile";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
		}

		public static DirittiGruppi GetByPk(object par_CodGruppo, object par_Tipo, object par_Codice)
		{
			return GetByChiavi(par_CodGruppo, par_Tipo, par_Codice);
		}

		public static DirittiGruppi_Collection GetByTipoCodice(object par_Tipo, object par_Codice)
		{
			return Seleziona("Tipo = @Tipo AND Codice = @Codice", "@Tipo", par_Tipo, "@Codice", par_Codice);
		}

		public static DirittiGruppi_Collection GetByTipoCodiceGruppo(object par_Tipo, object par_CodGruppo)
		{
			return Seleziona("Tipo = @Tipo AND CodGruppo = @CodGruppo", "@Tipo", par_Tipo, "@CodGruppo", par_CodGruppo);
		}

		/// <summary>Rights on the object of the groups the user belongs to, write rights first.</summary>
		public static DataTable GetByTipoGruppiUtenteCodiceTab(object par_Utente, object par_CodiceDitta, object par_Tipo, object par_Codice)
		{
			// A user in several groups gets one row per group. Sorting Scrittura then Lettura in
			// descending order puts the highest values first and NULLs last, which a caller
			// reading only the first row depends on.
			return Leggi("SELECT d.* FROM DirittiGruppi d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Utente AND d.Tipo = @Tipo AND d.Codice = @Codice ORDER BY d.Scrittura DESC, d.Lettura DESC",
				"@Utente", par_Utente, "@Tipo", par_Tipo, "@Codice", par_Codice);
		}

		/// <summary>Rows giving one of the user's groups the file-copy right on the object.</summary>
		public static DataTable GetPermessiCopiafile(object par_Utente, object par_CodiceDitta, object par_Tipo, object par_Codice)
		{
			// Only rows whose CopiaFile is exactly 'S' count. An empty table means none of the
			// user's groups has the right.
			return Leggi("SELECT d.* FROM DirittiGruppi d INNER JOIN Gruppi_AssociazioneUtenti g ON g.CodGruppo = d.CodGruppo WHERE g.Utente = @Utente AND d.Tipo = @Tipo AND d.Codice = @Codice AND d.CopiaFile = 'S'",
				"@Utente", par_Utente, "@Tipo", par_Tipo, "@Codice", par_Codice);
		}
	}

	[Serializable]
	public class DirittiGruppi_Collection : EntityTabella_Collection<DirittiGruppi>
	{
	}

	public class DirittiGruppi_Query : EntityTabella_Query<DirittiGruppi, DirittiGruppi_Collection>
	{
	}
}
