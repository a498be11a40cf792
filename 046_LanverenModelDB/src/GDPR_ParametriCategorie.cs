/*
 * Maps GDPR_ParametriCategorie, keyed by CodiceCategoria and CodiceGruppo, whose Evento columns
 * hold per-event settings for a category and group. The two list methods join TestataProspettiva
 * to fill the DescrizioneCategoria property, which is not a column of the table. Both lists are
 * sorted by that description.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A row of the GDPR_ParametriCategorie table.
	/// </summary>
	public partial class GDPR_ParametriCategorie : EntityTabella<GDPR_ParametriCategorie, GDPR_ParametriCategorie_Collection>
	{
		protected override string NomeTabella { get { return "GDPR_ParametriCategorie"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodiceCategoria", "CodiceGruppo" }; } }

		public int? CodiceCategoria { get; set; }
		public string CodiceGruppo { get; set; }
		/// <summary>
		/// Marked NonColonna, so it is not treated as a table column and is filled only by queries
		/// that return a DescrizioneCategoria field, such as the two joins below.
		/// </summary>
		[NonColonna] public string DescrizioneCategoria { get; set; }
		public string EventoCancellazione { get; set; }
		public string EventoExport { get; set; }
		public string EventoInserimento { get; set; }
		public string EventoModifica { get; set; }
		public string EventoStampa { get; set; }
		public string EventoVisualizzazione { get; set; }

		public struct Columns
		{
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceGruppo = "CodiceGruppo";
			public const string DescrizioneCategoria = "DescrizioneCategoria";
			public const string EventoCancellazione = "EventoCancellazione";
			public const string EventoExport = "EventoExport";
			public const string EventoInserimento = "EventoInserimento";
			public const string EventoModifica = "EventoModifica";
			public const string EventoStampa = "EventoStampa";
			public const string EventoVisualizzazione = "EventoVisualizzazione";
		}

		public static GDPR_ParametriCategorie GetByPk(object par_CodiceCategoria, object par_CodiceGruppo)
		{
			return GetByChiavi(par_CodiceCategoria, par_CodiceGruppo);
		}

		/// <summary>All rows with the description of their category.</summary>
		public static GDPR_ParametriCategorie_Collection GetAllCollectionDecodifica()
		{
			// The LEFT OUTER JOIN keeps rows whose CodiceCategoria has no TestataProspettiva row.
			// Their description stays NULL, and they sort before the others.
			return GetByDataReader(Comando("SELECT p.*, t.Descrizione AS DescrizioneCategoria FROM GDPR_ParametriCategorie p LEFT OUTER JOIN TestataProspettiva t ON t.Codice = p.CodiceCategoria ORDER BY t.Descrizione"));
		}

		public static GDPR_ParametriCategorie_Collection GetAllByCodiceGruppo(object par_CodiceGruppo)
		{
			// Same join, restricted to one CodiceGruppo through a parameter.
			return GetByDataReader(Comando("SELECT p.*, t.Descrizione AS DescrizioneCategoria FROM GDPR_ParametriCategorie p LEFT OUTER JOIN TestataProspettiva t ON t.Codice = p.CodiceCategoria WHERE p.CodiceGruppo = @CodiceGruppo ORDER BY t.Descrizione", "@CodiceGruppo", par_CodiceGruppo));
		}
	}

	[Serializable]
	public class GDPR_ParametriCategorie_Collection : EntityTabella_Collection<GDPR_ParametriCategorie>
	{
	}

	public class GDPR_ParametriCategorie_Query : EntityTabella_Query<GDPR_ParametriCategorie, GDPR_ParametriCategorie_Collection>
	{
	}
}
