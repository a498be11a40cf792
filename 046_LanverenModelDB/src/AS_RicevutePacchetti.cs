/*
 * Maps the AS_RicevutePacchetti table onto the generic EntityTabella base. The class names the
 * table and its single key, Id_Ricevuta, and exposes one nullable property per column. Its lookups
 * by key, by maximum code and by lot delegate to inherited helpers. The empty collection and query
 * classes only close the generic base types over this entity.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Receipt of a storage package of a lot.
	/// </summary>
	public partial class AS_RicevutePacchetti : EntityTabella<AS_RicevutePacchetti, AS_RicevutePacchetti_Collection>
	{
		protected override string NomeTabella { get { return "AS_RicevutePacchetti"; } }
		/// <summary>
		/// Id_Ricevuta is the only key, so GetByPk passes a single value to GetByChiavi.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "Id_Ricevuta" }; } }

		public int? Id_Ricevuta { get; set; }
		public string ClasseRaggruppamento { get; set; }
		public string CodiceAnagraficaDittaZalveNix { get; set; }
		public int? CodiceCategoria { get; set; }
		public string CodiceDitta { get; set; }
		public int? Codicelotto { get; set; }
		public DateTime? DataCreazione { get; set; }
		public string Esito { get; set; }
		public string FileXml { get; set; }
		public int? IdCampo { get; set; }
		public int? TipoDocumento { get; set; }
		public string TipoRicevuta { get; set; }

		/// <summary>
		/// The constants match the property names exactly, including the lowercase "l" in
		/// Codicelotto.
		/// </summary>
		public struct Columns
		{
			public const string Id_Ricevuta = "Id_Ricevuta";
			public const string ClasseRaggruppamento = "ClasseRaggruppamento";
			public const string CodiceAnagraficaDittaZalveNix = "CodiceAnagraficaDittaZalveNix";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string Codicelotto = "Codicelotto";
			public const string DataCreazione = "DataCreazione";
			public const string Esito = "Esito";
			public const string FileXml = "FileXml";
			public const string IdCampo = "IdCampo";
			public const string TipoDocumento = "TipoDocumento";
			public const string TipoRicevuta = "TipoRicevuta";
		}

		public static AS_RicevutePacchetti GetByPk(object par_Id_Ricevuta)
		{
			return GetByChiavi(par_Id_Ricevuta);
		}

		public static int GetMaxCodice()
		{
			// The column name is passed to the inherited Massimo helper, which computes the
			// result.
			return Massimo("Id_Ricevuta");
		}

		public static AS_RicevutePacchetti_Collection GetByCodicelotto(object par_Codicelotto)
		{
			// The lot is sent as the @Lotto parameter rather than joined into the SQL, and the
			// receipts come back ordered by Id_Ricevuta.
			return Seleziona("Codicelotto = @Lotto ORDER BY Id_Ricevuta", "@Lotto", par_Codicelotto);
		}
	}

	[Serializable]
	public class AS_RicevutePacchetti_Collection : EntityTabella_Collection<AS_RicevutePacchetti>
	{
	}

	public class AS_RicevutePacchetti_Query : EntityTabella_Query<AS_RicevutePacchetti, AS_RicevutePacchetti_Collection>
	{
	}
}
