using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Log of a deferred-filing run, one row per record handled.
	/// </summary>
	public partial class DIFF_log : EntityTabella<DIFF_log, DIFF_log_Collection>
	{
		protected override string NomeTabella { get { return "DIFF_log"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id_Elab", "NRiga" }; } }

		public DIFF_log() { }

		/// <summary>One row of run idElab as 023's run log writes it. The log browser reads the rows by the company they carry, so it goes in AziendaBusiness too.</summary>
		public DIFF_log(int idElab, int nRiga, DateTime dataElab, string tipoElab, string utente, string esito, string note, int codCategoria, string dittaBusiness)
		{
			Id_Elab = idElab; NRiga = nRiga; DataElab = dataElab; TipoElab = tipoElab; Utente = utente;
			Esito = esito; Note = note; CodCategoria = codCategoria; DittaBusiness = dittaBusiness; AziendaBusiness = dittaBusiness;
		}

		public int Id_Elab { get; set; }
		public int NRiga { get; set; }
		public string AziendaBusiness { get; set; }
		public int CodCategoria { get; set; }
		public DateTime DataElab { get; set; }
		public string DittaBusiness { get; set; }
		public string Esito { get; set; }
		public string Note { get; set; }
		public string TipoElab { get; set; }
		public string Utente { get; set; }

		public struct Columns
		{
			public const string Id_Elab = "Id_Elab";
			public const string NRiga = "NRiga";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodCategoria = "CodCategoria";
			public const string DataElab = "DataElab";
			public const string DittaBusiness = "DittaBusiness";
			public const string Esito = "Esito";
			public const string Note = "Note";
			public const string TipoElab = "TipoElab";
			public const string Utente = "Utente";
		}

		public static DIFF_log_Collection GetByPk(object par_Id_Elab, object par_AziendaBusiness)
		{
			return Seleziona("Id_Elab = @Id AND AziendaBusiness = @Azienda ORDER BY NRiga", "@Id", par_Id_Elab, "@Azienda", par_AziendaBusiness);
		}

		/// <summary>The log browser passes an outcome code (W20) or a kind of outcome (I%, W%, E%).</summary>
		public static DIFF_log_Collection GetByEsito(object par_Id_Elab, object par_AziendaBusiness, object par_Esito)
		{
			return Seleziona("Id_Elab = @Id AND AziendaBusiness = @Azienda AND Esito LIKE @Esito ORDER BY NRiga", "@Id", par_Id_Elab, "@Azienda", par_AziendaBusiness, "@Esito", par_Esito);
		}

		/// <summary>Id of the next deferred-filing run.</summary>
		public static int GetProgressivoDIFF_log()
		{
			return Massimo("Id_Elab") + 1;
		}

		/// <summary>One row per run of the business database (its first row), newest first.</summary>
		public static DIFF_log_Collection GetByDataElabDistinct(object par_AziendaBusiness)
		{
			return Seleziona("AziendaBusiness = @Azienda AND NRiga = (SELECT MIN(l.NRiga) FROM DIFF_log l WHERE l.Id_Elab = DIFF_log.Id_Elab) ORDER BY DataElab DESC", "@Azienda", par_AziendaBusiness);
		}
	}

	[Serializable]
	public class DIFF_log_Collection : EntityTabella_Collection<DIFF_log>
	{
	}

	public class DIFF_log_Query : EntityTabella_Query<DIFF_log, DIFF_log_Collection>
	{
	}
}
