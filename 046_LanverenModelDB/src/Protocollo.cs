/*
 * Maps the Protocollo table to the Protocollo entity through the generic EntityTabella base, which
 * gets the table name and key column from the two overrides. Each finder passes Seleziona a
 * condition with @ placeholders, followed by alternating parameter names and values. Insert,
 * Update and Delete send the base class's command through Scrivi. Scrivi runs the command on
 * TnetSql's current connection and then writes an activity log entry. The collection and query
 * classes add nothing to their generic bases.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A protocol register (type, series, year) with its last number.
	/// </summary>
	public partial class Protocollo : EntityTabella<Protocollo, Protocollo_Collection>
	{
		protected override string NomeTabella { get { return "Protocollo"; } }
		/// <summary>
		/// The key column is spelled ProtocoloID, with one l, here and in the property and the
		/// Columns constant, so GetByPk and GetMax depend on that exact spelling.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "ProtocoloID" }; } }

		public int? ProtocoloID { get; set; }
		public int? Anno { get; set; }
		public string CodiceDitta { get; set; }
		public string DisabilitaUnivocitaInsert { get; set; }
		public string DisbilitaUnivocitaUpdate { get; set; }
		public long? NumeroProtocollo { get; set; }
		public string Serie { get; set; }
		public string Tipo { get; set; }

		public struct Columns
		{
			public const string ProtocoloID = "ProtocoloID";
			public const string Anno = "Anno";
			public const string CodiceDitta = "CodiceDitta";
			public const string DisabilitaUnivocitaInsert = "DisabilitaUnivocitaInsert";
			public const string DisbilitaUnivocitaUpdate = "DisbilitaUnivocitaUpdate";
			public const string NumeroProtocollo = "NumeroProtocollo";
			public const string Serie = "Serie";
			public const string Tipo = "Tipo";
		}

		public static Protocollo GetByPk(object par_ProtocoloID)
		{
			return GetByChiavi(par_ProtocoloID);
		}

		public static int GetMax()
		{
			return Massimo("ProtocoloID");
		}

		public static Protocollo_Collection GetByTipo(object par_Tipo)
		{
			// Registers of one type come sorted by Serie and then Anno.
			return Seleziona("Tipo = @Tipo ORDER BY Serie, Anno", "@Tipo", par_Tipo);
		}

		public static Protocollo_Collection GetAllCollectionByDitta(object par_CodiceDitta)
		{
			return Seleziona("CodiceDitta = @Ditta ORDER BY Tipo, Serie, Anno", "@Ditta", par_CodiceDitta);
		}

		public static Protocollo GetByTipoSerieDittaAnno(object par_Tipo, object par_Serie, object par_CodiceDitta, object par_Anno)
		{
			return Primo(Seleziona("Tipo = @Tipo AND Serie = @Serie AND CodiceDitta = @Ditta AND Anno = @Anno", "@Tipo", par_Tipo, "@Serie", par_Serie, "@Ditta", par_CodiceDitta, "@Anno", par_Anno));
		}

		/// <summary>Writes the register and logs the change for the company and user; false (with the
		/// reason in errore) when the write fails.</summary>
		private bool Scrivi(System.Data.SqlClient.SqlCommand cmd, LOG_TIPO_OPERAZIONE tipo, string codDitta, string login, ref string errore)
		{
			try
			{
				// The log entry is written only after the command has run, so an exception from
				// the execution skips logging and goes to the catch.
				TnetSql.ExecuteNonQuery(cmd);
				string errLog = "";
				// The description joins Tipo, Serie and Anno with slashes. For example, T, S and
				// 10 give "Protocollo T/S/10", and a null Anno gives "Protocollo T/S/". errLog is
				// never inspected, so an error reported there leaves the result true.
				LOG_ATTIVITA_BUSINESSFILE.LogAttivita(codDitta, login, tipo, "Protocollo " + Tipo + "/" + Serie + "/" + Anno, TnetSql.GetSqlQuery(cmd), "Protocollo", ref errLog);
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				return false;
			}
		}

		public bool Insert(string codDitta, string login, ref string errore)
		{
			return Scrivi(GetInsertCommand(), LOG_TIPO_OPERAZIONE.INSERIMENTO, codDitta, login, ref errore);
		}

		public bool Update(string codDitta, string login, ref string errore)
		{
			return Scrivi(GetUpdateCommand(), LOG_TIPO_OPERAZIONE.MODIFICA, codDitta, login, ref errore);
		}

		public bool Delete(string codDitta, string login, ref string errore)
		{
			return Scrivi(GetDeleteCommand(), LOG_TIPO_OPERAZIONE.CANCELLAZIONE, codDitta, login, ref errore);
		}

		/// <summary>
		/// Forwards all four arguments, so despite its name this also filters on company and year.
		/// </summary>
		public static Protocollo GetByTipoSerie(object par_Tipo, object par_Serie, object par_CodiceDitta, object par_Anno)
		{
			return GetByTipoSerieDittaAnno(par_Tipo, par_Serie, par_CodiceDitta, par_Anno);
		}
	}

	[Serializable]
	public class Protocollo_Collection : EntityTabella_Collection<Protocollo>
	{
	}

	public class Protocollo_Query : EntityTabella_Query<Protocollo, Protocollo_Collection>
	{
	}
}
