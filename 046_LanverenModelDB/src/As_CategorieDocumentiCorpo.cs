/*
 * Reads a view that joins each field of a document category with the storage metadata it feeds,
 * and saves the category's link to a storage document type from those rows. The entity fetches the
 * fields of one category in display order. The collection's Save rewrites the category row and its
 * field links from whatever rows it holds, so a caller first loads or edits the collection and
 * then saves it. The whole write is built as one list of commands before any of them runs.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Read-only view: the category fields with the storage metadata they fill.
	/// </summary>
	public partial class As_CategorieDocumentiCorpo : EntityTabella<As_CategorieDocumentiCorpo, As_CategorieDocumentiCorpo_Collection>
	{
		protected override string NomeTabella { get { return "As_CategorieDocumentiCorpo"; } }
		/// <summary>
		/// The view is keyed by category and field number; GetByPk passes them in that order.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "CodCategoria", "NumCampo" }; } }

		public int? CodCategoria { get; set; }
		public int? NumCampo { get; set; }
		public string CampoAggiuntivo { get; set; }
		public string CampoCategoriaObbligatorio { get; set; }
		public string CampoControlloProgrLottoPrecedenti { get; set; }
		public string CampoDiSistema { get; set; }
		public string CampoRottura { get; set; }
		public string CategoriaDescrizione { get; set; }
		public short? CategoriaLunghezza { get; set; }
		public string CategoriaTipo { get; set; }
		public string ChiavePrimaria { get; set; }
		public int? CodCampo { get; set; }
		public int? CodCampoCategoria { get; set; }
		public int? CodCampoTipoDocumento { get; set; }
		public int? CodGruppo { get; set; }
		public int? CodScheda { get; set; }
		public int? CodTabella { get; set; }
		public int? CodTipoDocumento { get; set; }
		public string CodiceMetadatoPostel { get; set; }
		public string DataFineValiditaDocumenti { get; set; }
		public string DataInizioValiditaDocumenti { get; set; }
		public string Descrizione { get; set; }
		public string DescrizioneTabellaBase { get; set; }
		public int? Expr10 { get; set; }
		public short? Lunghezza { get; set; }
		public string Metadato { get; set; }
		public string NascondiAdUtente { get; set; }
		public string Nome { get; set; }
		public string Obbligatorio { get; set; }
		public int? Posizione { get; set; }
		public string ProgressivoDataA { get; set; }
		public string ProgressivoDataDa { get; set; }
		public string ProgressivoNumerico { get; set; }
		public string Tipo { get; set; }
		public string Univoco { get; set; }
		public string ValDefault { get; set; }
		public string Visibile { get; set; }
		public string ammettiSpazio { get; set; }

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string NumCampo = "NumCampo";
			public const string CampoAggiuntivo = "CampoAggiuntivo";
			public const string CampoCategoriaObbligatorio = "CampoCategoriaObbligatorio";
			public const string CampoControlloProgrLottoPrecedenti = "CampoControlloProgrLottoPrecedenti";
			public const string CampoDiSistema = "CampoDiSistema";
			public const string CampoRottura = "CampoRottura";
			public const string CategoriaDescrizione = "CategoriaDescrizione";
			public const string CategoriaLunghezza = "CategoriaLunghezza";
			public const string CategoriaTipo = "CategoriaTipo";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string CodCampo = "CodCampo";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodCampoTipoDocumento = "CodCampoTipoDocumento";
			public const string CodGruppo = "CodGruppo";
			public const string CodScheda = "CodScheda";
			public const string CodTabella = "CodTabella";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodiceMetadatoPostel = "CodiceMetadatoPostel";
			public const string DataFineValiditaDocumenti = "DataFineValiditaDocumenti";
			public const string DataInizioValiditaDocumenti = "DataInizioValiditaDocumenti";
			public const string Descrizione = "Descrizione";
			public const string DescrizioneTabellaBase = "DescrizioneTabellaBase";
			public const string Expr10 = "Expr10";
			public const string Lunghezza = "Lunghezza";
			public const string Metadato = "Metadato";
			public const string NascondiAdUtente = "NascondiAdUtente";
			public const string Nome = "Nome";
			public const string Obbligatorio = "Obbligatorio";
			public const string Posizione = "Posizione";
			public const string ProgressivoDataA = "ProgressivoDataA";
			public const string ProgressivoDataDa = "ProgressivoDataDa";
			public const string ProgressivoNumerico = "ProgressivoNumerico";
			public const string Tipo = "Tipo";
			public const string Univoco = "Univoco";
			public const string ValDefault = "ValDefault";
			public const string Visibile = "Visibile";
			public const string ammettiSpazio = "ammettiSpazio";
		}

		public static As_CategorieDocumentiCorpo GetByPk(object par_CodCategoria, object par_NumCampo)
		{
			return GetByChiavi(par_CodCategoria, par_NumCampo);
		}

		public static As_CategorieDocumentiCorpo_Collection GetByCodiceCategoria(object par_CodCategoria, bool bVisualizzaCampoSistema)
		{
			// When bVisualizzaCampoSistema is false, rows flagged CampoDiSistema = 'S' are left
			// out. ISNULL makes a null flag count as 'N', so unflagged fields stay. For example,
			// fields with flags 'S', null and 'N' give three rows when the flag is true and two
			// when it is false. Rows come ordered by Posizione.
			return Seleziona("CodCategoria = @Cat" + (bVisualizzaCampoSistema ? "" : " AND ISNULL(CampoDiSistema, 'N') <> 'S'") + " ORDER BY Posizione", "@Cat", par_CodCategoria);
		}
	}

	[Serializable]
	public class As_CategorieDocumentiCorpo_Collection : EntityTabella_Collection<As_CategorieDocumentiCorpo>
	{
		/// <summary>Stores the category's storage document type (AS_Categorie) and the links of its fields
		/// to the type's metadata (AS_CampiCategorie) as these rows give them; with bRendiObbligatori the
		/// category fields linked to mandatory metadata become mandatory.</summary>
		public bool Save(int codiceCategoria, int codTipoDocumento, string codClasseRaggruppamento, bool bRendiObbligatori, ref string Err)
		{
			// Any exception, whether from building the commands or from running them, is caught;
			// its message goes to Err and the method returns false.
			try
			{
				TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
				// The deletes come first in the list so the category and its links are rebuilt
				// from these rows only, and links from an earlier save do not survive. With an
				// empty collection the category row is still rewritten, with no links.
				System.Data.SqlClient.SqlCommand del = new System.Data.SqlClient.SqlCommand("DELETE AS_CampiCategorie WHERE CodCategoria = @Cat; DELETE AS_Categorie WHERE CodCategoria = @Cat");
				del.Parameters.AddWithValue("@Cat", codiceCategoria);
				coll.AddCommand(del);
				// The category row takes the document type and grouping class from the arguments,
				// not from the rows.
				coll.AddCommand(new AS_Categorie { CodCategoria = codiceCategoria, CodTipoDocumento = codTipoDocumento, CodClasseRaggruppamento = codClasseRaggruppamento }.GetInsertCommand());
				foreach (As_CategorieDocumentiCorpo r in this)
				{
					// A row lacking either the category field code or the document type field code
					// has no link to save and no mandatory update, so it is skipped.
					if (!r.CodCampoCategoria.HasValue || !r.CodCampoTipoDocumento.HasValue) continue;
					coll.AddCommand(new AS_CampiCategorie { CodCategoria = codiceCategoria, CodCampoCategoria = r.CodCampoCategoria, CodCampoTipoDocumento = r.CodCampoTipoDocumento }.GetInsertCommand());
					// Only the exact string "S" counts. The update only ever sets 'S', so with
					// bRendiObbligatori false, or for fields whose metadata is not mandatory, the
					// existing flag in StrutturaProspettive stays as it was.
					if (bRendiObbligatori && r.Obbligatorio == "S")
					{
						// The category code is matched against CodScheda and the category field
						// code against NumCampo. Example: take a row with CodCampoCategoria 3,
						// CodCampoTipoDocumento 7 and Obbligatorio "S", saved for category 12 with
						// bRendiObbligatori true. It adds a link insert (12, 3, 7) and an update
						// of the row with CodScheda 12 and NumCampo 3.
						System.Data.SqlClient.SqlCommand obb = new System.Data.SqlClient.SqlCommand("UPDATE StrutturaProspettive SET Obbligatorio = 'S' WHERE CodScheda = @Cat AND NumCampo = @Num");
						obb.Parameters.AddWithValue("@Cat", codiceCategoria);
						obb.Parameters.AddWithValue("@Num", r.CodCampoCategoria.Value);
						coll.AddCommand(obb);
					}
				}
				// All commands go to TnetSql.ExecuteTransaction in a single call, after the whole
				// list is built.
				TnetSql.ExecuteTransaction(coll);
				return true;
			}
			catch (Exception ex)
			{
				Err = ex.Message;
				return false;
			}
		}
	}

	public class As_CategorieDocumentiCorpo_Query : EntityTabella_Query<As_CategorieDocumentiCorpo, As_CategorieDocumentiCorpo_Collection>
	{
	}
}
