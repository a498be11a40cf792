/*
 * Stores, for a category and e-mail type, the business objects proposed by default, keyed by all
 * three codes. Both reads share one SELECT joined to BUS_Oggetti, which also fills the two
 * NonColonna properties. One read filters by category and type, the other by object and type.
 * Salva rewrites a category-type pair by deleting it and inserting the given rows inside one
 * transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Business object proposed by default when an e-mail of a type is filed into a category from Outlook.
	/// </summary>
	public partial class Outlook_Business_Default : EntityTabella<Outlook_Business_Default, Outlook_Business_Default_Collection>
	{
		protected override string NomeTabella { get { return "Outlook_Business_Default"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codicecategoria", "TipoEmail", "CodiceBusOggetti" }; } }

		public int? Codicecategoria { get; set; }
		public string TipoEmail { get; set; }
		public string CodiceBusOggetti { get; set; }
		/// <summary>
		/// These are not table columns; they are filled from the aliases in SqlConOggetti.
		/// </summary>
		[NonColonna] public string Descrizione { get; set; }
		[NonColonna] public string Selezionato { get; set; }

		public struct Columns
		{
			public const string Codicecategoria = "Codicecategoria";
			public const string TipoEmail = "TipoEmail";
			public const string CodiceBusOggetti = "CodiceBusOggetti";
			public const string Descrizione = "Descrizione";
			public const string Selezionato = "Selezionato";
		}

		public static Outlook_Business_Default GetByPk(object par_Codicecategoria, object par_TipoEmail, object par_CodiceBusOggetti)
		{
			return GetByChiavi(par_Codicecategoria, par_TipoEmail, par_CodiceBusOggetti);
		}

		/// <summary>
		/// The LEFT OUTER JOIN keeps defaults whose object has no BUS_Oggetti row, with a null
		/// Descrizione. Selezionato is always 'S', since every row read here is a stored default.
		/// </summary>
		private const string SqlConOggetti = "SELECT d.*, o.Descrizione, 'S' AS Selezionato FROM Outlook_Business_Default d LEFT OUTER JOIN BUS_Oggetti o ON o.Codice = d.CodiceBusOggetti";

		public static Outlook_Business_Default_Collection GetDefaultBusinessForCategoriaTipo(object par_Codicecategoria, object par_TipoEmail)
		{
			return GetByDataReader(Comando(SqlConOggetti + " WHERE d.Codicecategoria = @Cat AND d.TipoEmail = @Tipo", "@Cat", par_Codicecategoria, "@Tipo", par_TipoEmail));
		}

		public static Outlook_Business_Default_Collection GetDefaultBusinessForOggettoTipo(object par_CodiceBusOggetti, object par_TipoEmail)
		{
			return GetByDataReader(Comando(SqlConOggetti + " WHERE d.CodiceBusOggetti = @Ogg AND d.TipoEmail = @Tipo", "@Ogg", par_CodiceBusOggetti, "@Tipo", par_TipoEmail));
		}

		/// <summary>Replaces the defaults of the category and e-mail type with those given.</summary>
		public static void Salva(Outlook_Business_Default_Collection righe, object par_Codicecategoria, object par_TipoEmail)
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			// The delete is queued first, so the inserts below don't meet the old keys.
			coll.AddCommand(Comando("DELETE Outlook_Business_Default WHERE Codicecategoria = @Cat AND TipoEmail = @Tipo", "@Cat", par_Codicecategoria, "@Tipo", par_TipoEmail));
			// A null righe leaves only the delete, which clears the pair. Each row is inserted
			// with its own key values; the parameters only choose what is deleted.
			foreach (Outlook_Business_Default r in righe ?? new Outlook_Business_Default_Collection())
				coll.AddCommand(r.GetInsertCommand());
			TnetSql.ExecuteTransaction(coll);
		}
	}

	[Serializable]
	public class Outlook_Business_Default_Collection : EntityTabella_Collection<Outlook_Business_Default>
	{
	}

	public class Outlook_Business_Default_Query : EntityTabella_Query<Outlook_Business_Default, Outlook_Business_Default_Collection>
	{
	}
}
