using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Entity for one row of Gruppi_AssociazioneUtenti, keyed by the pair CodGruppo and Utente;
	/// IsNew decides whether Save inserts or updates.
	/// </summary>
	public class Gruppi_AssociazioneUtenti : EntityGeneric
	{
		#region Members
		private string _CodGruppo;
		private string _Utente;
		private bool _IsNew;
		#endregion
		
		#region Metodi di la classe Gruppi_AssociazioneUtenti
		
		/// <summary>
		/// Costruisce un oggetto collection di Gruppi_AssociazioneUtenti a partire dal SqlDataReader
		/// </summary>
		/// <param name="rd"></param>
		/// <returns></returns>
		private static Gruppi_AssociazioneUtenti GetByReaderRowGruppi(SqlDataReader rd)
		{
			// Builds an entity from a reader that returns only CodGruppo, as the DISTINCT query
			// does; Utente stays null and IsNew is set to false.
			Gruppi_AssociazioneUtenti collectionTrovata = new Gruppi_AssociazioneUtenti();
			if (rd["CodGruppo"] != System.DBNull.Value)
			{   collectionTrovata.CodGruppo = Convert.ToString(rd["CodGruppo"]); }
			
			collectionTrovata.IsNew = false;
			return collectionTrovata;
		}
		
		/// <summary>
		/// Query per la classe della collezione di appartenenza che carica le entità Gruppi_AssociazioneUtenti in base alla chiave logica.
		/// </summary>
		/// <param name="par_Utente"></param>
		/// <returns></returns>
		public static Gruppi_AssociazioneUtenti_Collection GetBy_Utente(object par_Utente)
		{
			Gruppi_AssociazioneUtenti_Query myquery = new Gruppi_AssociazioneUtenti_Query();
			myquery.AddWhereUguale(Gruppi_AssociazioneUtenti.Columns.Utente ,par_Utente);
			Gruppi_AssociazioneUtenti_Collection collectionRitorno = myquery.GetCollection();
			// Returns null instead of an empty collection when the user has no rows, so callers
			// must check for null before iterating.
			if (collectionRitorno.Count > 0)  return collectionRitorno; else return null;
		}
		
		/// <summary>
		/// Query per la classe Gruppi_AssociazioneUtenti che carica le entità tramite il DataReader SqlCommand secco.
		/// </summary>
		/// <param name="cmd"></param>
		/// <returns></returns>
		public static Gruppi_AssociazioneUtenti_Collection GetByDataReaderGruppi(SqlCommand cmd)
		{
			Gruppi_AssociazioneUtenti_Collection collectionRitorno = new Gruppi_AssociazioneUtenti_Collection();
			// The connection is opened before the try block, so a failing Open throws the raw
			// exception and skips the finally block.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			bool primariga;
			primariga = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read()) 
				{
					if (primariga)
					{
						primariga = false;
						try
						{
							// TotaleRighePerPaginazione is set to 0 once, when the first row is
							// read; with no rows it keeps the value the collection was built with.
							collectionRitorno.TotaleRighePerPaginazione = 0;
						}
						catch
						{}
					}
					// Uses GetByReaderRowGruppi because the reader here may lack the Utente
					// column; GetByReaderRow would fail on a missing column.
					collectionRitorno.Add(GetByReaderRowGruppi(rd));
				}
			}
			catch (SqlException rethrow)
			{ throw new Exception(rethrow.Message,rethrow); }
			catch (Exception rethrow)
			{ throw new Exception(rethrow.Message,rethrow); }
			finally
			{ 
				// Closes the reader before the connection; the finally block runs on success as
				// well as failure.
				if (rd != null && rd.IsClosed == false) rd.Close(); 
				conn.Close();
				conn.Dispose();           
			}
			return collectionRitorno;
		}
		
		/// <summary>
		/// Metodo di utenza per poter prelevare l'elenco di gruppi presenti in base ad un utente
		/// </summary>
		/// <param name="par_Utente"></param>
		/// <returns></returns>
		public static Gruppi_AssociazioneUtenti_Collection GetGruppiDistinctByUtente(object par_Utente)
		{
			// DISTINCT makes each group appear once even when the same user and group pair is
			// stored more than once.
			string sql = "SELECT DISTINCT CodGruppo FROM Gruppi_AssociazioneUtenti " +
				" where Utente = @Utente" ;
			SqlCommand cmd = new SqlCommand(sql);
			// The user goes in as a VarChar parameter; null becomes the empty string through
			// Convert.ToString, so it matches only empty Utente values and never NULL.
			cmd.Parameters.Add("@Utente", SqlDbType.VarChar).Value = Convert.ToString(par_Utente);
			return GetByDataReaderGruppi(cmd);
		}
		
		/// <summary>
		/// Metodo di utenza per poter prelevare l'elenco di gruppi presenti in base ad un utente restituendo una sola striga separata da virgola
		/// </summary>
		/// <param name="utente"></param>
		/// <returns></returns>
		public static bool GetGruppiAppartenenzaUtente(string utente, out string strGruppiSepDaVirgola)
		{
			strGruppiSepDaVirgola= String.Empty;
			bool esitoOK = false;
			
			strGruppiSepDaVirgola = String.Empty;
			
			foreach (Gruppi_AssociazioneUtenti myEntity in Gruppi_AssociazioneUtenti.GetGruppiDistinctByUtente(utente))
			{
				if (strGruppiSepDaVirgola.Equals(String.Empty))
				{
					// The quotes are added around the code without escaping, so a code that
					// contains a quote ends up in the output as it is.
					strGruppiSepDaVirgola = "'" + myEntity.CodGruppo + "'";
				}
				else
					strGruppiSepDaVirgola = strGruppiSepDaVirgola  + ",'" + myEntity.CodGruppo +  "'";
			}
			
			// An empty result leaves the out value empty and returns false.
			if (strGruppiSepDaVirgola.Equals(String.Empty))
			{
				return esitoOK;
			}
			else
			{
				esitoOK = true;
				return esitoOK;
			}
		}
		
		/// <summary>
		/// Metodo di utenza per poter prelevare l'elenco di gruppi presenti in base ad un utente restituendo una collection di stringhe
		/// </summary>
		/// <param name="utente"></param>
		/// <returns></returns>
		public static List<string> GetListaGruppiAppartenenzaUtente(string utente)
		{
			// Returns an empty list, never null, when the user has no groups; the order is
			// whatever the DISTINCT query returns.
			List<string> _gruppiList = new List<string>();
			foreach (Gruppi_AssociazioneUtenti myEntity in Gruppi_AssociazioneUtenti.GetGruppiDistinctByUtente(utente))
			{
				_gruppiList.Add(myEntity.CodGruppo);
			}
			return _gruppiList;
		}
		#endregion
		
		#region Properties	
		public string CodGruppo
		{
			get { return _CodGruppo; }
			set { _CodGruppo = value;}  
		}
		
		public string Utente
		{
			get { return _Utente; }
			set { _Utente = value;}  
		}
		
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }  
		}
		#endregion

		#region Costruttore
		public Gruppi_AssociazioneUtenti()
		{
			// A new entity counts as not yet stored, so Save runs an INSERT until a loaded row
			// sets IsNew to false.
			_IsNew = true;
		}
		#endregion


	#region Metodi

	/// <summary>
	/// Costruisce un oggetto collection di Gruppi_AssociazioneUtenti a partire dal SqlDataReader
	/// </summary>
	/// <param name="rd"></param>
	/// <returns></returns>
	private static Gruppi_AssociazioneUtenti GetByReaderRow(SqlDataReader rd)
	{
		// Reads both key columns, so the command must return CodGruppo and Utente; a missing
		// column makes the indexer throw.
		Gruppi_AssociazioneUtenti collectionTrovata = new Gruppi_AssociazioneUtenti();
		if (rd["CodGruppo"] != System.DBNull.Value)
		{   collectionTrovata.CodGruppo = Convert.ToString(rd["CodGruppo"]); }

		if (rd["Utente"] != System.DBNull.Value)
		{   collectionTrovata.Utente = Convert.ToString(rd["Utente"]); }

		collectionTrovata.IsNew = false;
		return collectionTrovata;
	}

			
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Gruppi_AssociazioneUtenti. 
	/// </summary>
	/// <returns></returns>
	public static Gruppi_AssociazioneUtenti_Collection GetAllCollection()
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM Gruppi_AssociazioneUtenti ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Gruppi_AssociazioneUtenti. 
	/// </summary>
	/// <returns></returns>
	public static Gruppi_AssociazioneUtenti_Collection GetAllCollection_Ord(string ColsOrder)
	{
		// ColsOrder is checked against the table's columns before it is joined into the SQL,
		// because ORDER BY cannot take parameters.
		SqlCommand cmd = new SqlCommand("SELECT * FROM Gruppi_AssociazioneUtenti ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Gruppi_AssociazioneUtenti sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader("SELECT * FROM Gruppi_AssociazioneUtenti");
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Gruppi_AssociazioneUtenti sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		return TnetSql.ExecuteReader("SELECT * FROM Gruppi_AssociazioneUtenti ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
	}

	/// <summary>
	/// Verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC.
	/// </summary>
	/// <param name="ColsOrder"></param>
	/// <returns></returns>
	private static string VerificaOrdinamento(string ColsOrder)
	{
		// Only these names are accepted. Each comma-separated part must be a column, optionally
		// prefixed by the table name or wrapped in brackets, and followed at most by ASC or DESC.
		string[] colonne = { Columns.CodGruppo, Columns.Utente };
		if (ColsOrder == null) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		foreach (string parte in ColsOrder.Split(','))
		{
			// Splitting on whitespace with empty entries removed lets "Utente  DESC" pass as two
			// tokens, while an empty part such as a trailing comma gives zero tokens and is
			// rejected.
			string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
			if (token.Length < 1 || token.Length > 2) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			string nome = token[0];
			if (nome.StartsWith("Gruppi_AssociazioneUtenti.", StringComparison.OrdinalIgnoreCase)) nome = nome.Substring("Gruppi_AssociazioneUtenti.".Length);
			// Strips one pair of brackets, so "[Utente]" matches; "[]" is left alone and then
			// fails the column check.
			if (nome.StartsWith("[") && nome.EndsWith("]") && nome.Length > 2) nome = nome.Substring(1, nome.Length - 2);
			if (!Array.Exists(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase))) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			if (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		// Returns the original text unchanged, brackets and prefixes included, since each part was
		// only validated and not rebuilt.
		return ColsOrder;
	}
	
	/// <summary>
	/// Query per la classe Gruppi_AssociazioneUtenti che carica le entità tramite il DataReader SqlCommand secco.
	/// </summary>
	/// <param name="cmd"></param>
	/// <returns></returns>
	public static Gruppi_AssociazioneUtenti_Collection GetByDataReader(SqlCommand cmd)
	{
		Gruppi_AssociazioneUtenti_Collection collectionRitorno = new Gruppi_AssociazioneUtenti_Collection();
		SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
		SqlDataReader rd = null;
		cmd.Connection = conn;
		conn.Open();
		bool primariga;
		primariga = true;
		try
		{
			rd = cmd.ExecuteReader();
			while (rd.Read()) 
			{
				if (primariga)
				{
					primariga = false;
					try
					{
						collectionRitorno.TotaleRighePerPaginazione = 0;
					}
					catch
					{}
				}
				collectionRitorno.Add(GetByReaderRow(rd));
			}
		}
		catch (SqlException rethrow)
		{ throw new Exception(rethrow.Message,rethrow); }
		catch (Exception rethrow)
		{ throw new Exception(rethrow.Message,rethrow); }
		finally
		{ 
			if (rd != null && rd.IsClosed == false) rd.Close(); 
			conn.Close();
			conn.Dispose();           
		}
		return collectionRitorno;
	}

		
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica le entità Gruppi_AssociazioneUtenti in base alla chiave fisica.
	/// </summary>
	/// <param name="par_CodGruppo"></param>
	/// <param name="par_Utente"></param>
	/// <returns></returns>
	public static Gruppi_AssociazioneUtenti GetByPk(object par_CodGruppo, object par_Utente)
	{
		Gruppi_AssociazioneUtenti_Query myquery = new Gruppi_AssociazioneUtenti_Query();
		myquery.AddWhereUguale(Gruppi_AssociazioneUtenti.Columns.CodGruppo ,par_CodGruppo);
		myquery.AddWhereUguale(Gruppi_AssociazioneUtenti.Columns.Utente ,par_Utente);
		Gruppi_AssociazioneUtenti_Collection collectionRitorno = myquery.GetCollection();
		// The key is the whole pair, so at most one row is expected; the first match is returned,
		// or null when none matches.
		if (collectionRitorno.Count > 0)  return collectionRitorno[0]; else return null;
	}
		
	private void AddParameters(SqlCommand cmd)
	{
		SqlParameter CodGruppoParam;
		// A null property is sent as DBNull, so the SQL equality comparisons in the commands never
		// match it.
		if (this.CodGruppo == null){CodGruppoParam = new SqlParameter("@CodGruppo", System.DBNull.Value);}
		else{CodGruppoParam = new SqlParameter("@CodGruppo", this.CodGruppo);}
		CodGruppoParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(CodGruppoParam);

		SqlParameter UtenteParam;
		if (this.Utente == null){UtenteParam = new SqlParameter("@Utente", System.DBNull.Value);}
		else{UtenteParam = new SqlParameter("@Utente", this.Utente);}
		UtenteParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(UtenteParam);

	}
	/// <summary>
	/// Query per ottenere il command per la Insert di Gruppi_AssociazioneUtenti
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetInsertCommand()
	{
		// Verifica runs before the command is built, so strings that are too long throw here and
		// never reach the database.
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText="INSERT INTO Gruppi_AssociazioneUtenti(CodGruppo, Utente) VALUES (@CodGruppo, @Utente)";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la insert della entità Gruppi_AssociazioneUtenti. 
	/// </summary>
	/// <returns></returns>
	public int Insert()
	{
		return TnetSql.ExecuteNonQuery(GetInsertCommand());
	}
		
	/// <summary>
	/// Query per ottenere il command per la Update di Gruppi_AssociazioneUtenti
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetUpdateCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText="UPDATE Gruppi_AssociazioneUtenti SET CodGruppo = @CodGruppo, Utente = @Utente " + 
		" WHERE CodGruppo = @CodGruppo AND Utente = @Utente";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la update della entità Gruppi_AssociazioneUtenti. 
	/// </summary>
	/// <returns></returns>
	public int Update()
	{
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}
		
	/// <summary>
	/// Query per ottenere il command per la Delete di Gruppi_AssociazioneUtenti
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetDeleteCommand()
	{
		SqlCommand cmd = new SqlCommand();
		SqlParameter CodGruppoParam;
		if (this.CodGruppo == null){CodGruppoParam = new SqlParameter("@CodGruppo", System.DBNull.Value);}
		else{CodGruppoParam = new SqlParameter("@CodGruppo", this.CodGruppo);}
		CodGruppoParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(CodGruppoParam);
		SqlParameter UtenteParam;
		if (this.Utente == null){UtenteParam = new SqlParameter("@Utente", System.DBNull.Value);}
		else{UtenteParam = new SqlParameter("@Utente", this.Utente);}
		UtenteParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(UtenteParam);
		cmd.CommandText = "DELETE Gruppi_AssociazioneUtenti WHERE CodGruppo = @CodGruppo AND Utente = @Utente";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la cancellazione dell'entità Gruppi_AssociazioneUtenti. 
	/// </summary>
	/// <returns></returns>
	public int Delete()
	{
		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
	}
		
	/// <summary>
	/// Metodo per Salvare un'entità Gruppi_AssociazioneUtenti.
	/// </summary>
	public void Save()
	{
		// Only IsNew is considered; the result of Insert or Update is discarded.
		if(IsNew) Insert(); else Update();
	}
		
	/// <summary>
	/// Query per ottenere il command il command di salvataggio Gruppi_AssociazioneUtenti.
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetSaveCommand()
	{
		if(IsNew) return GetInsertCommand(); else return GetUpdateCommand();
	}
	
	/// <summary>
	/// Metodo che effettua delle verifiche di congruità sull'entità che si vuole salvare. 
	/// </summary>
	private void Verifica()
	{
		// The 50-character limits must match the column sizes; null and empty values are not
		// checked.
		if (!String.IsNullOrEmpty(_CodGruppo) && (_CodGruppo.Length > 50)) throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
		if (!String.IsNullOrEmpty(_Utente) && (_Utente.Length > 50)) throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
	}
	#endregion
		
		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Utente = "Utente";
		}
	}
}
