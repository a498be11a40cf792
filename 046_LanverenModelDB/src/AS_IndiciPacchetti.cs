/*
 * Maps AS_IndiciPacchetti, one row per XML index file of a storage package of a lot, keyed by
 * Id_Indice. Besides lookup by key, it gives the highest key in use and lists rows either by lot
 * and type or by type alone, both in ascending Id_Indice order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Index file (XML) of a storage package of a lot.
	/// </summary>
	public partial class AS_IndiciPacchetti : EntityTabella<AS_IndiciPacchetti, AS_IndiciPacchetti_Collection>
	{
		protected override string NomeTabella { get { return "AS_IndiciPacchetti"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id_Indice" }; } }

		public int? Id_Indice { get; set; }
		public string ClasseRaggruppamento { get; set; }
		public string CodiceAnagraficaDittaZalveNix { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public int? Codicelotto { get; set; }
		public DateTime? DataCreazione { get; set; }
		public string Esito { get; set; }
		public string FileXml { get; set; }
		public int? IdCampo { get; set; }
		public string Motivazione { get; set; }
		public string Tipo { get; set; }
		public int? TipoDocumento { get; set; }

		public struct Columns
		{
			public const string Id_Indice = "Id_Indice";
			public const string ClasseRaggruppamento = "ClasseRaggruppamento";
			public const string CodiceAnagraficaDittaZalveNix = "CodiceAnagraficaDittaZalveNix";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string Codicelotto = "Codicelotto";
			public const string DataCreazione = "DataCreazione";
			public const string Esito = "Esito";
			public const string FileXml = "FileXml";
			public const string IdCampo = "IdCampo";
			public const string Motivazione = "Motivazione";
			public const string Tipo = "Tipo";
			public const string TipoDocumento = "TipoDocumento";
		}

		public static AS_IndiciPacchetti GetByPk(object par_Id_Indice)
		{
			return GetByChiavi(par_Id_Indice);
		}

		/// <summary>
		/// Returns Massimo over Id_Indice. Unlike AS_LogConservazione, this class does not override
		/// ColonnaIdentity.
		/// </summary>
		public static int GetMaxCodice()
		{
			return Massimo("Id_Indice");
		}

		public static AS_IndiciPacchetti_Collection GetByCodicelottoTipo(object par_Codicelotto, object par_Tipo)
		{
			// ORDER BY is passed inside the condition text, the same way Riga in ASFD_Parametri
			// does it.
			return Seleziona("Codicelotto = @Lotto AND Tipo = @Tipo ORDER BY Id_Indice", "@Lotto", par_Codicelotto, "@Tipo", par_Tipo);
		}

		public static AS_IndiciPacchetti_Collection GetByTipo(object par_Tipo)
		{
			return Seleziona("Tipo = @Tipo ORDER BY Id_Indice", "@Tipo", par_Tipo);
		}
	}

	/// <summary>
	/// Typed collection and query subclasses that add nothing to their generic bases.
	/// </summary>
	[Serializable]
	public class AS_IndiciPacchetti_Collection : EntityTabella_Collection<AS_IndiciPacchetti>
	{
	}

	public class AS_IndiciPacchetti_Query : EntityTabella_Query<AS_IndiciPacchetti, AS_IndiciPacchetti_Collection>
	{
	}
}
