/*
 * Maps the RicercaDettaglio table onto the generic EntityTabella base. Each row belongs to a
 * search header, identified by IdTestataRicerca, and is numbered within it by IdProgressivo. A row
 * holds the field, operator and up to two values of one condition. GetByPk reads one condition,
 * and GetByIdTestataRicerca reads all conditions of a header.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// A condition of a saved search.
	/// </summary>
	public partial class RicercaDettaglio : EntityTabella<RicercaDettaglio, RicercaDettaglio_Collection>
	{
		protected override string NomeTabella { get { return "RicercaDettaglio"; } }
		/// <summary>
		/// Both key columns are needed to identify a row, and GetByPk takes them in this order:
		/// header id first, then the row number.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "IdTestataRicerca", "IdProgressivo" }; } }

		public int? IdTestataRicerca { get; set; }
		public int? IdProgressivo { get; set; }
		public string ElencoCategorie { get; set; }
		public string NomeCampoSistema { get; set; }
		public string NomeMetadato { get; set; }
		public string Operatore { get; set; }
		public string Tipo { get; set; }
		public string ValoreRicerca1 { get; set; }
		public string ValoreRicerca2 { get; set; }

		public struct Columns
		{
			public const string IdTestataRicerca = "IdTestataRicerca";
			public const string IdProgressivo = "IdProgressivo";
			public const string ElencoCategorie = "ElencoCategorie";
			public const string NomeCampoSistema = "NomeCampoSistema";
			public const string NomeMetadato = "NomeMetadato";
			public const string Operatore = "Operatore";
			public const string Tipo = "Tipo";
			public const string ValoreRicerca1 = "ValoreRicerca1";
			public const string ValoreRicerca2 = "ValoreRicerca2";
		}

		public static RicercaDettaglio GetByPk(object par_IdTestataRicerca, object par_IdProgressivo)
		{
			return GetByChiavi(par_IdTestataRicerca, par_IdProgressivo);
		}

		public static RicercaDettaglio_Collection GetByIdTestataRicerca(object par_IdTestataRicerca)
		{
			// Conditions come sorted by IdProgressivo, so callers get them in the order they were
			// numbered within the header.
			return Seleziona("IdTestataRicerca = @Id ORDER BY IdProgressivo", "@Id", par_IdTestataRicerca);
		}
	}

	[Serializable]
	public class RicercaDettaglio_Collection : EntityTabella_Collection<RicercaDettaglio>
	{
	}

	public class RicercaDettaglio_Query : EntityTabella_Query<RicercaDettaglio, RicercaDettaglio_Collection>
	{
	}
}
