/*
 * Deletes and restructures the database side of categories and base tables. Each operation builds
 * SqlCommand objects, queues them in a TnetSqlCommandCollection and hands the whole queue to
 * TnetSql.ExecuteTransaction in one call. Removing a category always clears the given company's
 * rows and the data linked to the category. Its definition, links and table are dropped only when
 * the category table held no rows when the removal started. Removing a base table first checks
 * that it exists, has a code, is empty or forced, and has no linked categories. Changing a base
 * table rebuilds it through a temporary copy that is then renamed, with table and column names
 * passed through DelimitaNome.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlTypes;
using System.Data.SqlClient;


using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Summary description for EntityDinamica
	/// </summary>
	public static partial class EntityDinamica
	{
		#region Funzioni generali

		/// <summary>
		/// Carica l'eventuale progressivo di un determinato campo di una tabella base
		/// </summary>
		/// <param name="nomeCampo">Nome del campo di cui si vuole il progressivo</param>
		/// <param name="nomeTabella">Nome della tabella</param>
		/// <returns>Massimo+1</returns>
		public static int GetProgressivoTabellaBase(string nomeCampo, string nomeTabella)
		{
			// Both the column and the table name are bracketed by DelimitaNome, and the table name
			// gets the Tabelle prefix.
			string strSQL = "SELECT MAX(" + DelimitaNome(nomeCampo) + ") AS massimo FROM  " +
				DelimitaNome(ClsStrutture.Prefisso.Tabelle.ToString() + nomeTabella);
			DataTable dtbMassimo = TnetSql.ExecuteReader(strSQL);
			// Only the reading of the result is guarded. An error from the query itself, raised at
			// the previous step, reaches the caller.
			try
			{
				if (dtbMassimo.Rows.Count > 0)
				{
					// On an empty table MAX still returns one row, but its value is NULL. The
					// DBNull text is empty, so the method returns 1.
					if (dtbMassimo.Rows[0].ItemArray[0].ToString().Equals(string.Empty))
						return 1;
					else
					{
						// Example: a highest stored value of 7 gives 8. If the column is not an
						// int, Field<int> throws and the catch below returns 1.
						int maxArchivio = Convert.ToInt32(Convert.ToInt32(dtbMassimo.Rows[0].Field<int>(0)).ToString()) + 1;
						return maxArchivio;
					}
				}
				else
					return 1;
			}
			catch (Exception)
			{
				return 1;
			}
		}

		/// <summary>
		/// Carica l'eventuale progressivo di un determinato campo di una tabella base
		/// </summary>
		/// <param name="nomeCampo">Nome del campo di cui si vuole il progressivo</param>
		/// <param name="nomeTabella">Nome della tabella</param>
		/// <returns>Massimo+1</returns>
		private static int GetProgressivoCategoria(string nomeCampo, string nomeTabella)
		{
			// Same MAX+1 rule, but on the table with the Fascicoli prefix. Only the table name is
			// bracketed here.
			string strSQL = "SELECT MAX(" + nomeCampo + ") AS massimo FROM  " +
				DelimitaNome(ClsStrutture.Prefisso.Fascicoli.ToString() + nomeTabella);
			DataTable dtbMassimo = TnetSql.ExecuteReader(strSQL);
			int maxArchivio;
			try
			{
				// With no row, or a NULL maximum, Rows[0] or Field<int> throws, and the fallback
				// is 1. A failing query at the earlier ExecuteReader call is not caught.
				maxArchivio = Convert.ToInt32(Convert.ToInt32(dtbMassimo.Rows[0].Field<int>(0)).ToString()) + 1;
			}
			catch (Exception)
			{
				maxArchivio = 1;
			}
			return maxArchivio;
		}

		/// <summary>
		/// Costruisce la query per la creazione dinamica dei campi di una tabella base
		/// </summary>
		/// <param name="strObbligatorio">Indica se il parametro è obbligatorio
		/// (NVIL sta per Non Visibile In Lista, una cosa che non esiste più)</param>
		/// <returns>La stringa SQL coerente</returns>
		private static string CostruisciObbligatorio(string strObbligatorio)
		{
            // Returns " NOT NULL " whatever value is passed.
            return " NOT NULL " ;        
		}

		/// <summary>
		/// Racchiude un nome di tabella o di colonna tra parentesi quadre
		/// </summary>
		private static string DelimitaNome(string nome)
		{
			// Closing brackets are doubled so that the name stays one identifier: "a]b" becomes
			// "[a]]b]". Null becomes "[]".
			return "[" + (nome ?? string.Empty).Replace("]", "]]") + "]";
		}
		#endregion
		#region EliminaCategoriaSuDB
		/// <summary>
		/// Cancellazione di tutte le tabelle collegate alla Categoria
		/// </summary>
		public static bool EliminaCategoria(string codiceDitta, TestataProspettiva recordTestataProspettiva,
										   List<StrutturaProspettive> lstStrutturaProspettiva,
										   List<DirittiDitta> lstDirittiDitta,
										   List<DirittiGruppi> lstDirittiGruppi,
										   List<RegolaNomeFile> lstRegolaNomeFile,
										   List<UtenteVisibilita> lstUtenteVisibilita,
										   AS_Categorie associazioneCategoria, List<AS_CampiCategorie> lstAssociazioneCampiCategoria, List<ClsBarcodeMappatura> lstBarcodeMappatura,
										   out string errore, List<ParametriWatermark> lstParametriWatermark)
		{
			// Stays empty on success. On every false return it holds the reason.
			errore = string.Empty;
			try
			{
				// Checks run in order: the category table must exist, then the header must carry a
				// code. Each failure returns false with its own message.
				if (EntityUtility.EsistenzaTabella(recordTestataProspettiva.Descrizione) == true)
				{
					if (recordTestataProspettiva.Codice.HasValue)
					{
						// Commands are only queued here. Nothing touches the database until the
						// single ExecuteTransaction call at the end of this branch.
						TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

						// The category code is written into the text, while the company code goes
						// in as a parameter. A null company code is sent as an empty string.
						SqlCommand cmdEliminaValoriVisualizzazione = new SqlCommand("DELETE FROM Fascicoli_Corpo "
								+ " WHERE CodProspettiva=" + recordTestataProspettiva.Codice.ToString()
								+ " AND CodiceDitta=@CodiceDitta");
						cmdEliminaValoriVisualizzazione.Parameters.AddWithValue("@CodiceDitta", (object)codiceDitta ?? string.Empty);
						cmdColl.AddCommand(cmdEliminaValoriVisualizzazione);

						// For each barcode mapping head, its body rows are queued before the head
						// itself. A null head or body collection simply adds nothing.
						Barcode_MappaturaTesta_Collection BMT = Barcode_MappaturaTesta.GetByCategoria((Int32)recordTestataProspettiva.Codice);
						if (BMT != null)
						{
							foreach (Barcode_MappaturaTesta BMT_Item in BMT)
							{
								Barcode_MappaturaCorpo_Collection BMC_Collection = Barcode_MappaturaCorpo.GetByCategoriaTestata(BMT_Item.Codice, BMT_Item.CodCategoria);
								if (BMC_Collection != null)
								{
									foreach (Barcode_MappaturaCorpo BMC_Item in BMC_Collection)
									{
										cmdColl.AddCommand(BMC_Item.GetDeleteCommand());
									}
								}
								cmdColl.AddCommand(BMT_Item.GetDeleteCommand());
							}
						}

						// The existence check gets the bracketed, space-padded name exactly as
						// written here.
						if (IsTabellaEsistente("[P_" + recordTestataProspettiva.Descrizione + "] "))
						{
							// This delete finds saved documents through the category rows, so it
							// must be queued before the delete of those rows just below. Otherwise
							// it would match nothing.
							string cmdtxtSalvataggioDocE =
							"DELETE S FROM " + DelimitaNome("P_" + recordTestataProspettiva.Descrizione) + " C "
							+ "JOIN BUS_SalvataggioDoc S ON C.IdCampo=S.ChiaveRecordCategoria AND S.CodiceCategoria=" + recordTestataProspettiva.Codice.ToString()
							+ " WHERE C.CodiceDitta=@CodiceDitta";
							SqlCommand cmdEliminaSalvataggioDoc = new SqlCommand(cmdtxtSalvataggioDocE);
							cmdEliminaSalvataggioDoc.Parameters.AddWithValue("@CodiceDitta", (object)codiceDitta ?? string.Empty);
							cmdColl.AddCommand(cmdEliminaSalvataggioDoc);

							// Only rows of this company are deleted. Other companies' rows stay,
							// so the table can still count as non-empty.
							string cmdtxtEliminaValori =
								"DELETE FROM " + DelimitaNome("P_" + recordTestataProspettiva.Descrizione) +
								" WHERE CodiceDitta=@CodiceDitta";

							SqlCommand cmdEliminaValori = new SqlCommand(cmdtxtEliminaValori);
							cmdEliminaValori.Parameters.AddWithValue("@CodiceDitta", (object)codiceDitta ?? string.Empty);
							cmdColl.AddCommand(cmdEliminaValori);
						}

						// Removes the category from lot bodies, but only for lots whose header
						// state is 'A'.
						SqlCommand cmdCancellaRecordCategoriaAssociatiALotti = GetCmdCancellaRecordCategoriaAssociatiALotti(recordTestataProspettiva.Codice.ToString());
						cmdColl.AddCommand(cmdCancellaRecordCategoriaAssociatiALotti);

						// Adds two deletes, field associations before category associations, for
						// this category code.
						cmdColl.AddCommandColl(GetCmdEliminaAssociazioneCategoriaLotto(Convert.ToInt32(recordTestataProspettiva.Codice)));

						// Any barcode parameter row that points at this category is set to 0.
						SqlCommand cmdAzzeraCategoria = GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici(recordTestataProspettiva.Codice.Value);
						cmdColl.AddCommand(cmdAzzeraCategoria);

						// The count is read now, before any queued delete has run, so it reflects
						// the rows in the category table as they were on entry. A missing table
						// counts as empty, while a failed count throws and stops the removal.
						if (GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.Fascicoli, recordTestataProspettiva.Descrizione) == 0)
						{
							//fine collegamento campi
							SqlCommand cmdDeleteCampiOggettoCampiCategoria =
							new SqlCommand("DELETE FROM BUS_Link_CampiOggetto_CampiCategoria WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteCampiOggettoCampiCategoria);

							//fine collegamento categoria archivi
							SqlCommand cmdDeleteLinkOggettiCategorie =
							new SqlCommand("DELETE FROM BUS_LinkOggettiCategorie WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteLinkOggettiCategorie);

							//fine Trasferimento XML
							SqlCommand cmdDeleteXmlGestLinkOggettiCategorieCorpo =
							new SqlCommand("DELETE FROM XMLGest_LinkOggettiCategorie_Corpo WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteXmlGestLinkOggettiCategorieCorpo);

							SqlCommand cmdDeleteXmlGestLinkOggettiCategorieTesta =
							new SqlCommand("DELETE FROM XMLGest_LinkOggettiCategorie_Testa WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteXmlGestLinkOggettiCategorieTesta);

							//fine Ricerca XML
							SqlCommand cmdDeleteXmlGestMappaturaTagFiltriCampiCategorie =
							new SqlCommand("DELETE FROM XMLGest_MappaturaTagFiltri_CampiCategorie WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteXmlGestMappaturaTagFiltriCampiCategorie);

							SqlCommand cmdDeleteXmlGestMappaturaTagFiltriCategorie =
							new SqlCommand("DELETE FROM XMLGest_MappaturaTagFiltri_Categorie WHERE CodCategoria="
								   + recordTestataProspettiva.Codice.ToString());
							cmdColl.AddCommand(cmdDeleteXmlGestMappaturaTagFiltriCategorie);

							// Clears group and company rights recorded with type 'C' for this
							// category code.
							TnetSqlCommandCollection cmdDirittiDitta = EntityDinamica.GetCmdEliminaDiritti((ClsStrutture.enumOggettiPerDiritti.Categoria), Convert.ToInt32(recordTestataProspettiva.Codice));
							cmdColl.AddCommandColl(cmdDirittiDitta);

							// The queued delete of the category's progressive, built by
							// Progressivi.
							SqlCommand cmdDeleteProgressivo = Progressivi.EliminaProgressivo(ClsStrutture.enumTipologiaProgressivo.Categorie, Convert.ToInt32(recordTestataProspettiva.Codice));
							cmdColl.AddCommand(cmdDeleteProgressivo);

							//effettuo la cancellazione
							foreach (RegolaNomeFile recordReg in lstRegolaNomeFile)
							{
								// Each rule record supplies its own delete command. The lists
								// passed in decide which rows go, not a query on the category.
								SqlCommand cmdRegola = recordReg.GetDeleteCommand();
								cmdColl.AddCommand(cmdRegola);
							}

							//Cancellazione Watermark
							foreach (ParametriWatermark recordParametriWatermark in lstParametriWatermark)
							{
								SqlCommand cmdParametriWatermark = recordParametriWatermark.GetDeleteCommand();
								cmdColl.AddCommand(cmdParametriWatermark);
							}
						   
							foreach (UtenteVisibilita recordUtenteVisibilita in lstUtenteVisibilita)
							{
								SqlCommand cmdUtenteVisibilita = recordUtenteVisibilita.GetDeleteCommand();
								cmdColl.AddCommand(cmdUtenteVisibilita);
							}

							foreach (StrutturaProspettive recordParametriCategorie in lstStrutturaProspettiva)
							{
								SqlCommand cmdParametriCategorie = recordParametriCategorie.GetDeleteCommand();
								cmdColl.AddCommand(cmdParametriCategorie);
							}

							// The header is queued after its structure rows, visibility, watermark
							// and rule rows.
							SqlCommand cmdCategoria = recordTestataProspettiva.GetDeleteCommand();
							cmdColl.AddCommand(cmdCategoria);

							// The name here is the Fascicoli prefix plus the description, padded
							// with spaces instead of brackets.
							if (IsTabellaEsistente(" " + ClsStrutture.Prefisso.Fascicoli.ToString() + recordTestataProspettiva.Descrizione + " "))
							{
								// DropTabDinamica reads the header by code while the queue is
								// being built. The header delete queued above has not run yet, so
								// the lookup still finds it.
								SqlCommand cmdDropTabella = DropTabDinamica(recordTestataProspettiva.Codice.Value, ClsStrutture.Prefisso.Fascicoli);
								cmdColl.AddCommand(cmdDropTabella);
							}
						}

						// Runs every queued command. An exception from here is caught below and
						// turned into false.
						TnetSql.ExecuteTransaction(cmdColl);
					}
					else
					{
						errore = "Per proseguire occorre specificare un valore di testata per la categoria corrente.";
						return false;
					}
				}
				else
				{
					errore = "Categoria non trovata.";
					return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				// Full exception text, stack included, unlike EliminaTabellaBase, which keeps only
				// the message.
				errore = ex.ToString();
				return false;
			}
		}

		private static bool EliminaAssociazioneCategoriaLotto(int? nullable)
		{
			return true;
		}

		/// <summary>
		/// Cancellazione dei diritti di ditta e di gruppo
		/// </summary>
		public static bool EliminaDiritti(ClsStrutture.enumOggettiPerDiritti tipo, int codice)
		{
			try
			{
				// Any exception gives false, with no detail passed back.
				TnetSql.ExecuteTransaction(GetCmdEliminaDiritti(tipo, codice));
				return true;
			}
			catch(Exception)
			{
				return false;
			}
		}

		public static TnetSqlCommandCollection GetCmdEliminaDiritti(ClsStrutture.enumOggettiPerDiritti tipo, int codice)
		{
			string strTipologia = string.Empty;
			// Maps the kind to the one-letter type. Any other kind leaves the type empty, and the
			// deletes then match rows with Tipo=''.
			if (tipo == ClsStrutture.enumOggettiPerDiritti.Tabella) strTipologia = "T";
			else if (tipo == ClsStrutture.enumOggettiPerDiritti.Categoria) strTipologia = "C";
			else if (tipo == ClsStrutture.enumOggettiPerDiritti.Fascicolo) strTipologia = "F";

			TnetSqlCommandCollection collection = new TnetSqlCommandCollection();

			// Example: Categoria and code 12 give "DELETE FROM DirittiGruppi WHERE Tipo='C' AND
			// Codice=12". Group rights are queued before company rights.
			string strDiritti = "DELETE FROM DirittiGruppi WHERE Tipo='" + strTipologia + "' AND Codice=" + codice.ToString();
			string strDirittiDitta = "DELETE FROM DirittiDitta WHERE Tipo='" + strTipologia + "' AND Codice=" + codice.ToString();

			SqlCommand cmdDiritti = new SqlCommand(strDiritti);
			collection.AddCommand(cmdDiritti);

			SqlCommand cmdDirittiDitta = new SqlCommand(strDirittiDitta);
			collection.AddCommand(cmdDirittiDitta);

			return collection;
		}

		/// <summary>
		/// Azzera la categoria di destinazione utilizzata in archiviazione barcode genreici.
		/// </summary>
		/// <param name="CodCategoria">Codice categoria di destinazione da azzerare</param>
		public static bool AzzeraCategoriaPerArchiviazioneBarcodeGenerici(int CodCategoria)
		{
			try
			{
				try
				{
					// Both the inner and the outer handler turn any exception into false.
					TnetSql.ExecuteTransaction(GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici(CodCategoria));
					return true;
				}
				catch
				{
					return false;
				}
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Azzera la categoria di destinazione utilizzata in archiviazione barcode genreici.
		/// </summary>
		/// <param name="CodCategoria">Codice categoria di destinazione</param>
		private static SqlCommand GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici(int CodCategoria)
		{
			// Example: code 9 resets every row whose value is 9 to 0. Rows pointing at other
			// categories are untouched.
			return new SqlCommand("UPDATE Barcode_Parametri SET CodCategoriaArchiviazioneBarcodeGenerici=0 Where CodCategoriaArchiviazioneBarcodeGenerici= " + CodCategoria.ToString());
		}

		/// <summary>
		/// Cancellla la scheda specificata per tutti i lotti distribuiti in stato Attivo
		/// </summary>
		public static bool CancellaRecordCategoriaAssociatiALotti(string codiceCategoria)
		{
			try
			{
				TnetSql.ExecuteTransaction(GetCmdCancellaRecordCategoriaAssociatiALotti(codiceCategoria));
				return true;
			}
			catch
			{
				return false;
			}
		}

		/// <summary>
		/// Ritorna il Comando SQL
		/// </summary>
		private static SqlCommand GetCmdCancellaRecordCategoriaAssociatiALotti(string codiceCategoria)
		{
			// The join restricts the delete to bodies of lots whose header state is 'A'. Lots in
			// any other state keep their rows.
			SqlCommand cmd = new SqlCommand("DELETE C FROM AS_Lotti_Corpo C "
											 + "JOIN AS_Lotti_Testata T ON C.CodLotto=T.Codice "
											 + "WHERE C.CodCategoria=@CodCategoria AND T.Stato='A'");
			// The code is sent as a string parameter, and null becomes an empty string.
			cmd.Parameters.AddWithValue("@CodCategoria", (object)codiceCategoria ?? string.Empty);
			return cmd;
		}

		/// <summary>
		/// Elimina l'associazione categoria-lotto (Polizza-Assicurazioni)
		/// </summary>
		public static bool EliminaAssociazioneCategoriaLotto(int iCodCategoria)
		{
			try
			{
				// Runs the two association deletes built below, returning false on any exception.
				TnetSql.ExecuteTransaction(GetCmdEliminaAssociazioneCategoriaLotto(iCodCategoria));
				return true;
			}
			catch
			{
				return false;
			}
		}

		private static TnetSqlCommandCollection GetCmdEliminaAssociazioneCategoriaLotto(Int32 iCodCategoria)
		{
			TnetSqlCommandCollection collection = new TnetSqlCommandCollection();
			
			// Field-level associations are queued before the category association.
			string strAssCampiCategorie =
				"DELETE FROM AS_CampiCategorie " +
				" WHERE CodCategoria=" + iCodCategoria.ToString();
			string strAssCategorie =
				"DELETE FROM AS_Categorie " +
				" WHERE CodCategoria=" + iCodCategoria.ToString();

			SqlCommand cmdDiritti = new SqlCommand(strAssCampiCategorie);
			collection.AddCommand(cmdDiritti);

			SqlCommand cmdDirittiDitta = new SqlCommand(strAssCategorie);
			collection.AddCommand(cmdDirittiDitta);

			return collection;
		}
		#endregion

		#region EliminaTabellaBaseSuDB

		/// <summary>
		/// Restituisce il numero di record di una tabella dinamica.
		/// </summary>
		public static int GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso p,string nomeTabella)
		{
			int numeroRecord;
			try
			{
				string nomeDelimitato = DelimitaNome(p.ToString() + nomeTabella);
				// The bracketed name sits inside an N'...' literal, so single quotes are doubled.
				// A table whose name holds O'x is checked as [prefix O''x]-style text.
				string strSQL = "IF OBJECT_ID(N'" + nomeDelimitato.Replace("'", "''") + "') IS NULL SELECT 0 ELSE SELECT COUNT(*) AS NumeroRecord FROM  " +
				nomeDelimitato;
				// A missing table yields 0, and callers read 0 as "empty". Any other failure
				// is passed on to the caller.
				numeroRecord =Convert.ToInt32(TnetSql.ExecuteReader(strSQL).Rows[0].Field<int>(0));
				numeroRecord = Convert.ToInt32(numeroRecord.ToString());
			   }
			catch
			{
				// Rethrows without wrapping, so callers see the original exception.
				throw;
			}

			return numeroRecord;
		}

		/// <summary>
		/// Cerca se esiste una categoria associata a una tabella base (recupera le descrizioni delle categorie associate)
		/// </summary>
		private static string GetCategorieAssociateAllaTabellaBase(int? codiceTabellaBase)
		{
			string rtn = string.Empty;
			// Finds the categories whose structure uses this base table. The code is appended as
			// text.
			string strSQL = @" SELECT Codice, Descrizione FROM  [TestataProspettiva]  WHERE (Codice IN " +
							"( SELECT DISTINCT CodScheda " +
							" FROM StrutturaProspettive WHERE (CodTabella = " +
							codiceTabellaBase + ")))";
			DataTable dtbCategorie = TnetSql.ExecuteReader(strSQL);
			if (dtbCategorie.Rows.Count > 0)
			{
				foreach (DataRow dr in dtbCategorie.Rows)
				{
					// Each match adds " - " and the description, so two categories A and B give "
					// - A - B". No match gives an empty string, which callers test for.
					rtn = rtn + " - " + dr["Descrizione"].ToString();
				}
			}
			return rtn;
		}

		/// <summary>
		/// Cerca se esiste una categoria associata al campo KEY di una tabella base (recupera la descrizioni delle categorie associate)
		/// </summary>
		public static string GetCategorieAssociateAlCampoTabellaBase(int? codiceCampo, int? codiceTabella)
		{
			string rtn = string.Empty;
			string strSQL = @" SELECT Codice, Descrizione FROM  [TestataProspettiva]  WHERE (Codice IN " +
							"( SELECT DISTINCT CodScheda " +
							" FROM StrutturaProspettive WHERE (CodTabella = " +
							codiceTabella + ") AND (CodCampo = " + codiceCampo + ")))";

			DataTable dtbCategorie = TnetSql.ExecuteReader(strSQL);
			if (dtbCategorie.Rows.Count > 0)
			{
				foreach (DataRow dr in dtbCategorie.Rows)
				{
					rtn = rtn + " - " + dr["Descrizione"].ToString();
				}
			}
			return rtn;
		}

        /// <summary>
		/// Recupera i campi chiave della tabella base usati dalla categoria
		/// </summary>
		public static DataTable GetCampiCategorieAssociateAlCampoKeyTabellaBase(int codiceCategoria, int codiceTabella)
        {
            string strSQL = string.Empty;
            // Only structure rows of the category flagged as primary key ('S') for this base table
            // are returned.
            strSQL = "select * from StrutturaProspettive where codScheda= " + codiceCategoria.ToString() + " and codTabella= " + codiceTabella.ToString() + " and chiaveprimaria='S'";
            return TnetSql.ExecuteReader(strSQL);
        }

        /// <summary>
        /// Elimini la tabella base
        /// </summary>
        public static bool EliminaTabellaBase(
										bool bForzaEliminazione,
										Tabelle recordTabella,
										List<CampiTabella> lstCampiTabella,
										List<DirittiDitta> lstDirittiDitta,
										List<DirittiGruppi> lstDirittiGruppi,
										out string errore)
		{
			// Starts true. Each failed check below sets it false together with a message.
			bool successo = true;
			errore = string.Empty;
			try
			{
				// The table must exist and have a code before the row count is taken.
				if (EntityUtility.EsistenzaTabella(recordTabella.Descrizione) == true)
				{
					if (recordTabella.Codice.HasValue)
					{
						// Forcing skips the empty-table rule but not the linked-category check.
						// The count query still runs first, and if it fails the exception is
						// caught below.
						if (GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.Tabelle, recordTabella.Descrizione) == 0 || bForzaEliminazione)
						{
							if (GetCategorieAssociateAllaTabellaBase(recordTabella.Codice) == string.Empty)
							{
								// Queue order: link rows, rights, table drop, field definitions,
								// then the table record.
								TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();
								//Cancellazione delle strutture in TabCampiTabBase
								SqlCommand cmdCollegamentiCategorie = BUS_LinkCampiTabBaseCampiGestionale.GetDeleteCommand(recordTabella.Codice.Value);
								cmdColl.AddCommand(cmdCollegamentiCategorie);

								SqlCommand cmdTabCampiTabBase = BUS_LinkTabBaseTabGestionale.GetDeleteCommand(recordTabella.Codice);
								cmdColl.AddCommand(cmdTabCampiTabBase);

								foreach (DirittiGruppi recordDiritto in lstDirittiGruppi)
								{
									SqlCommand cmdDiritto = recordDiritto.GetDeleteCommand();
									cmdColl.AddCommand(cmdDiritto);
								}

								foreach (DirittiDitta recordDirittoDitta in lstDirittiDitta)
								{
									SqlCommand cmdDirittoDitta = recordDirittoDitta.GetDeleteCommand();
									cmdColl.AddCommand(cmdDirittoDitta);
								}

								//effettuo la drop della tabella base
								SqlCommand cmdDropTabella = DropTabDinamica(recordTabella.Codice.Value, ClsStrutture.Prefisso.Tabelle);
								// GetDropCommand reads the table record by code now, before the
								// record delete queued later has run.
								cmdColl.AddCommand(cmdDropTabella);

								foreach (CampiTabella recordCampi in lstCampiTabella)
								{
									SqlCommand cmdCampoTabella = recordCampi.GetDeleteCommand();
									cmdColl.AddCommand(cmdCampoTabella);
								}

								SqlCommand cmdTabella = recordTabella.GetDeleteCommand();
								cmdColl.AddCommand(cmdTabella);
								// An exception here leaves the schema as it was only if
								// ExecuteTransaction rolls back; the catch reports only the
								// message.
								TnetSql.ExecuteTransaction(cmdColl);
							}
							else
							{
								successo = false;
								errore = "Esistono categorie associate alla Tabella base.";
							}
						}
						else
						{
							successo = false;
							errore = "Esistono record nella Tabella base.";
						}
					}
					else
					{
						successo = false;
						errore = "Codice Tabella base nullo.";
					}
				}
				else
				{
					successo = false;
					errore = "Tabella di base non trovata.";
				}
			}
			catch (Exception ex)
			{
				successo = false;
				// Only the message is kept, not the full exception text.
				errore = ex.Message;
			}
			return successo;
		}

		/// <summary>
		/// Crea il codice per cancellare una tabella.
		/// </summary>
		private static SqlCommand DropTabDinamica(int iCodice, ClsStrutture.Prefisso prefisso)
		{
			return GetDropCommand(iCodice, prefisso);
		}

		/// <summary>
		/// Cancella una colonna da una tabella.
		/// </summary>
		private static int DropColonnaTabDinamica(int? CodiceTabella, int? CodiceCampo, ClsStrutture.Prefisso prefisso)
		{
			// Runs the column drop at once, outside any queue. EliminaCampoTabellaBase reads a
			// result of -1 as success; SqlCommand.ExecuteNonQuery gives -1 for DDL statements.
			return TnetSql.ExecuteNonQuery(GetDropColonnaCommand(CodiceTabella, CodiceCampo, prefisso));
		}

		/// <summary>
		/// Crea il codice per eliminare una tabella.
		/// </summary>
		private static SqlCommand GetDropCommand(int iCodice, ClsStrutture.Prefisso prefisso)
		{
			// If the prefix is neither kind, or no record exists for the code, the command comes
			// back with no text.
			SqlCommand comando = new SqlCommand();

			if (prefisso == ClsStrutture.Prefisso.Fascicoli)
			{
				TestataProspettiva testataProspettiva = TestataProspettiva.GetByPk(iCodice);
				if (testataProspettiva != null)
				{
					// The table name is the prefix plus the description read from the stored
					// header, not from any caller object.
					comando.CommandText = " DROP TABLE " + DelimitaNome(prefisso.ToString() + testataProspettiva.Descrizione);
				}
			}
			if (prefisso == ClsStrutture.Prefisso.Tabelle)
			{
				Tabelle tabelle = Tabelle.GetByPk(iCodice);
				if (tabelle != null)
				{
					comando.CommandText = " DROP TABLE " + DelimitaNome(prefisso.ToString() + tabelle.Descrizione);
				}
			}

			return comando;
		}
		#endregion EliminaTabellaBaseSuDB

		#region TabBase
		/// <summary>
		/// Funzione che effettua la modifica della tabella base.
		/// </summary>
		public static bool ModificaTabellaBase(Tabelle recordTabella,
										List<CampiTabella> lstCampiTabella,
										List<DirittiGruppi> lstDirittiGruppi,
										List<DirittiDitta> lstDirittiDitta,
										out string errore)
		{
			errore = string.Empty;
			bool successo = true;
			TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

			try
			{
				// The stored record is read before anything runs, so its description gives the old
				// table name for the copy and the drop, even when the description is being
				// changed.
				Tabelle tabPrev = Tabelle.GetByPk(recordTabella.Codice);

				// The table record update is the first queued command.
				SqlCommand cmdTabella = recordTabella.GetUpdateCommand();
				cmdColl.AddCommand(cmdTabella);

				//effetuo il recupero dei campi precedenti alla modifica
				CampiTabella_Collection campiPrev = CampiTabella.GetByCodice(recordTabella.Codice);

				string strCampiOld = string.Empty;
				string strCampiNew = string.Empty;
				string strNuoviCampi = string.Empty;
				string strChiavePrimaria = string.Empty;

				// Matched old and new field records are gathered in pairs, and new fields in a
				// separate list.
				List<CampiTabella> ltsNotUpdatedPrev = new List<CampiTabella>();
				List<CampiTabella> ltsNotUpdatedCur = new List<CampiTabella>();
				List<CampiTabella> ltsAggiunti = new List<CampiTabella>();

				foreach (CampiTabella recordNew in lstCampiTabella)
				{
					bool bUpdate = false;
					bool bMetadatoModificato = false;

					foreach (CampiTabella recordOld in campiPrev)
					{
						// A new field matches an old one only with a non-null, non-zero code and
						// the same table. A code of 0 never matches and marks a field to add.
						if (recordNew.CodCampo != null &&
							recordNew.CodCampo != 0 && recordOld.CodCampo == recordNew.CodCampo && recordOld.CodTabella == recordNew.CodTabella)
						{
							bUpdate = true;
							if (recordOld.Metadato != recordNew.Metadato)
								bMetadatoModificato = true;
							// Old and new names are appended in the same step, so position i of
							// the insert column list receives position i of the select list.
							strCampiOld = strCampiOld + DelimitaNome(recordOld.Nome) + " ,";
							strCampiNew = strCampiNew + DelimitaNome(recordNew.Nome) + " ,";
							ltsNotUpdatedPrev.Add(recordOld);
							ltsNotUpdatedCur.Add(recordNew);
						}
					}
					if (bUpdate)
					{
						SqlCommand cmdCampoTabella = recordNew.GetUpdateCommand();
						cmdColl.AddCommand(cmdCampoTabella);

						// Se il campo è alfanumerico aggiorno la lunghezza in tutti i collegamenti perchè non si può cambiare solo sulla tabella base.
						if (recordNew.Tipo == "A")
						{
							// For text fields the new length is pushed to every category structure
							// row using this field. Example: length 40 sets Lunghezza 40 on each
							// linked row.
							StrutturaProspettive_Collection recColl = StrutturaProspettive.GetByCodiceTabellaCodiceCampo(recordNew.CodTabella, recordNew.CodCampo);
							if (recColl != null)
							{
								for (int i = 0; i < recColl.Count; i++)
								{
									recColl[i].Lunghezza = (short)recordNew.Lunghezza;
									SqlCommand cmdAggCategorie = recColl[i].GetUpdateCommand();
									cmdColl.AddCommand(cmdAggCategorie);
								}
							}
						}


						if (bMetadatoModificato)
						{
							// A changed metadata value is copied the same way to every linked
							// structure row.
							StrutturaProspettive_Collection recColl = StrutturaProspettive.GetByCodiceTabellaCodiceCampo(recordNew.CodTabella, recordNew.CodCampo);
							if (recColl != null)
							{
								for (int i = 0; i < recColl.Count; i++)
								{
									recColl[i].Metadato = recordNew.Metadato;
									SqlCommand cmdAggCategorie = recColl[i].GetUpdateCommand();
									cmdColl.AddCommand(cmdAggCategorie);
								}
							}
						}
					}
					else
					{
						// Unmatched fields are added only when their code is exactly 0. A null
						// code is neither updated nor inserted.
						if (recordNew.CodCampo == 0)
							ltsAggiunti.Add(recordNew);
					}
				}

				// -1 marks that no code has been assigned yet. Example: a stored maximum of 5 and
				// three new fields give codes 6, 7 and 8. A table code of 0 or less starts at 1.
				int? iMaxIdCampo = -1;
				
				foreach (CampiTabella recordCampiTabelle in ltsAggiunti)
				{
					CampiTabella temp = recordCampiTabelle;
					if (iMaxIdCampo == -1)
					{
						if (recordCampiTabelle.CodTabella > 0)
							iMaxIdCampo = CampiTabella.GetMaxIdCampo(recordCampiTabelle.CodTabella) + 1;
						else iMaxIdCampo = 1;
					}
					else
						iMaxIdCampo = iMaxIdCampo + 1;

					temp.CodCampo = iMaxIdCampo;
					SqlCommand cmdCampoTabella = temp.GetInsertCommand();
					cmdColl.AddCommand(cmdCampoTabella);
				}
				
				// Each stored field missing from the new list is queued for deletion. Its values
				// are not copied, since only matched fields enter the column lists.
				foreach (CampiTabella recordOld in campiPrev)
				{
					bool bNotUpdate = true;
					foreach (CampiTabella recordNew in lstCampiTabella)
					{
						if (recordOld.CodCampo == recordNew.CodCampo && recordOld.CodTabella == recordNew.CodTabella)
							bNotUpdate = false;
					}

					if (bNotUpdate)
					{
						SqlCommand cmdCampoTabella = recordOld.GetDeleteCommand();
						cmdColl.AddCommand(cmdCampoTabella);
						strNuoviCampi = strNuoviCampi + DelimitaNome(recordOld.Nome) + " , ";
					}
				}
				
				foreach (CampiTabella recordNew in lstCampiTabella)
				{
					// Key columns are joined in list order, so Id and Anno give "[Id],[Anno]".
					if (recordNew.ChiavePrimaria.Equals("S"))
					{
						if (strChiavePrimaria.Equals(string.Empty))
							strChiavePrimaria = DelimitaNome(recordNew.Nome);
						else
							strChiavePrimaria = strChiavePrimaria + "," + DelimitaNome(recordNew.Nome);
					}
				}

				// Names were appended as "name ,", so Trim finds the final comma and TrimEnd drops
				// it. "[A] ,[B] ," becomes "[A] ,[B] ".
				if (strCampiOld.Trim().EndsWith(","))
					strCampiOld = strCampiOld.TrimEnd(new char[] { ',' });
				if (strCampiNew.Trim().EndsWith(","))
					strCampiNew = strCampiNew.TrimEnd(new char[] { ',' });
				if (strNuoviCampi.Trim().EndsWith(","))
					strNuoviCampi = strNuoviCampi.TrimEnd(new char[] { ',' });

				string descrizione = recordTabella.Descrizione;
				// The description is swapped only while the create command is built, so the new
				// table is built under the _Tempkkk name. The record gets its real name back for
				// the later steps.
				recordTabella.Descrizione = recordTabella.Descrizione + "_Tempkkk";
				
				SqlCommand cmdCreaTabellaTemp = CreaScriptNuovaTabellaBase(recordTabella, lstCampiTabella);
				cmdColl.AddCommand(cmdCreaTabellaTemp);
				recordTabella.Descrizione = descrizione;
				
				// Copies matched columns from the old table, under its stored name, into the
				// temporary table, old names into new names by position.
				SqlCommand cmdInserisciValoriCampiComuni =
				new SqlCommand("INSERT INTO " +
							 DelimitaNome(ClsStrutture.Prefisso.Tabelle.ToString() +
							 recordTabella.Descrizione + "_Tempkkk") + " (" + strCampiNew +
							 ") SELECT " + strCampiOld + " FROM " +
							 DelimitaNome(ClsStrutture.Prefisso.Tabelle.ToString() +
							 tabPrev.Descrizione));
				cmdColl.AddCommand(cmdInserisciValoriCampiComuni);
				
				// The old table is dropped only after its data has been copied.
				SqlCommand cmdDropTabella =
				new SqlCommand("DROP TABLE " +
							 DelimitaNome(ClsStrutture.Prefisso.Tabelle.ToString() +
							 tabPrev.Descrizione) + " ");
				cmdColl.AddCommand(cmdDropTabella);
				
				// Drops the key constraint named after the temporary table, PK_ plus that name,
				// before the table is renamed.
				SqlCommand cmdCancellaKey =
				new SqlCommand(CancellaChiavePrimaria(ClsStrutture.Prefisso.Tabelle.ToString() +
							  recordTabella.Descrizione + "_Tempkkk"));
				cmdColl.AddCommand(cmdCancellaKey);
				
				// sp_rename takes the new name as plain text, so only the old name is bracketed.
				SqlCommand cmdRinominaTabella =
				new SqlCommand("EXECUTE sp_rename @NomeOggetto, @NuovoNome, 'OBJECT'");
				cmdRinominaTabella.Parameters.AddWithValue("@NomeOggetto", "dbo." +
							 DelimitaNome(ClsStrutture.Prefisso.Tabelle.ToString() +
							 recordTabella.Descrizione + "_Tempkkk"));
				cmdRinominaTabella.Parameters.AddWithValue("@NuovoNome",
							 ClsStrutture.Prefisso.Tabelle.ToString() +
							 recordTabella.Descrizione);
				cmdColl.AddCommand(cmdRinominaTabella);
				
				// The key is added again on the final name. The helper may write into errore while
				// the command is built.
				SqlCommand cmdAggiungiKey =
						  new SqlCommand(InserisciChiavePrimaria(
							  ClsStrutture.Prefisso.Tabelle.ToString() +
							  recordTabella.Descrizione, strChiavePrimaria, out errore));

				cmdColl.AddCommand(cmdAggiungiKey);
				// Every queued step, from the record updates to the new key, runs in this single
				// call.
				TnetSql.ExecuteTransaction(cmdColl);
			}
			catch (Exception ex)
			{
				successo = false;
				errore = ex.Message;


				try
				{
					// SQL Server error 8152 means string or binary data would be truncated, so a
					// length smaller than existing values gets a specific message. If the inner
					// exception is not a SqlException, the cast fails, the empty handler swallows
					// it and the plain message stays.
					if (((SqlException)ex.InnerException).Number == 8152)
					{
						errore = "Attenzione errore nella modifica della tabella di base. Si è tentato di inserire la lunghezza di un campo minore di alcuni valori già esistenti";
					}
				}
				catch (Exception)
				{
				}
			}
			return successo;
		}

		private static string CancellaChiavePrimaria(string nomeTabella)
		{
			// Example: name X gives "ALTER TABLE [dbo].[X] DROP CONSTRAINT [PK_X]".
			return "ALTER TABLE [dbo]." + DelimitaNome(nomeTabella) + " DROP CONSTRAINT " + DelimitaNome("PK_" + nomeTabella);
		}

		private static string CostruisciDefault(CampiTabella i)
		{
			string rtn = string.Empty;
			Tipo t = Tipo.GetTipoGenericByLettera(i.Tipo);
			// Only non-key fields ('N') with a non-empty default get a DEFAULT clause. The value
			// is formatted by the field type found from its letter.
			if (i.ChiavePrimaria.Equals("N") && i.ValDefault != null && !i.ValDefault.Equals(string.Empty))
				rtn = " DEFAULT " + t.GetFormatoParametroByOperatore(i.ValDefault);
			return rtn;
		}

		/// <summary>
		/// Eliminazione del campo nella tabella base
		/// </summary>
		/// <returns>OK.</returns>
		public static string EliminaCampoTabellaBase(CampiTabella CampoTabella)
		{
			string esito = string.Empty;
			try
			{
				// The column is dropped only when no category structure uses this field.
				if ((GetCategorieAssociateAlCampoTabellaBase(CampoTabella.CodCampo, CampoTabella.CodTabella)) == string.Empty)
				{
					if (DropColonnaTabDinamica(CampoTabella.CodTabella, CampoTabella.CodCampo, ClsStrutture.Prefisso.Tabelle) == -1)
					{
						// The field record is deleted only after the drop has returned -1. Any
						// other result leaves both the column and the record in place.
						CampoTabella.Delete();
						esito = "OK.";
					}
					else
						esito = "La colonna nelle Tabelle di base non è stata eliminata.";
				}
				else
					esito = "Esistono categorie associate alla Tabella base.";
			}
			catch (Exception ex)
			{
				esito = ex.Message;
			}
			return esito;
		}
		#endregion TabBase

		/// <summary>
		/// Costruisce la stringa giusta per la creazione di ogni colonna (utilizzando manualmente la query di inserimento dati da frontend)
		/// </summary>
		private static string CostruisciTipo(string strLettera, Int16? lunghezza)
		{
			// Maps a type letter to a SQL type. Example: "A" with length 50 gives
			// "[nvarchar](50)". Unknown letters fall back to [int].
			switch (strLettera)
			{
				case "A":
					return "[nvarchar](" + lunghezza.ToString() + ")";
				case "N":
					return "[int]";
				case "V":
					return "[float]";
				case "D":
					return "[datetime]";
				default:
					return "[int]";
			}
		}
	}
}
