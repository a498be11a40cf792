/*
 * Reads and writes the rows that link a business object to a document category for one business
 * database, series and register. The static finders each build a WHERE fragment with named
 * parameters and pass it to Seleziona from the EntityTabella base. Primo reduces a result to a
 * single link, while Scalare and Esegui run single-value queries and direct updates. The copy
 * methods read the links of one business database, overwrite the business database code and queue
 * an insert only for keys not yet present, then run the queue through ExecuteTransaction. The
 * instance updates rewrite key columns of a row that is located by its old values.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Which category a business object files into (per business database, series and register).
	/// </summary>
	public partial class BUS_LinkOggettiCategorie : EntityTabella<BUS_LinkOggettiCategorie, BUS_LinkOggettiCategorie_Collection>
	{
		protected override string NomeTabella { get { return "BUS_LinkOggettiCategorie"; } }
		/// <summary>
		/// These six key columns are the same six that Update adds to its SET list when missing and
		/// matches in its WHERE.
		/// </summary>
		protected override string[] ChiaviPrimarie { get { return new string[] { "AziendaBusiness", "CodOggetto", "ProgressivoTipo", "CodCategoria", "Serie", "Registro" }; } }

		public string AziendaBusiness { get; set; }
		public string CodOggetto { get; set; }
		/// <summary>
		/// Numbers the links of one object within a business database; BUS_Oggetti.GetMax hands out
		/// MAX + 1 for it, so the first link gets 1.
		/// </summary>
		public int? ProgressivoTipo { get; set; }
		public int? CodCategoria { get; set; }
		public string Serie { get; set; }
		public string Registro { get; set; }
		public string ArchiviazioneAutomatica { get; set; }
		public string ArchiviazioneAutomaticaMassiva { get; set; }
		public string ArchiviazioneConBarcode { get; set; }
		public string FascicoliAutomaticiContabilizzazione { get; set; }
		public string FascicoloAutomatico { get; set; }
		/// <summary>
		/// SQL condition text; GetChekVerificaWhereFascicoloAutomatico wraps it in parentheses and
		/// ANDs it to the key match. Finders compare it with ISNULL(..., '') on both sides, so a
		/// NULL in the row and an empty-string argument count as equal.
		/// </summary>
		public string FiltroWhere { get; set; }
		public string TabellaGestionale { get; set; }
		public string TipologiaOggetto { get; set; }
		public int? wmt_Codice { get; set; }

		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodOggetto = "CodOggetto";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string CodCategoria = "CodCategoria";
			public const string Serie = "Serie";
			public const string Registro = "Registro";
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
			public const string ArchiviazioneAutomaticaMassiva = "ArchiviazioneAutomaticaMassiva";
			public const string ArchiviazioneConBarcode = "ArchiviazioneConBarcode";
			public const string FascicoliAutomaticiContabilizzazione = "FascicoliAutomaticiContabilizzazione";
			public const string FascicoloAutomatico = "FascicoloAutomatico";
			public const string FiltroWhere = "FiltroWhere";
			public const string TabellaGestionale = "TabellaGestionale";
			public const string TipologiaOggetto = "TipologiaOggetto";
			public const string wmt_Codice = "wmt_Codice";
		}

		/// <summary>
		/// Every link of one business database, with no ORDER BY, so the order is whatever the
		/// database returns.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness)
		{
			return Seleziona("AziendaBusiness = @Azienda", "@Azienda", par_AziendaBusiness);
		}

		/// <summary>
		/// All links of one object in one business database, across every progressive, category,
		/// series and register.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness, object par_CodOggetto)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto);
		}

		/// <summary>
		/// Matches every key column except ProgressivoTipo, plus TipologiaOggetto and FiltroWhere,
		/// so it can return several links that differ only in the progressive.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria, object par_TipologiaOggetto, object par_Serie, object par_Registro, object par_FiltroWhere)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND CodCategoria = @CodCategoria AND TipologiaOggetto = @Tipologia AND Serie = @Serie AND Registro = @Registro AND ISNULL(FiltroWhere, '') = ISNULL(@FiltroWhere, '')",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@CodCategoria", par_CodCategoria, "@Tipologia", par_TipologiaOggetto, "@Serie", par_Serie, "@Registro", par_Registro, "@FiltroWhere", par_FiltroWhere);
		}

		/// <summary>
		/// No business database condition: returns the object's links in every business database.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetAllCollectionByCodOggetto(object par_CodOggetto)
		{
			return Seleziona("CodOggetto = @CodOggetto", "@CodOggetto", par_CodOggetto);
		}

		/// <summary>
		/// Plain alias of the two-argument GetAllCollection.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetByAziendaOggetto(object par_AziendaBusiness, object par_CodOggetto)
		{
			return GetAllCollection(par_AziendaBusiness, par_CodOggetto);
		}

		/// <summary>
		/// Answers only whether at least one link exists for the business database, object and
		/// category; the rows themselves are dropped after Count.
		/// </summary>
		public static bool GetByAziendaOggettoCategoria(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND CodCategoria = @CodCategoria", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@CodCategoria", par_CodCategoria).Count > 0;
		}

		/// <summary>
		/// Matches the six key columns and also FiltroWhere, which is not in ChiaviPrimarie, so a
		/// row with the same key but another filter is not found. The copy methods use a null
		/// result to decide that the key is missing.
		/// </summary>
		public static BUS_LinkOggettiCategorie GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_Serie, object par_Registro, object par_FiltroWhere)
		{
			return Primo(Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND ProgressivoTipo = @Progr AND CodCategoria = @CodCategoria AND Serie = @Serie AND Registro = @Registro AND ISNULL(FiltroWhere, '') = ISNULL(@FiltroWhere, '')",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Progr", par_ProgressivoTipo, "@CodCategoria", par_CodCategoria, "@Serie", par_Serie, "@Registro", par_Registro, "@FiltroWhere", par_FiltroWhere));
		}

		/// <summary>
		/// Category and progressive are left open, so every category the object files into for this
		/// type, series and register comes back.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_Serie, object par_Registro)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND Serie = @Serie AND Registro = @Registro",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@Serie", par_Serie, "@Registro", par_Registro);
		}

		/// <summary>
		/// Like the five-argument GetBy but without TipologiaOggetto.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_Serie, object par_Registro)
		{
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND Serie = @Serie AND Registro = @Registro",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Serie", par_Serie, "@Registro", par_Registro);
		}

		/// <summary>
		/// Same query as the seven-argument GetAllCollection. The argument order differs:
		/// TipologiaOggetto comes before CodCategoria here, and the forwarding call swaps them
		/// back.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetByTipo(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro, object par_FiltroWhere)
		{
			return GetAllCollection(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, par_TipologiaOggetto, par_Serie, par_Registro, par_FiltroWhere);
		}

		/// <summary>Links of the object that differ from the given one only in the progressive.</summary>
		public static BUS_LinkOggettiCategorie_Collection GetByProg(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_Serie, object par_Registro, object par_FiltroWhere)
		{
			// The ORDER BY rides at the end of the WHERE fragment and sorts the result from the
			// lowest ProgressivoTipo up.
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND CodCategoria = @CodCategoria AND Serie = @Serie AND Registro = @Registro AND ISNULL(FiltroWhere, '') = ISNULL(@FiltroWhere, '') ORDER BY ProgressivoTipo",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@CodCategoria", par_CodCategoria, "@Serie", par_Serie, "@Registro", par_Registro, "@FiltroWhere", par_FiltroWhere);
		}

		public static BUS_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_Serie, object par_Registro, object par_CodCategoria)
		{
			// Sibling links of the object, type, series and register under any other category.
			// Rows whose CodCategoria is NULL never appear, because <> against NULL is not true.
			return Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND Serie = @Serie AND Registro = @Registro AND CodCategoria <> @CodCategoria",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@Serie", par_Serie, "@Registro", par_Registro, "@CodCategoria", par_CodCategoria);
		}

		public static BUS_LinkOggettiCategorie GetTipoOggetto(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria)
		{
			// Sorting by ProgressivoTipo puts the lowest progressive first when the object has
			// several links to the category, and Primo then reduces that sorted result to one
			// link.
			return Primo(Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND CodCategoria = @CodCategoria ORDER BY ProgressivoTipo", "@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@CodCategoria", par_CodCategoria));
		}

		/// <summary>The link that filed the document, found through its BUS_SalvataggioDoc row.</summary>
		public static BUS_LinkOggettiCategorie GetTipoOggettoBF(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria, int IdDocumento, out int idKeyBusDocSalvataggio)
		{
			// -1 stays when no BUS_SalvataggioDoc row matches: MIN over no rows gives NULL, which
			// comes back as DBNull.
			idKeyBusDocSalvataggio = -1;
			// MIN picks the lowest Id when the same category, document key and business database
			// were saved more than once.
			object id = Scalare("SELECT MIN(Id) FROM BUS_SalvataggioDoc WHERE CodiceCategoria = @CodCategoria AND ChiaveRecordCategoria = @IdDocumento AND AziendaBusiness = @Azienda",
				"@CodCategoria", par_CodCategoria, "@IdDocumento", IdDocumento, "@Azienda", par_AziendaBusiness);
			if (id != null && id != DBNull.Value)
				idKeyBusDocSalvataggio = System.Convert.ToInt32(id);
			// The saved-document lookup only fills the out value; the returned link is the same
			// one GetTipoOggetto gives and does not depend on IdDocumento.
			return GetTipoOggetto(par_AziendaBusiness, par_CodOggetto, par_CodCategoria);
		}

		public static List<string> GetOggettiByCodCategoria(object par_AziendaBusiness, object par_CodCategoria)
		{
			List<string> res = new List<string>();
			// De-duplicates with a linear Contains and keeps first-seen order, so an object linked
			// under several progressives, series or registers appears once.
			foreach (BUS_LinkOggettiCategorie l in Seleziona("AziendaBusiness = @Azienda AND CodCategoria = @CodCategoria", "@Azienda", par_AziendaBusiness, "@CodCategoria", par_CodCategoria))
				if (!res.Contains(l.CodOggetto)) res.Add(l.CodOggetto);
			return res;
		}

		/// <summary>Links with automatic folders for the object, series and register ("*" for any).</summary>
		public static bool GetFascicoloAutomatico(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_Serie, object par_Registro, out BUS_LinkOggettiCategorie_Collection listLink)
		{
			// A link qualifies with 'S' in either FascicoloAutomatico or
			// FascicoliAutomaticiContabilizzazione. The result is true when at least one link
			// qualifies.
			listLink = Seleziona("AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND TipologiaOggetto = @Tipologia AND Serie = @Serie AND Registro = @Registro AND (FascicoloAutomatico = 'S' OR FascicoliAutomaticiContabilizzazione = 'S')",
				"@Azienda", par_AziendaBusiness, "@CodOggetto", par_CodOggetto, "@Tipologia", par_TipologiaOggetto, "@Serie", par_Serie, "@Registro", par_Registro);
			return listLink.Count > 0;
		}

		/// <summary>True when the business record with the key values matches the link's filter.</summary>
		public static bool GetChekVerificaWhereFascicoloAutomatico(Dictionary<string, string> ListCampiValoreChiave, string TabellaGestionale, string FiltroWhere, string AziendaBusiness)
		{
			// No filter means there is no condition to check, so the record passes without any
			// query.
			if (string.IsNullOrWhiteSpace(FiltroWhere))
				return true;
			// The table name goes into the SQL text, so it may hold only letters, digits,
			// underscore, dot and square brackets; anything else, or a null name, returns false
			// without a query.
			if (!System.Text.RegularExpressions.Regex.IsMatch(TabellaGestionale ?? "", @"^[A-Za-z0-9_\.\[\]]+$"))
				return false;
			SqlCommand cmd = new SqlCommand();
			List<string> where = new List<string>();
			foreach (KeyValuePair<string, string> kv in ListCampiValoreChiave)
			{
				// Each key name also goes into the text and may hold only letters, digits and
				// underscore; one bad name ends the check with false.
				if (!System.Text.RegularExpressions.Regex.IsMatch(kv.Key, @"^[A-Za-z0-9_]+$")) return false;
				where.Add(kv.Key + " = @K" + where.Count);
				// The Add on the line above has already run, so Count - 1 is the current index:
				// keys {Id, Anno} give Id = @K0 and Anno = @K1. A null value is sent as DBNull,
				// and '= NULL' then matches no row.
				cmd.Parameters.AddWithValue("@K" + (where.Count - 1), (object)kv.Value ?? DBNull.Value);
			}
			where.Add("(" + FiltroWhere + ")");
			// Example: table Doc, keys {Id: "7"}, filter Tipo='F' gives SELECT COUNT(*) FROM Doc
			// WHERE Id = @K0 AND (Tipo='F'); with no keys only the filter remains.
			cmd.CommandText = "SELECT COUNT(*) FROM " + TabellaGestionale + " WHERE " + string.Join(" AND ", where);
			// ExecuteReaderBus receives the business database code along with the command.
			DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
			// True only when the first cell holds a count above zero; a null table or an empty
			// table gives false.
			return dt != null && dt.Rows.Count > 0 && System.Convert.ToInt32(dt.Rows[0][0]) > 0;
		}

		public static void DuplicaAssociazioniOggettoAziende(object par_Origine, object par_Destinazione, object par_CodOggetto)
		{
			TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
			// Source rows are changed in memory: AziendaBusiness is overwritten before
			// GetInsertCommand is called, so each insert carries the destination code.
			foreach (BUS_LinkOggettiCategorie l in GetAllCollection(par_Origine, par_CodOggetto))
			{
				l.AziendaBusiness = System.Convert.ToString(par_Destinazione);
				// The existence check runs for each row before the transaction, and keys already
				// in the destination are skipped, so a repeated copy adds only the missing links.
				if (GetByPk(l.AziendaBusiness, l.CodOggetto, l.ProgressivoTipo, l.CodCategoria, l.Serie, l.Registro, l.FiltroWhere) == null)
					coll.AddCommand(l.GetInsertCommand());
			}
			// All queued inserts go to ExecuteTransaction together.
			TnetSql.ExecuteTransaction(coll);
		}

		/// <summary>
		/// Same copy as DuplicaAssociazioniOggettoAziende, but for every object of the source
		/// database. Any exception is reported through msg and a false result instead of being
		/// rethrown.
		/// </summary>
		public static bool DuplicaAssociazioneTraAziende(object par_Origine, object par_Destinazione, out string msg)
		{
			msg = "";
			try
			{
				TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
				foreach (BUS_LinkOggettiCategorie l in GetAllCollection(par_Origine))
				{
					l.AziendaBusiness = System.Convert.ToString(par_Destinazione);
					if (GetByPk(l.AziendaBusiness, l.CodOggetto, l.ProgressivoTipo, l.CodCategoria, l.Serie, l.Registro, l.FiltroWhere) == null)
						coll.AddCommand(l.GetInsertCommand());
				}
				TnetSql.ExecuteTransaction(coll);
				return true;
			}
			catch (Exception ex)
			{
				msg = ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Changes one column from valoreVecchio to valoreNuovo on the rows found by this
		/// instance's AziendaBusiness, CodOggetto and ProgressivoTipo. Because the old value is
		/// part of the WHERE, nothing is touched if the column already holds something else.
		/// Returns the int from Esegui.
		/// </summary>
		private int UpdateColonna(string colonna, object valoreNuovo, object valoreVecchio)
		{
			return Esegui("UPDATE BUS_LinkOggettiCategorie SET " + colonna + " = @Nuovo WHERE AziendaBusiness = @Azienda AND CodOggetto = @CodOggetto AND ProgressivoTipo = @Progr AND " + colonna + " = @Vecchio",
				"@Nuovo", valoreNuovo, "@Azienda", AziendaBusiness, "@CodOggetto", CodOggetto, "@Progr", ProgressivoTipo, "@Vecchio", valoreVecchio);
		}

		/// <summary>Writes this link over the row of the original one (key columns may change).</summary>
		public int Update(BUS_LinkOggettiCategorie originale)
		{
			// Keeps only the text before " WHERE " in the base class's update command, that is,
			// the UPDATE ... SET part. If the text has no " WHERE ", IndexOf returns -1 and
			// Substring throws.
			SqlCommand cmd = GetUpdateCommand();
			string set = cmd.CommandText.Substring(0, cmd.CommandText.IndexOf(" WHERE "));
			// Each key column missing from SET is appended in the form [Col] = @Col, using the
			// parameter named after the column, so the new key values are written too.
			foreach (string k in new string[] { "AziendaBusiness", "CodOggetto", "ProgressivoTipo", "CodCategoria", "Serie", "Registro" })
				if (!set.Contains("[" + k + "] = @" + k)) set += ", [" + k + "] = @" + k;
			// The original key values get separate @o names so they do not clash with the new
			// values bound to the same columns.
			cmd.Parameters.AddWithValue("@oAzienda", (object)originale.AziendaBusiness ?? DBNull.Value);
			cmd.Parameters.AddWithValue("@oCodOggetto", (object)originale.CodOggetto ?? DBNull.Value);
			cmd.Parameters.AddWithValue("@oProgr", (object)originale.ProgressivoTipo ?? DBNull.Value);
			cmd.Parameters.AddWithValue("@oCat", (object)originale.CodCategoria ?? DBNull.Value);
			cmd.Parameters.AddWithValue("@oSerie", (object)originale.Serie ?? DBNull.Value);
			cmd.Parameters.AddWithValue("@oRegistro", (object)originale.Registro ?? DBNull.Value);
			// Finds the row by the original's six key columns; FiltroWhere is not matched here,
			// unlike in GetByPk.
			cmd.CommandText = set + " WHERE AziendaBusiness = @oAzienda AND CodOggetto = @oCodOggetto AND ProgressivoTipo = @oProgr AND CodCategoria = @oCat AND Serie = @oSerie AND Registro = @oRegistro";
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// Uses the instance's current CodCategoria as the new value, so the property must be set
		/// before the call.
		/// </summary>
		public int UpdateCategoria(object categoriaOld)
		{
			return UpdateColonna("CodCategoria", CodCategoria, categoriaOld);
		}

		public int UpdateSerie(object serieOld)
		{
			return UpdateColonna("Serie", Serie, serieOld);
		}

		public int UpdateRegistro(object registroOld)
		{
			return UpdateColonna("Registro", Registro, registroOld);
		}
	}

	[Serializable]
	public class BUS_LinkOggettiCategorie_Collection : EntityTabella_Collection<BUS_LinkOggettiCategorie>
	{
	}

	public class BUS_LinkOggettiCategorie_Query : EntityTabella_Query<BUS_LinkOggettiCategorie, BUS_LinkOggettiCategorie_Collection>
	{
	}
}
