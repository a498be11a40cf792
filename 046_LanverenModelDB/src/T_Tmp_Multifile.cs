using Lanveren.Model.DB;

namespace Lanveren.Model.DB
{

using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

public class T_Tmp_Multifile_Validation
{

}

#region B_T_Tmp_Multifile_Entity

/// <summary>
/// Classe del [T_Tmp_Multifile], rappresenta l'entity di una riga della tabella [T_Tmp_Multifile] nel DB TNETDOC
/// </summary>
public class T_Tmp_Multifile : EntityGeneric
{
	#region Columns Struct
	public struct Columns
	{
		public const string Id_Key_Tmp = "Id_Key_Tmp";
		public const string Utente = "Utente";
		public const string ValoreNumerico = "ValoreNumerico";
		public const string ValoreStringa = "ValoreStringa";
		public const string ValoreDecimale = "ValoreDecimale";
		public const string ValoreData = "ValoreData";
	}
	#endregion
	#region ColumnsFix Struct Fix (non autogeneranti)

	/// <summary>
	/// Colonne FIX (non autogeneranti) per la Tabella, restituiscono dati stringa per oggetto di tipo data
	/// </summary>
	public struct ColumnsFix
	{
		
		public const string ValoreData_Str = "ValoreData_Str";
		
	}
	#endregion
	/// <summary>
	/// Variabile di archivio per la proprietà Id_Key_Tmp, da non utiizzare al suo posto usare la proprietà pubblica Id_Key_Tmp
	/// </summary>
	private Guid? _Id_Key_Tmp ;
	/// <summary>
	/// Variabile di archivio per la proprietà Utente, da non utiizzare al suo posto usare la proprietà pubblica Utente
	/// </summary>
	private string _Utente;
	/// <summary>
	/// Variabile di archivio per la proprietà ValoreNumerico, da non utiizzare al suo posto usare la proprietà pubblica ValoreNumerico
	/// </summary>
	private int? _ValoreNumerico ;
	/// <summary>
	/// Variabile di archivio per la proprietà ValoreStringa, da non utiizzare al suo posto usare la proprietà pubblica ValoreStringa
	/// </summary>
	private string _ValoreStringa;
	/// <summary>
	/// Variabile di archivio per la proprietà ValoreDecimale, da non utiizzare al suo posto usare la proprietà pubblica ValoreDecimale
	/// </summary>
	private decimal? _ValoreDecimale ;
	/// <summary>
	/// Variabile di archivio per la proprietà ValoreData, da non utiizzare al suo posto usare la proprietà pubblica ValoreData
	/// </summary>
	private DateTime? _ValoreData ;

	/// <summary>
	/// Variabile di archivio, se settata a true Insert altrimenti Update
	/// </summary>
	private bool _IsNew;

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna Id_Key_Tmp 
	/// </summary>
	public Guid? Id_Key_Tmp
	{
		get { return _Id_Key_Tmp;}
		set { _Id_Key_Tmp= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna Utente 
	/// </summary>
	public string Utente
	{
		get { return _Utente;}
		set { _Utente= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna ValoreNumerico 
	/// </summary>
	public int? ValoreNumerico
	{
		get { return _ValoreNumerico;}
		set { _ValoreNumerico= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna ValoreStringa 
	/// </summary>
	public string ValoreStringa
	{
		get { return _ValoreStringa;}
		set { _ValoreStringa= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna ValoreDecimale 
	/// </summary>
	public decimal? ValoreDecimale
	{
		get { return _ValoreDecimale;}
		set { _ValoreDecimale= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna ValoreData 
	/// </summary>
	public DateTime? ValoreData
	{
		get { return _ValoreData;}
		set { _ValoreData= value; }
	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna ValoreData_Str, dati stringa per oggetto di tipo data  
	/// </summary>
	public string ValoreData_Str
	{
		get { return TnetConvert.ToDataString(_ValoreData);}
		// Setting the string form parses it into ValoreData. Input that gives null clears the
		// date, and the getter formats the stored date back into text.
		set { _ValoreData = TnetConvert.ToDatetimeOrNull(value); }
	}

	/// <summary>
	/// Proprietà pubblica di sola lettura che restituisce Id_Key_Tmp, o il valore di default se null.
	/// </summary>
	public Guid NN_Id_Key_Tmp
	{
		get
		 {
			try
			{
				// Converting through ToString means a null key gives an empty string, which makes
				// the Guid constructor throw, so the result falls back to Guid.Empty.
				return new Guid(_Id_Key_Tmp.ToString());
			}
			catch
			{
				return Guid.Empty;
			}
		}

	}

	/// <summary>
	/// Proprietà pubblica di sola lettura che restituisce ValoreNumerico, o il valore di default se null.
	/// </summary>
	public int NN_ValoreNumerico
	{
		get
		 {
			try
			{
				// A null int? converts to 0, so 0 cannot be told apart from a missing value here.
				return Convert.ToInt32(_ValoreNumerico);
			}
			catch
			{
				return 0;
			}
		}

	}

	/// <summary>
	/// Proprietà pubblica di sola lettura che restituisce ValoreDecimale, o il valore di default se null.
	/// </summary>
	public decimal NN_ValoreDecimale
	{
		get
		 {
			try
			{
				return Convert.ToDecimal(_ValoreDecimale);
			}
			catch
			{
				return 0;
			}
		}

	}

	/// <summary>
	/// Proprietà pubblica di sola lettura che restituisce ValoreData, o il valore di default se null.
	/// </summary>
	public DateTime NN_ValoreData
	{
		get
		 {
			try
			{
				// Convert.ToDateTime of null gives DateTime.MinValue without throwing, so the
				// 1900-01-01 fallback is reached only if the conversion itself fails.
				return Convert.ToDateTime(_ValoreData);
			}
			catch
			{
				return new DateTime(1900,1,1);
			}
		}

	}

	/// <summary>
	/// Indica se è stato eseguito l'inizializzatore della classe 
	/// </summary>
	public bool IsNew
	{
		get { return _IsNew; }
		set { _IsNew = value; }
	}

	/// <summary>
	/// Inizializzatore della classe
	/// </summary>
	public T_Tmp_Multifile()
	{
		// A new instance starts in insert mode and every field is null until it is set.
		_IsNew = true;
	}

	/// <summary>
	/// Fabbrica di classi T_Tmp_Multifile per Datareader, passando una riga letta dal DataReader
	/// </summary>
	/// <param name="rd">Datareader da usarsi per estrapolare la classe</param>
	static private T_Tmp_Multifile GetByReaderRow(SqlDataReader rd)
	{

		T_Tmp_Multifile t = new T_Tmp_Multifile();
		if (rd["Id_Key_Tmp"] != DBNull.Value)
		{
			// The key is parsed from its string form, so any value whose text is a valid Guid is
			// accepted.
			t.Id_Key_Tmp = new Guid(rd["Id_Key_Tmp"].ToString());
		}
		if (rd["Utente"] != DBNull.Value)
		{
			t.Utente = Convert.ToString(rd["Utente"]);
		}
		if (rd["ValoreNumerico"] != DBNull.Value)
		{
			t.ValoreNumerico = Convert.ToInt32(rd["ValoreNumerico"]);
		}
		if (rd["ValoreStringa"] != DBNull.Value)
		{
			t.ValoreStringa = Convert.ToString(rd["ValoreStringa"]);
		}
		if (rd["ValoreDecimale"] != DBNull.Value)
		{
			t.ValoreDecimale = Convert.ToDecimal(rd["ValoreDecimale"]);
		}
		if (rd["ValoreData"] != DBNull.Value)
		{
			// Each column is read only when it is not DBNull, so the matching property stays null
			// for missing values.
			t.ValoreData = Convert.ToDateTime(rd["ValoreData"]);
		}
		// Rows read from the database switch to update mode for Save.
		t.IsNew = false;
		return t;
	}

	/// <summary>
	/// Verifica che le colonne di ordinamento contengano solo nomi di colonna seguiti da ASC o DESC
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	static private string VerificaOrdinamento(string ColsOrder)
	{
		if (string.IsNullOrEmpty(ColsOrder))
		{
			return ColsOrder;
		}
		foreach (string parte in ColsOrder.Split(','))
		{
			if (!Regex.IsMatch(parte, @"^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Colonne di ordinamento non valide", "ColsOrder");
			}
		}
		return ColsOrder;
	}

	/// <summary>
	/// Restituisce una T_Tmp_Multifile_Collection con tutti i T_Tmp_Multifile tabella T_Tmp_Multifile 
	/// </summary>
	static public T_Tmp_Multifile_Collection GetAllCollection()
	{
		// Si costruisce il command col metodo factory
		SqlCommand objCommand = new SqlCommand( "SELECT * FROM T_Tmp_Multifile " ); 

		// Si ritorna il risultato dell'esecuzione del metodo GetByDataReader
		// sulla stringa di connessione sul command appena creato
		return GetByDataReader(objCommand);
	}

	/// <summary>
	/// Restituisce una T_Tmp_Multifile_Collection con tutti i T_Tmp_Multifile tabella T_Tmp_Multifile  
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	static public T_Tmp_Multifile_Collection GetAllCollection_Ord(string ColsOrder)
	{
		// Si costruisce il command col metodo factory
		SqlCommand objCommand = new SqlCommand( "SELECT * FROM T_Tmp_Multifile ORDER BY " + VerificaOrdinamento(ColsOrder) + " " ); 

		// Si ritorna il risultato dell'esecuzione del metodo GetByDataReader
		// sulla stringa di connessione sul command appena creato
		return GetByDataReader(objCommand);
	}

	/// <summary>
	/// Restituisce un DataTable con tutti i T_Tmp_Multifile tabella T_Tmp_Multifile 
	/// </summary>
	static public DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader( "SELECT * FROM T_Tmp_Multifile" ); 

	}

	/// <summary>
	/// Restituisce un DataTable con tutti i T_Tmp_Multifile tabella T_Tmp_Multifile  
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	static public DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		return TnetSql.ExecuteReader( "SELECT * FROM T_Tmp_Multifile ORDER BY " + VerificaOrdinamento(ColsOrder) + " " ); 

	}

	/// <summary>
	/// Dato un SqlCommand, restituisce un T_Tmp_Multifile_Collection di T_Tmp_Multifile
	/// </summary>
	/// <param name="cmd">Utilizzo diretto del SqlCommand</param>
	static public T_Tmp_Multifile_Collection GetByDataReader(SqlCommand cmd)
	{
		// Si crea l'ogetto collection corrispondente
		T_Tmp_Multifile_Collection tc = new T_Tmp_Multifile_Collection();

		// Si crea un nuovo oggetto connessione utilizzando la stringa di connessione richiamata
		// con l'utilizzo del metodo statico della classe TnetSql
		SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
		SqlDataReader rd = null;

		// Si assegna la connessione al command
		cmd.Connection = cn;


		// Apre la connessione
		cn.Open();

		// This flag only guards the first row. No row-total column is read from the result.
		bool CheckTotRows = true;

		try
		{
			// Si esegue la query sul database
			rd = cmd.ExecuteReader();

			// Estrae tutti i dati che compongono la collection
			while (rd.Read())
			{
				// Unlike RicercaTestata, this loader never reads a row total, and
				// TotaleRighePerPaginazione is set to 0.
				if (CheckTotRows == true)
				{
					// Effettua una sola istruzione di totale righe
					CheckTotRows = false;
					try
					{
						tc.TotaleRighePerPaginazione = 0;
					} catch { }
				}
				tc.Add(GetByReaderRow(rd));
			}

		}

		catch (SqlException exc)
		{
			// The original exception is kept as InnerException, and callers receive a plain
			// Exception.
			throw new Exception(exc.Message, exc);
		}

		catch (Exception exc)
		{
			throw new Exception(exc.Message, exc);

		}

		finally
		{
			// Si chiude il DataReader
			if (rd != null && !rd.IsClosed)
			{
				rd.Close();
			}

			// Si chiude la Connessione
			cn.Close();
			// The reader is closed before the connection, whether the read succeeded or failed.
			cn.Dispose();
		}
		return tc;

	}

	/// <summary>
	/// Restituisce la prima riga della tabella T_Tmp_Multifile
	/// </summary>
	static public T_Tmp_Multifile GetByPk()
	{
		// No filter is added, so this returns whichever row the database yields first, or null
		// when the table is empty.
		T_Tmp_Multifile_Query objQuery = new T_Tmp_Multifile_Query();
		T_Tmp_Multifile_Collection objCollection =  objQuery.GetCollection();
		return objCollection.Count > 0 ? objCollection[0] : null;
	}

	/// <summary>
	/// Add i parametri per la query al SqlCommand 
	/// </summary>
	/// <param name="cmd">Oggetto di tipo SqlCommand</param>
	private void AddParameters(SqlCommand cmd)
	{

		// A null key is sent as DBNull typed as UniqueIdentifier, so the INSERT stores NULL in
		// Id_Key_Tmp.
		SqlParameter pId_Key_Tmp =_Id_Key_Tmp == null?new SqlParameter("@Id_Key_Tmp", DBNull.Value):new SqlParameter("@Id_Key_Tmp", _Id_Key_Tmp);
		pId_Key_Tmp.SqlDbType = SqlDbType.UniqueIdentifier;
		cmd.Parameters.Add(pId_Key_Tmp);

		SqlParameter pUtente =_Utente == null?new SqlParameter("@Utente", DBNull.Value):new SqlParameter("@Utente", _Utente);
		pUtente.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pUtente);

		SqlParameter pValoreNumerico =_ValoreNumerico == null?new SqlParameter("@ValoreNumerico", DBNull.Value):new SqlParameter("@ValoreNumerico", _ValoreNumerico);
		pValoreNumerico.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(pValoreNumerico);

		SqlParameter pValoreStringa =_ValoreStringa == null?new SqlParameter("@ValoreStringa", DBNull.Value):new SqlParameter("@ValoreStringa", _ValoreStringa);
		pValoreStringa.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pValoreStringa);

		SqlParameter pValoreDecimale =_ValoreDecimale == null?new SqlParameter("@ValoreDecimale", DBNull.Value):new SqlParameter("@ValoreDecimale", _ValoreDecimale);
		// The decimal value goes out typed as Float, so SQL Server receives it as a floating-point
		// number.
		pValoreDecimale.SqlDbType = SqlDbType.Float;
		cmd.Parameters.Add(pValoreDecimale);

		SqlParameter pValoreData =_ValoreData == null?new SqlParameter("@ValoreData", DBNull.Value):new SqlParameter("@ValoreData", _ValoreData);
		// The DateTime parameter type limits the range to what SQL Server datetime accepts.
		// Earlier dates fail when the command runs.
		pValoreData.SqlDbType = SqlDbType.DateTime;
		cmd.Parameters.Add(pValoreData);

	}

	/// <summary>
	/// Restituisce un SqlCommand di inserimento dati 
	/// </summary>
	/// <remarks>
	///			// Genera la Insert
	///				Insert

	///	// Esegue la Insert
	///	Me.GetInsertCommand().ExecuteNonQuery()


	///	// Richima la Insert
	///	entity.Insert()
	///			
	/// </remarks>
	public SqlCommand GetInsertCommand()
	{
		// Call per la verifica
		Verifica();

		// Viene creato il command
		SqlCommand cmd = new SqlCommand();

		// Richiamo il sub per l'attribuzione dei parametri
		AddParameters(cmd);

		// Query da lanciare per l'inserimento
		cmd.CommandText = "INSERT INTO T_Tmp_Multifile(Id_Key_Tmp, Utente, ValoreNumerico, ValoreStringa, ValoreDecimale, ValoreData) VALUES (@Id_Key_Tmp, @Utente, @ValoreNumerico, @ValoreStringa, @ValoreDecimale, @ValoreData)";
		return cmd;
	}

	/// <summary>
	/// Effettua la Insert nel db della classe, richiamando il command all'interno 
	/// </summary>
	/// <remarks>
	///			// Genera la Insert
	///				Insert

	///	// Esegue la Insert
	///	Me.GetInsertCommand().ExecuteNonQuery()


	///	// Richima la Insert
	///	entity.Insert()
	///			
	/// </remarks>
	public int Insert()
	{
		return TnetSql.ExecuteNonQuery(GetInsertCommand());
	}

	/// <summary>
	/// Restituisce un SqlCommand di aggiornamento dati 
	/// </summary>
	public SqlCommand GetUpdateCommand()
	{
		// Call per la verifica
		Verifica();

		// Viene creato il command
		SqlCommand cmd = new SqlCommand();

		// Richiamo il sub per l'attribuzione dei parametri
		AddParameters(cmd);

		// Query da lanciare per l'aggiornamento
		cmd.CommandText = "UPDATE T_Tmp_Multifile SET Id_Key_Tmp = @Id_Key_Tmp,Utente = @Utente,ValoreNumerico = @ValoreNumerico,ValoreStringa = @ValoreStringa,ValoreDecimale = @ValoreDecimale,ValoreData = @ValoreData WHERE Id_Key_Tmp = @Id_Key_Tmp";
		return cmd;
	}

	/// <summary>
	/// Effettua l'aggiornamento dei dati nel db della classe, richiamando il command all'interno 
	/// </summary>
	public int Update()
	{
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}

	/// <summary>
	/// Metodo factory che restituisce un SqlCommand di cancellazione basato sull'entity 
	/// </summary>
	/// <returns> SqlCommand </returns>
	public SqlCommand GetDeleteCommand()
	{
		// Viene creato il command
		SqlCommand cmd = new SqlCommand();

		// Query da lanciare
		cmd.CommandText = "DELETE T_Tmp_Multifile";


		return cmd;
	}

	/// <summary>
	/// Metodo di comodo per l'esecuzione del command di cancellazione nel DB 
	/// </summary>
	/// <returns> Integer </returns>
	/// <remarks>
	///	Cancella le righe nel database
	/// </remarks>
	public int Delete()
	{
		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
	}

	/// <summary>
	/// Effettua l'insert o l'update nel db della classe, richiamando il command all'interno, a seconda dello stato della classe
	/// </summary>
	public void Save()
	{
		if (IsNew == true) 
		{
			Insert();
		}
		else
		{
			Update();
		}
	}

	/// <summary>
	/// Ritorna il comando da eseguire in SqlCommand a seconda se è un inserimento o un update, a seconda dello stato della classe
	/// </summary>
	public SqlCommand GetSaveCommand()
	{
		// IsNew picks the command here. Both the insert and update commands run Verifica first, so
		// a length error throws before any command is returned.
		return IsNew == true ? GetInsertCommand() : GetUpdateCommand();
	}

	/// <summary>
	/// Effettua delle verifiche su alcuni parametri
	/// </summary>
	private void Verifica()
	{


		// Null and empty strings skip the checks. The limits of 50 and 500 match GetLength.
		if(((!string.IsNullOrEmpty(_Utente))))
		{
			if(_Utente.Length  > 50) 
			{ 
				throw new System.Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
			}
		}

		if(((!string.IsNullOrEmpty(_ValoreStringa))))
		{
			if(_ValoreStringa.Length  > 500) 
			{ 
				throw new System.Exception("Campo ValoreStringa: la lunghezza eccede i 500 caratteri consentiti");
			}
		}

	}

	/// <summary>
	/// Restituisce la dimensione massima di un campo 
	/// </summary>
	/// <param name="campo">nome del campo su cui si vuole ottenere la dimensione massima</param>
	static public int GetLength(string campo)
	{

		if (campo == "Utente")
		{
			return 50;
		}
		if (campo == "ValoreStringa")
		{
			return 500;
		}
		// Any field other than Utente and ValoreStringa returns -1, which means no length limit is
		// known for it.
		return -1;

	}

	/// <summary>
	/// Metodo di comodo per l'esecuzione del command di cancellazione nel DB 
	/// </summary>
	/// <returns> Integer </returns>
	/// <remarks>
	///	Cancella le righe nel database
	/// </remarks>
	public static int Delete(Guid key)
	{
		return TnetSql.ExecuteNonQuery(GetDeleteCommandByKey(key));
	}

	/// <summary>
	/// Metodo factory che restituisce un SqlCommand di cancellazione basato sul parametro ricevuto
	/// </summary>
	/// <returns> SqlCommand </returns>
	public static SqlCommand GetDeleteCommandByKey(Guid key)
	{
		// Viene creato il command
		using (var cmd = new SqlCommand())
		{
			// The key is always sent as a non-null UniqueIdentifier, so only rows with exactly
			// this Guid match.
			var pId_Key_Tmp = new SqlParameter("@Id_Key_Tmp", key);
			pId_Key_Tmp.SqlDbType = SqlDbType.UniqueIdentifier;
			cmd.Parameters.Add(pId_Key_Tmp);		
			
			// Query da lanciare
			cmd.CommandText = "DELETE T_Tmp_Multifile WHERE Id_Key_Tmp = @Id_Key_Tmp";
			
			return cmd;
		}

	}

}
#endregion

#region B_T_Tmp_Multifile_Collection - Collection di Entity


/// <summary>
/// Oggetto Collection per l'entity T_Tmp_Multifile, eredita la classe List definita nella librerie di sistema
/// </summary>
[Serializable()]
public class T_Tmp_Multifile_Collection : List<T_Tmp_Multifile>
{

	/// <summary>
	/// Totale righe per la paginazione
	/// </summary>
	private int _totaleRighePerPaginazione ;

	/// <summary>
	/// Metodo costruttore della collection
	/// </summary>
	public T_Tmp_Multifile_Collection()
	{
	}

	/// <summary>
	/// Proprietà per il totale righe per la paginazione
	/// </summary>
	public int TotaleRighePerPaginazione
	{
		get { return _totaleRighePerPaginazione; }
		set { _totaleRighePerPaginazione = value; }
	}

}
#endregion



}
