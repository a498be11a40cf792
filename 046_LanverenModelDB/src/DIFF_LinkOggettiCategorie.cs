/*
 * Maps DIFF_LinkOggettiCategorie rows. Each row links a business object of a company and type,
 * within a series and register, to a category, and carries filing flags and a business table.
 * Every finder builds a parameterised WHERE condition and passes it to the inherited Seleziona or
 * GetByChiavi. The list helpers run those finders and merge the results in memory, so they issue
 * one query per call or per type given. The collection and query classes add nothing to their
 * generic bases.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Category a business object is filed into by deferred filing.
	/// </summary>
	public partial class DIFF_LinkOggettiCategorie : EntityTabella<DIFF_LinkOggettiCategorie, DIFF_LinkOggettiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "DIFF_LinkOggettiCategorie"; } }
		/// <summary>
		/// The six key columns, in the order GetByPk passes its arguments.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "AziendaBusiness", "CodOggetto", "TipologiaOggetto", "CodCategoria", "Serie", "Registro" }; } }

		public string AziendaBusiness { get; set; }
		public string CodOggetto { get; set; }
		public string TipologiaOggetto { get; set; }
		public int? CodCategoria { get; set; }
		public string Serie { get; set; }
		public string Registro { get; set; }
		public string ArchiviazioneAutomatica { get; set; }
		public string ArchiviazioneConBarcode { get; set; }
		public string FascicoloAutomatico { get; set; }
		public int? ProgressivoTipo { get; set; }
		public string TabellaGestionale { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodOggetto = "CodOggetto";
			public const string TipologiaOggetto = "TipologiaOggetto";
			public const string CodCategoria = "CodCategoria";
			public const string Serie = "Serie";
			public const string Registro = "Registro";
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
			public const string ArchiviazioneConBarcode = "ArchiviazioneConBarcode";
			public const string FascicoloAutomatico = "FascicoloAutomatico";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string TabellaGestionale = "TabellaGestionale";
		}

		/// <summary>
		/// Arguments follow the ChiaviPrimarie order, so swapping two of them looks up a different
		/// key.
		/// </summary>
		public static DIFF_LinkOggettiCategorie GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro)
		{
			return GetByChiavi(par_AziendaBusiness, par_CodOggetto, par_TipologiaOggetto, par_CodCategoria, par_Serie, par_Registro);
		}

		public static DIFF_LinkOggettiCategorie_Collection GetByAziendaBusCodOggetto(object par_AziendaBusiness, object par_CodOggetto)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto);
		}

		public static DIFF_LinkOggettiCategorie_Collection GetByAzCodOggTipOgg(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto);
		}

		/// <summary>
		/// SQL "&lt;&gt;" is never true against NULL. Rows with no CodCategoria are left out, and a
		/// null par_CodCategoria returns no rows at all. Here the category parameter comes last,
		/// after series and register.
		/// </summary>
		public static DIFF_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_Serie, object par_Registro, object par_CodCategoria)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND Serie = @Serie AND Registro = @Registro AND CodCategoria <> @Cat",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@Serie", par_Serie, "@Registro", par_Registro, "@Cat", par_CodCategoria);
		}

		/// <summary>Links of the object, type, series and register to another category.</summary>
		public static DIFF_LinkOggettiCategorie_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro)
		{
			// This method takes the category before series and register, so the call reorders the
			// arguments to fit GetByDiversoDaCategoria.
			return GetByDiversoDaCategoria(par_AziendaBusiness, par_CodOggetto, par_TipologiaOggetto, par_Serie, par_Registro, par_CodCategoria);
		}

		/// <summary>Business tables the object's links of the type read from.</summary>
		public static List<string> GetTabelleGestionale(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto)
		{
			List<string> res = new List<string>();
			// Skips null or empty tables and keeps first-seen order without repeats. For example,
			// links with tables "A", "", "B", "A" give ["A", "B"].
			foreach (DIFF_LinkOggettiCategorie l in GetByAzCodOggTipOgg(par_AziendaBusiness, par_CodOggetto, par_TipologiaOggetto))
				if (!string.IsNullOrEmpty(l.TabellaGestionale) && !res.Contains(l.TabellaGestionale)) res.Add(l.TabellaGestionale);
			return res;
		}

		/// <summary>Links of the object for any of the types given.</summary>
		public static DIFF_LinkOggettiCategorie_Collection GetByAziendaOggettoTipodocumento(object par_AziendaBusiness, object par_CodOggetto, List<string> tipiOggetto)
		{
			DIFF_LinkOggettiCategorie_Collection res = new DIFF_LinkOggettiCategorie_Collection();
			// A null list gives an empty collection. Each type runs its own query, so a type
			// listed twice adds its rows twice.
			foreach (string tipo in tipiOggetto ?? new List<string>())
				res.AddRange(GetByAzCodOggTipOgg(par_AziendaBusiness, par_CodOggetto, tipo));
			return res;
		}

		public static DIFF_LinkOggettiCategorie_Collection GetByAziendaCodOggettoTipoOggettoCategoria(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND CodCategoria = @Cat",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@Cat", par_CodCategoria);
		}

		/// <summary>
		/// True only when the count Delete returns is above zero.
		/// </summary>
		public bool DeletePers()
		{
			return Delete() > 0;
		}
	}

	[Serializable]
	public class DIFF_LinkOggettiCategorie_Collection : EntityTabella_Collection<DIFF_LinkOggettiCategorie>
	{
	}

	public class DIFF_LinkOggettiCategorie_Query : EntityTabella_Query<DIFF_LinkOggettiCategorie, DIFF_LinkOggettiCategorie_Collection>
	{
	}
}
