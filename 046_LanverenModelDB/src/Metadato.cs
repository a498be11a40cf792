using System;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Entity for a Metadato row, keyed by Nome.
	/// </summary>
	public class Metadato : EntityGeneric
	{
		#region Members
		private string _Nome;
		private string _Tipo;
		private string _Descrizione;
		private int? _Lunghezza;
		private string _fInDocumentiVisione;
		private bool _IsNew;
		#endregion

		#region Metodi
		/// <summary>
		/// restituisce la lunghezza massima della variabile ammessa nel sistema DB
		/// </summary>
		/// <param name="campo"></param>
		/// <returns></returns>
		public static int GetLengthPerson(string campo)
		{
			// These limits match GetLength except for the entry "Tipo " with a trailing space,
			// which is a different key from "Tipo"; fInDocumentiVisione is not listed and returns
			// -1.
			if (campo == "Nome") return 100;
			if (campo == "Tipo") return 1;
			if (campo == "Descrizione") return 200;
			if (campo == "Tipo ") return 1;
			return -1;
		}

		#endregion

		#region Properties	
		public string Nome
		{
			get { return _Nome; }
			set { _Nome = value;}  
		}
		
		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value;}  
		}
		
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value;}  
		}
		
		public int? Lunghezza
		{
			get { return _Lunghezza; }
			set { _Lunghezza = value;}  
		}
		
		public string fInDocumentiVisione
		{
			get { return _fInDocumentiVisione; }
			set { _fInDocumentiVisione = value;}  
		}
		
		
		#region Proprieta di utilita

		/// <summary>
		/// Restituisce il valore di Lunghezza sostituendo al NULL il valore 0.
		/// </summary>
		public int NN_Lunghezza
		{
			get
			{
				try
				{
					// Convert.ToInt32 on a null boxed int? returns 0, so a missing Lunghezza reads
					// as 0.
					return Convert.ToInt32(_Lunghezza);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		#endregion
		
		
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }  
		}
		#endregion

		#region Costruttore
		public Metadato()
		{
			_IsNew = true;
			// A new entity defaults to "N", which Verifica accepts because it is one character
			// long.
			_fInDocumentiVisione="N";
		}
		#endregion


	#region Metodi

	/// <summary>
	/// Costruisce un oggetto collection di Metadato a partire dal SqlDataReader
	/// </summary>
	/// <param name="rd"></param>
	/// <returns></returns>
	private static Metadato GetByReaderRow(SqlDataReader rd)
	{
		Metadato collectionTrovata = new Metadato();
		if (rd["Nome"] != System.DBNull.Value)
		{   collectionTrovata.Nome = Convert.ToString(rd["Nome"]); }

		if (rd["Tipo"] != System.DBNull.Value)
		{   collectionTrovata.Tipo = Convert.ToString(rd["Tipo"]); }

		if (rd["Descrizione"] != System.DBNull.Value)
		{   collectionTrovata.Descrizione = Convert.ToString(rd["Descrizione"]); }

		// Lunghezza stays null when the column is NULL, which keeps a missing value apart from 0.
		if (rd["Lunghezza"] != System.DBNull.Value)
		{   collectionTrovata.Lunghezza = Convert.ToInt32(rd["Lunghezza"]); }

		if (rd["fInDocumentiVisione"] != System.DBNull.Value)
		{   collectionTrovata.fInDocumentiVisione = Convert.ToString(rd["fInDocumentiVisione"]); }

		collectionTrovata.IsNew = false;
		return collectionTrovata;
	}

			
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Metadato. 
	/// </summary>
	/// <returns></returns>
	public static Metadato_Collection GetAllCollection()
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM Metadato ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe della collezione di appartenenza che carica tutte le entità Metadato. 
	/// </summary>
	/// <returns></returns>
	public static Metadato_Collection GetAllCollection_Ord(string ColsOrder)
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM Metadato ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
		return GetByDataReader(cmd);
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Metadato sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader("SELECT * FROM Metadato");
	}
		
	/// <summary>
	/// Query per la classe che carica tutte le entità Metadato sotto forma di datatable.
		/// </summary>
		/// <returns></returns>
	public static DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		return TnetSql.ExecuteReader("SELECT * FROM Metadato ORDER BY "+ VerificaOrdinamento(ColsOrder) +" ");
	}

	/// <summary>
	/// Verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC.
	/// </summary>
	/// <param name="ColsOrder"></param>
	/// <returns></returns>
	private static string VerificaOrdinamento(string ColsOrder)
	{
		string[] colonne = { Columns.Nome, Columns.Tipo, Columns.Descrizione, Columns.Lunghezza, Columns.fInDocumentiVisione };
		if (ColsOrder == null) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		foreach (string parte in ColsOrder.Split(','))
		{
			string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
			if (token.Length < 1 || token.Length > 2) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			string nome = token[0];
			if (nome.StartsWith("Metadato.", StringComparison.OrdinalIgnoreCase)) nome = nome.Substring("Metadato.".Length);
			if (nome.StartsWith("[") && nome.EndsWith("]") && nome.Length > 2) nome = nome.Substring(1, nome.Length - 2);
			if (!Array.Exists(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase))) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			if (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		return ColsOrder;
	}
	
	/// <summary>
	/// Query per la classe Metadato che carica le entità tramite il DataReader SqlCommand secco.
	/// </summary>
	/// <param name="cmd"></param>
	/// <returns></returns>
	public static Metadato_Collection GetByDataReader(SqlCommand cmd)
	{
		Metadato_Collection collectionRitorno = new Metadato_Collection();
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
	/// Query per la classe della collezione di appartenenza che carica le entità Metadato in base alla chiave fisica.
	/// </summary>
	/// <param name="par_Nome"></param>
	/// <returns></returns>
	public static Metadato GetByPk(object par_Nome)
	{
		Metadato_Query myquery = new Metadato_Query();
		myquery.AddWhereUguale(Metadato.Columns.Nome ,par_Nome);
		Metadato_Collection collectionRitorno = myquery.GetCollection();
		if (collectionRitorno.Count > 0)  return collectionRitorno[0]; else return null;
	}
		
	private void AddParameters(SqlCommand cmd)
	{
		SqlParameter NomeParam;
		if (this.Nome == null){NomeParam = new SqlParameter("@Nome", System.DBNull.Value);}
		else{NomeParam = new SqlParameter("@Nome", this.Nome);}
		// Text columns are sent as NVarChar, while the other two entities use VarChar.
		NomeParam.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(NomeParam);

		SqlParameter TipoParam;
		if (this.Tipo == null){TipoParam = new SqlParameter("@Tipo", System.DBNull.Value);}
		else{TipoParam = new SqlParameter("@Tipo", this.Tipo);}
		TipoParam.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(TipoParam);

		SqlParameter DescrizioneParam;
		if (this.Descrizione == null){DescrizioneParam = new SqlParameter("@Descrizione", System.DBNull.Value);}
		else{DescrizioneParam = new SqlParameter("@Descrizione", this.Descrizione);}
		DescrizioneParam.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(DescrizioneParam);

		SqlParameter LunghezzaParam;
		if (!this.Lunghezza.HasValue) {LunghezzaParam = new SqlParameter("@Lunghezza", System.DBNull.Value);}
		else {LunghezzaParam = new SqlParameter("@Lunghezza", this.Lunghezza);}
		LunghezzaParam.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(LunghezzaParam);

		SqlParameter fInDocumentiVisioneParam;
		if (this.fInDocumentiVisione == null){fInDocumentiVisioneParam = new SqlParameter("@fInDocumentiVisione", System.DBNull.Value);}
		else{fInDocumentiVisioneParam = new SqlParameter("@fInDocumentiVisione", this.fInDocumentiVisione);}
		fInDocumentiVisioneParam.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(fInDocumentiVisioneParam);

	}
	/// <summary>
	/// Query per ottenere il command per la Insert di Metadato
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetInsertCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText="INSERT INTO Metadato(Nome, Tipo, Descrizione, Lunghezza, fInDocumentiVisione) VALUES (@Nome, @Tipo, @Descrizione, @Lunghezza, @fInDocumentiVisione)";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la insert della entità Metadato. 
	/// </summary>
	/// <returns></returns>
	public int Insert()
	{
		return TnetSql.ExecuteNonQuery(GetInsertCommand());
	}
		
	/// <summary>
	/// Query per ottenere il command per la Update di Metadato
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetUpdateCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		// Nome is the key and is never changed by the update; to rename, delete the row and insert
		// it again.
		cmd.CommandText="UPDATE Metadato SET Tipo = @Tipo,Descrizione = @Descrizione,Lunghezza = @Lunghezza,fInDocumentiVisione = @fInDocumentiVisione " + 
		" WHERE Nome = @Nome";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la update della entità Metadato. 
	/// </summary>
	/// <returns></returns>
	public int Update()
	{
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}
		
	/// <summary>
	/// Query per ottenere il command per la Delete di Metadato
	/// </summary>
	/// <returns></returns>
	public SqlCommand GetDeleteCommand()
	{
		SqlCommand cmd = new SqlCommand();
		SqlParameter NomeParam;
		if (this.Nome == null){NomeParam = new SqlParameter("@Nome", System.DBNull.Value);}
		else{NomeParam = new SqlParameter("@Nome", this.Nome);}
		NomeParam.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(NomeParam);
		cmd.CommandText = "DELETE Metadato WHERE Nome = @Nome";
		return cmd;
	}
	/// <summary>
	/// Metodo per eseguire la cancellazione dell'entità Metadato. 
	/// </summary>
	/// <returns></returns>
	public int Delete()
	{
		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
	}
		
	/// <summary>
	/// Metodo per Salvare un'entità Metadato.
	/// </summary>
	public void Save()
	{
		if(IsNew) Insert(); else Update();
	}
		
	/// <summary>
	/// Query per ottenere il command il command di salvataggio Metadato.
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
		if (!String.IsNullOrEmpty(_Nome) && (_Nome.Length > 100)) throw new Exception("Campo Nome: la lunghezza eccede i 100 caratteri consentiti");
		// Tipo and fInDocumentiVisione allow at most one character; Lunghezza has no range check.
		if (!String.IsNullOrEmpty(_Tipo) && (_Tipo.Length > 1)) throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
		if (!String.IsNullOrEmpty(_Descrizione) && (_Descrizione.Length > 200)) throw new Exception("Campo Descrizione: la lunghezza eccede i 200 caratteri consentiti");
		if (!String.IsNullOrEmpty(_fInDocumentiVisione) && (_fInDocumentiVisione.Length > 1)) throw new Exception("Campo fInDocumentiVisione: la lunghezza eccede i 1 caratteri consentiti");
	}
	#endregion
		
		public struct Columns
		{
			public const string Nome = "Nome";
			public const string Tipo = "Tipo";
			public const string Descrizione = "Descrizione";
			public const string Lunghezza = "Lunghezza";
			public const string fInDocumentiVisione = "fInDocumentiVisione";
		}
		#region Metodi

		/// <summary>
		/// Restituisce la lunghezza di un campo
		/// </summary>
		/// <param name="campo"></param>
		/// <returns></returns>
		public static int GetLength(string campo)
		{
			if (campo == "Nome") return 100;
			if (campo == "Tipo") return 1;
			if (campo == "Descrizione") return 200;
			if (campo == "fInDocumentiVisione") return 1;
			return -1;
		}
		#endregion
	}
}
