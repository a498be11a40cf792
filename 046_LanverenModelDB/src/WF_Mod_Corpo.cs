/*
 * Reads and runs the steps of workflow models stored in WF_Mod_Corpo, each keyed by its own code
 * wmc_codice together with its model code wmc_CodiceWmt. Within a model the steps form a tree
 * through wmc_padreId. The first step has no parent (null or 0), and GetAttivitaSuccessiva lists
 * the children of a step in wmc_nRiga order. A step is disabled when wmc_flgDistattivo is 'S'; a
 * null flag counts as active. EseguiSpTask runs the stored procedure a step names, passing the
 * task id.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A step of a workflow model.
	/// </summary>
	public partial class WF_Mod_Corpo : EntityTabella<WF_Mod_Corpo, WF_Mod_Corpo_Collection>
	{
		protected override string NomeTabella { get { return "WF_Mod_Corpo"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "wmc_codice", "wmc_CodiceWmt" }; } }

		public int? wmc_codice { get; set; }
		public int? wmc_CodiceWmt { get; set; }
		public string wmc_CodGruppo { get; set; }
		public string wmc_CodiceEmail { get; set; }
		public string wmc_NomeSP { get; set; }
		public string wmc_descrAtt { get; set; }
		public string wmc_email { get; set; }
		public string wmc_flgAbiliNote { get; set; }
		public string wmc_flgCancPrevTask { get; set; }
		public string wmc_flgChiusura { get; set; }
		public string wmc_flgDistattivo { get; set; }
		public string wmc_flgDocuFull { get; set; }
		public int? wmc_ggScosData1 { get; set; }
		public int? wmc_ggScosData2 { get; set; }
		public int? wmc_ggStima { get; set; }
		public int? wmc_nRiga { get; set; }
		public string wmc_nome { get; set; }
		public int? wmc_padreId { get; set; }

		public struct Columns
		{
			public const string wmc_codice = "wmc_codice";
			public const string wmc_CodiceWmt = "wmc_CodiceWmt";
			public const string wmc_CodGruppo = "wmc_CodGruppo";
			public const string wmc_CodiceEmail = "wmc_CodiceEmail";
			public const string wmc_NomeSP = "wmc_NomeSP";
			public const string wmc_descrAtt = "wmc_descrAtt";
			public const string wmc_email = "wmc_email";
			public const string wmc_flgAbiliNote = "wmc_flgAbiliNote";
			public const string wmc_flgCancPrevTask = "wmc_flgCancPrevTask";
			public const string wmc_flgChiusura = "wmc_flgChiusura";
			public const string wmc_flgDistattivo = "wmc_flgDistattivo";
			public const string wmc_flgDocuFull = "wmc_flgDocuFull";
			public const string wmc_ggScosData1 = "wmc_ggScosData1";
			public const string wmc_ggScosData2 = "wmc_ggScosData2";
			public const string wmc_ggStima = "wmc_ggStima";
			public const string wmc_nRiga = "wmc_nRiga";
			public const string wmc_nome = "wmc_nome";
			public const string wmc_padreId = "wmc_padreId";
		}

		public static int GetMax()
		{
			return Massimo("wmc_codice");
		}

		/// <summary>The step with the code.</summary>
		public static WF_Mod_Corpo GetByPk(object par_wmc_codice)
		{
			// Selects on wmc_codice alone rather than on the full two-column key, and hands the
			// result to Primo in case the code repeats across models.
			return Primo(Seleziona("wmc_codice = @Cod", "@Cod", par_wmc_codice));
		}

		/// <summary>The steps of the workflow model.</summary>
		public static WF_Mod_Corpo_Collection GetByPk(int par_wmc_CodiceWmt)
		{
			// An int argument binds to this overload, which returns all the steps of a model. An
			// int? or object argument binds to the single-step overload above. Example: GetByPk(5)
			// lists model 5's steps, while GetByPk((object)5) returns step 5.
			return Seleziona("wmc_CodiceWmt = @Wmt ORDER BY wmc_nRiga", "@Wmt", par_wmc_CodiceWmt);
		}

		public static WF_Mod_Corpo GetByPk(int par_wmc_codice, int par_wmc_CodiceWmt)
		{
			return GetByChiavi(par_wmc_codice, par_wmc_CodiceWmt);
		}

		public static WF_Mod_Corpo_Collection GetAllCollectionTask()
		{
			// "1 = 1" gives the filter a condition that ORDER BY can follow. Every step of every
			// model comes back, grouped by model.
			return Seleziona("1 = 1 ORDER BY wmc_CodiceWmt, wmc_nRiga");
		}

		public static WF_Mod_Corpo_Collection GetAllCollectionTaskAttivi(object par_wmc_CodiceWmt)
		{
			return Seleziona("wmc_CodiceWmt = @Wmt AND ISNULL(wmc_flgDistattivo, 'N') <> 'S' ORDER BY wmc_nRiga", "@Wmt", par_wmc_CodiceWmt);
		}

		/// <summary>Active steps assigned to a group of the user.</summary>
		public static WF_Mod_Corpo_Collection GetAllCollectionTaskAttiviVisibili(object par_Login)
		{
			// Searches across all models, matching the step's single wmc_CodGruppo against the
			// user's groups, not the per-group permissions in WF_Attivita_Gruppi.
			return Seleziona("ISNULL(wmc_flgDistattivo, 'N') <> 'S' AND wmc_CodGruppo IN (SELECT CodGruppo FROM Gruppi_AssociazioneUtenti WHERE Utente = @Login) ORDER BY wmc_CodiceWmt, wmc_nRiga", "@Login", par_Login);
		}

		public static WF_Mod_Corpo_Collection GetAllByCodiceEmail(object par_CodiceEmail)
		{
			return Seleziona("wmc_CodiceEmail = @Email", "@Email", par_CodiceEmail);
		}

		/// <summary>First step of the model (the one without a parent).</summary>
		public static WF_Mod_Corpo GetPrimaAttivitaByPk(int par_wmc_CodiceWmt)
		{
			// ISNULL(wmc_padreId, 0) = 0 treats a missing parent and a zero parent alike. If
			// several steps lack a parent, the one with the lowest wmc_nRiga comes first.
			return Primo(Seleziona("wmc_CodiceWmt = @Wmt AND ISNULL(wmc_padreId, 0) = 0 ORDER BY wmc_nRiga", "@Wmt", par_wmc_CodiceWmt));
		}

		public static WF_Mod_Corpo_Collection GetAttivitaSuccessiva(object par_wmc_CodiceWmt, object par_padreId)
		{
			// This is a plain equality test, so steps whose parent is null are not matched, even
			// when @Padre is 0.
			return Seleziona("wmc_CodiceWmt = @Wmt AND wmc_padreId = @Padre ORDER BY wmc_nRiga", "@Wmt", par_wmc_CodiceWmt, "@Padre", par_padreId);
		}

		/// <summary>A step assigned to the group, or null.</summary>
		public static WF_Mod_Corpo GetTaskByCodGruppo(object par_CodGruppo)
		{
			// There is no ORDER BY, so when the group has several steps, which one is returned is
			// up to the database.
			return Primo(Seleziona("wmc_CodGruppo = @Gruppo", "@Gruppo", par_CodGruppo));
		}

		/// <summary>Runs the step's stored procedure with the task id.</summary>
		public static bool EseguiSpTask(int codiceAttivita, string nomeSp)
		{
			// Returns false without running anything when the name is empty or contains a
			// character other than letters, digits, underscore, dot and square brackets. For
			// example, dbo.[Chiudi_Task] passes and "Chiudi Task" fails on the space. The name
			// becomes the command text, so only names of this form reach the server.
			if (string.IsNullOrEmpty(nomeSp) || !System.Text.RegularExpressions.Regex.IsMatch(nomeSp, @"^[A-Za-z0-9_\.\[\]]+$"))
				return false;
			SqlCommand cmd = new SqlCommand(nomeSp);
			cmd.CommandType = CommandType.StoredProcedure;
			cmd.Parameters.AddWithValue("@IdAttivita", codiceAttivita);
			TnetSql.ExecuteStoredProcedure(cmd);
			// True means only that the call returned; it says nothing of what the procedure did.
			return true;
		}
	}

	[Serializable]
	public class WF_Mod_Corpo_Collection : EntityTabella_Collection<WF_Mod_Corpo>
	{
	}

	public class WF_Mod_Corpo_Query : EntityTabella_Query<WF_Mod_Corpo, WF_Mod_Corpo_Collection>
	{
	}
}
