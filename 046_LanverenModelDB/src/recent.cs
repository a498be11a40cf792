using System;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Entity for a Recent row, keyed by Utente and Codice, holding Valore.
	/// </summary>
	public class Recent : EntityGeneric
	{
		#region Members
		private string _Utente;
		private string _Codice;
		private string _Valore;
		private bool _IsNew;
		#endregion
		
		#region Metodi di la classe Recent
		
		/// <summary>
		/// Query per la classe della collezione di appartenenza che carica la prima entità Recent in base al codice.
		/// </summary>
		/// <param name="par_Codice"></param>
		/// <returns></returns>
		public static Recent GetByPkLogin(object par_Codice)
		{
			// Filters on Codice only, so when several users share the code it returns the first
			// row read.
			Recent_Query myquery = new Recent_Query();
			myquery.AddWhereUguale(Recent.Columns.Codice ,par_Codice);
			Recent_Collection collectionRitorno = myquery.GetCollection();
			if (collectionRitorno.Count > 0)  return collectionRitorno[0]; else return null;
		}

		/// <summary>
		/// Query per ottenere il command per la Delete per login di Recent
		/// </summary>
		/// <returns></returns>
		public static SqlCommand GetDeleteCommand(string loginDel)
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter LoginParam;
			if (loginDel == null) { LoginParam = new SqlParameter("@Utente", System.DBNull.Value); }
			else { LoginParam = new SqlParameter("@Utente", loginDel); }
			LoginParam.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(LoginParam);
			cmd.CommandText = "DELETE Recent WHERE Utente = @Utente ";
			return cmd;
		}
		#endregion
		
		#region Properties	
		public string Utente
		{
			get { return _Utente; }
			set { _Utente = value;}  
		}
		
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value;}  
		}
		
		public string Valore
		{
			get { return _Valore; }
			set { _Valore = value;}  
		}
		
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }  
		}
		#endregion

		#region Costruttore
		public Recent()
		{
			_IsNew = true;
		}
		#endregion


	#region Metodi

	/// <summary>
	/// Costruisce un oggetto collection di Recent a partire dal SqlDataReader
	/// </summary>
	/// <param name="rd"></param>
	/// <returns></returns>
	private static Recent GetByReaderRow(SqlDataReader rd)
	{
		Recent collectionTrovata = new Recent();
		if (rd["Utente"] != System.DBNull.Value)
		{   collectionTrovata.Utente = Convert.ToString(rd["Utente"]); }

		if (rd["Codice"] != System.DBNull.Value)
		{   collectionTrovata.Codice = Convert.ToString(rd["Codice"]); }

		if (rd["Valore"] != System.DBNull.Value)
		{   collectionTrovata.Valore = Convert.ToString(rd["Valore"]); }

		collectionTrovata.IsNew = false;
		return collectionTrovata;
	}

			
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Recent. 
	/// </summary>
	/// <returns></returns>
	public static Recent_Collection GetAllCollection()
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM Recent ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Recent. 
	/// </summary>
	/// <returns></returns>
	public static Recent_Collection GetAllCollection_Ord(string ColsOrder)
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM Recent ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Recent sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader("SELECT * FROM Recent");
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Recent sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		return TnetSql.ExecuteReader("SELECT * FROM Recent ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
	}

	/// <summary>
	/// Verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC.
	/// </summary>
	/// <param name="ColsOrder"></param>
	/// <returns></returns>
	private static string VerificaOrdinamento(string ColsOrder)
	{
		string[] colonne = { Columns.Utente, Columns.Codice, Columns.Valore };
		if (ColsOrder == null) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		foreach (string parte in ColsOrder.Split(','))
		{
			string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
			if (token.Length < 1 || token.Length > 2) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			string nome = token[0];
			if (nome.StartsWith("Recent.", StringComparison.OrdinalIgnoreCase)) nome = nome.Substring("Recent.".Length);
			if (nome.StartsWith("[") && nome.EndsWith("]") && nome.Length > 2) nome = nome.Substring(1, nome.Length - 2);
			if (!Array.Exists(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase))) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			if (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		return ColsOrder;
	}
	
	/// <summary>
	/// Query per la classe Recent che carica le entità tramite il DataReader SqlCommand secco.
	/// </summary>
	/// <param name="cmd"></param>
	/// <returns></returns>
	public static Recent_Collection GetByDataReader(SqlCommand cmd)
	{
		Recent_Collection collectionRitorno = new Recent_Collection();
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
	/// Query per la classe della collezione di appartenenza che carica le entità Recent in base alla chiave fisica.
	/// </summary>
	/// <param name="par_Utente"></param>
	/// <param name="par_Codice"></param>
	/// <returns></returns>
	public static Recent GetByPk(object par_Utente, object par_Codice)
	{
		Recent_Query myquery = new Recent_Query();
		myquery.AddWhereUguale(Recent.Columns.Utente ,par_Utente);
		myquery.AddWhereUguale(Recent.Columns.Codice ,par_Codice);
		Recent_Collection collectionRitorno = myquery.GetCollection();
		if (collectionRitorno.Count > 0)  return collectionRitorno[0]; else return null;
	}
		
	private void AddParameters(SqlCommand cmd)
	{
		SqlParameter UtenteParam;
		if (this.Utente == null){UtenteParam = new SqlParameter("@Utente", System.DBNull.Value);}
		else{UtenteParam = new SqlParameter("@Utente", this.Utente);}
		UtenteParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(UtenteParam);

		SqlParameter CodiceParam;
		if (this.Codice == null){CodiceParam = new SqlParameter("@Codice", System.DBNull.Value);}
		else{CodiceParam = new SqlParameter("@Codice", this.Codice);}
		CodiceParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(CodiceParam);

		SqlParameter ValoreParam;
		if (this.Valore == null){ValoreParam = new SqlParameter("@Valore", System.DBNull.Value);}
		else{ValoreParam = new SqlParameter("@Valore", this.Valore);}
		ValoreParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(ValoreParam);

	}
	/// <summary>
	/// Query per ottenere il command per la Insert di Recent
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetInsertCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText="INSERT INTO Recent(Utente, Codice, Valore) VALUES (@Utente, @Codice, @Valore)";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la insert della entità Recent. 
	/// </summary>
	/// <returns></returns>
	public int Insert()
	{
		int righe = TnetSql.ExecuteNonQuery(GetInsertCommand());
		_IsNew = false;
		return righe;
	}
		
	/// <summary>
	/// Query per ottenere il command per la Update di Recent
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetUpdateCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		// Only Valore changes; the key columns appear only in the WHERE clause.
		cmd.CommandText="UPDATE Recent SET Valore = @Valore WHERE Utente = @Utente AND Codice = @Codice";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la update della entità Recent. 
	/// </summary>
	/// <returns></returns>
	public int Update()
	{
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}
		
	/// <summary>
	/// Query per ottenere il command per la Delete di Recent
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetDeleteCommand()
	{
		SqlCommand cmd = new SqlCommand();
		SqlParameter UtenteParam;
		if (this.Utente == null){UtenteParam = new SqlParameter("@Utente", System.DBNull.Value);}
		else{UtenteParam = new SqlParameter("@Utente", this.Utente);}
		UtenteParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(UtenteParam);
		SqlParameter CodiceParam;
		if (this.Codice == null){CodiceParam = new SqlParameter("@Codice", System.DBNull.Value);}
		else{CodiceParam = new SqlParameter("@Codice", this.Codice);}
		CodiceParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(CodiceParam);
		cmd.CommandText = "DELETE Recent WHERE Utente = @Utente AND Codice = @Codice";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la cancellazione dell'entità Recent. 
	/// </summary>
	/// <returns></returns>
	public int Delete()
	{
		// Calls the instance overload, which deletes a single Utente and Codice pair, not the
		// static one that deletes by user.
		return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
	}
		
	/// <summary>
	/// Metodo per Salvare un'entità Recent.
	/// </summary>
	public void Save()
	{
		if(IsNew) Insert(); else Update();
	}
		
	/// <summary>
	/// Query per ottenere il command il command di salvataggio Recent.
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
		// Valore is not checked here, although GetLength reports a limit of 1000 for it.
		if (!String.IsNullOrEmpty(_Utente) && (_Utente.Length > 100)) throw new Exception("Campo Utente: la lunghezza eccede i 100 caratteri consentiti");
		if (!String.IsNullOrEmpty(_Codice) && (_Codice.Length > 100)) throw new Exception("Campo Codice: la lunghezza eccede i 100 caratteri consentiti");
	}
	#endregion
		
		public struct Columns
		{
			public const string Utente = "Utente";
			public const string Codice = "Codice";
			public const string Valore = "Valore";
		}
		#region Metodi

		/// <summary>
		/// Restituisce la lunghezza di un campo
		/// </summary>
		/// <param name="campo"></param>
		/// <returns></returns>
		public static int GetLength(string campo)
		{
			// The comparison is exact and case-sensitive; an unknown name returns -1.
			if (campo == "Utente") return 100;
			if (campo == "Codice") return 100;
			if (campo == "Valore") return 1000;
			return -1;
		}
		#endregion
	}
}
