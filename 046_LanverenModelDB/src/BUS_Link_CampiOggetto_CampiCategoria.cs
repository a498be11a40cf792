/*
 * Records, per business database, object, progressive, category, series and register, which
 * business-object field (NomeCampoBus) fills which category field (CodiceCampoBed). Its
 * seven-column key extends the link key of BUS_LinkOggettiCategorie with CodiceCampoBed, so the
 * rows under one link form that link's field map. The finders read the map at different widths by
 * passing WHERE fragments to Seleziona, while GetByPk goes through GetByChiavi with the values in
 * key order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which field of a business object fills which field of the category.
	/// </summary>
	public partial class BUS_Link_CampiOggetto_CampiCategoria : EntityTabella<BUS_Link_CampiOggetto_CampiCategoria, BUS_Link_CampiOggetto_CampiCategoria_Collection>
	{
		protected override string NomeTabella { get { return "BUS_Link_CampiOggetto_CampiCategoria"; } }
		/// <summary>
		/// The key columns of BUS_LinkOggettiCategorie plus CodiceCampoBed, in this order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "AziendaBusiness", "CodOggetto", "ProgressivoTipo", "CodCategoria", "CodiceCampoBed", "Serie", "Registro" }; } }

		public string AziendaBusiness { get; set; }
		public string CodOggetto { get; set; }
		public int? ProgressivoTipo { get; set; }
		public int? CodCategoria { get; set; }
		public int? CodiceCampoBed { get; set; }
		public string Serie { get; set; }
		public string Registro { get; set; }
		public string NomeCampoBus { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodOggetto = "CodOggetto";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string CodCategoria = "CodCategoria";
			public const string CodiceCampoBed = "CodiceCampoBed";
			public const string Serie = "Serie";
			public const string Registro = "Registro";
			public const string NomeCampoBus = "NomeCampoBus";
		}

		public static BUS_Link_CampiOggetto_CampiCategoria GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
		{
			// Arguments are forwarded in the same order as ChiaviPrimarie.
			return GetByChiavi(par_AziendaBusiness, par_CodOggetto, par_ProgressivoTipo, par_CodCategoria, par_CodiceCampoBed, par_Serie, par_Registro);
		}

		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(object par_AziendaBusiness)
		{
			return Seleziona("AziendaBusiness = @Azienda", "@Azienda", par_AziendaBusiness);
		}

		/// <summary>
		/// Leaves out CodOggetto, Serie and Registro, so the fields of every object linked to the
		/// category under this progressive come back together.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(object par_AziendaBusiness, object par_CodCategoria, object par_ProgressivoTipo)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodCategoria = @CodCategoria AND ProgressivoTipo = @Progr", "@Azienda", par_AziendaBusiness, "@CodCategoria", par_CodCategoria, "@Progr", par_ProgressivoTipo);
		}

		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(object par_AziendaBusiness, object par_CodCategoria, object par_CodOggetto, object par_ProgressivoTipo)
		{
			// Adds CodOggetto to the previous lookup but still spans every series and register.
			return Seleziona("AziendaBusiness = @Azienda AND CodCategoria = @CodCategoria AND CodOggetto = @CodOggetto AND ProgressivoTipo = @Progr", "@Azienda", par_AziendaBusiness, "@CodCategoria", par_CodCategoria, "@CodOggetto", par_CodOggetto, "@Progr", par_ProgressivoTipo);
		}

		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByTestata(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria, object par_ProgressivoTipo, object par_Registro, object par_Serie)
		{
			// Matches every key column except CodiceCampoBed, which gives the full field map of
			// one link. The argument list ends with Registro before Serie, the reverse of the key
			// order.
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND CodCategoria = @CodCategoria AND ProgressivoTipo = @Progr AND Registro = @Registro AND Serie = @Serie",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@CodCategoria", par_CodCategoria, "@Progr", par_ProgressivoTipo, "@Registro", par_Registro, "@Serie", par_Serie);
		}

		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByCodCatCodiceCampoBed(object par_CodCategoria, object par_CodiceCampoBed)
		{
			// No business database condition: finds every row that uses this category field, in
			// any business database.
			return Seleziona("CodCategoria = @CodCategoria AND CodiceCampoBed = @Campo", "@CodCategoria", par_CodCategoria, "@Campo", par_CodiceCampoBed);
		}
	}

	[Serializable]
	public class BUS_Link_CampiOggetto_CampiCategoria_Collection : EntityTabella_Collection<BUS_Link_CampiOggetto_CampiCategoria>
	{
	}

	public class BUS_Link_CampiOggetto_CampiCategoria_Query : EntityTabella_Query<BUS_Link_CampiOggetto_CampiCategoria, BUS_Link_CampiOggetto_CampiCategoria_Collection>
	{
	}
}
