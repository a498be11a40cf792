/*
 * Maps the header that links a category to an e-mail type; DefaultArchiviazioneManuale holds 'S'
 * or 'N' when written by Outlook_Mappatura_Dettaglio.Salva. Reads list a category's types or the
 * headers flagged 'S' for a type. DeleteAll removes a header together with its detail rows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which category an e-mail of a type is filed into from Outlook.
	/// </summary>
	public partial class Outlook_Mappatura_Testata : EntityTabella<Outlook_Mappatura_Testata, Outlook_Mappatura_Testata_Collection>
	{
		protected override string NomeTabella { get { return "Outlook_Mappatura_Testata"; } }
		protected override string[] ChiaviPrimarie { get { return new string[] { "Codicecategoria", "TipoEmail" }; } }

		public int? Codicecategoria { get; set; }
		public string TipoEmail { get; set; }
		public string DefaultArchiviazioneManuale { get; set; }

		public struct Columns
		{
			public const string Codicecategoria = "Codicecategoria";
			public const string TipoEmail = "TipoEmail";
			public const string DefaultArchiviazioneManuale = "DefaultArchiviazioneManuale";
		}

		public static Outlook_Mappatura_Testata GetByPk(object par_Codicecategoria, object par_TipoEmail)
		{
			return GetByChiavi(par_Codicecategoria, par_TipoEmail);
		}

		public static Outlook_Mappatura_Testata_Collection GetByCategoria(object par_Codicecategoria)
		{
			return Seleziona("Codicecategoria = @Cat ORDER BY TipoEmail", "@Cat", par_Codicecategoria);
		}

		public static Outlook_Mappatura_Testata_Collection GetDefaultByTipo(object par_TipoEmail)
		{
			// Returns a collection, not one row. Outlook_Mappatura_Dettaglio.Salva clears the
			// type's other flags when it sets one, so after such a save only one row carries 'S'.
			return Seleziona("TipoEmail = @Tipo AND DefaultArchiviazioneManuale = 'S'", "@Tipo", par_TipoEmail);
		}

		public void DeleteAll()
		{
			// The details go first, chosen by this row's own key values; the header is deleted
			// next, in a separate statement.
			Esegui("DELETE Outlook_Mappatura_Dettaglio WHERE Codicecategoria = @Cat AND TipoEmail = @Tipo", "@Cat", Codicecategoria, "@Tipo", TipoEmail);
			Delete();
		}
	}

	[Serializable]
	public class Outlook_Mappatura_Testata_Collection : EntityTabella_Collection<Outlook_Mappatura_Testata>
	{
	}

	public class Outlook_Mappatura_Testata_Query : EntityTabella_Query<Outlook_Mappatura_Testata, Outlook_Mappatura_Testata_Collection>
	{
	}
}
