namespace Lanveren.Model.DB
{
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

#region B_RicercaTestata_Entity

/// <summary>
/// Classe del [RicercaTestata], rappresenta l'entity di una riga della tabella [RicercaTestata] nel DB TNETDOC
/// </summary>
public class RicercaTestata : EntityGeneric
{
	#region Columns Struct
	public struct Columns
	{
		public const string IdTestataRicerca = "IdTestataRicerca";
		public const string Descrizione = "Descrizione";
		public const string TipoQuery = "TipoQuery";
		public const string CodificaQuery = "CodificaQuery";
		public const string VisualizzaRevisioni = "VisualizzaRevisioni";
		public const string VisualizzaScaduti = "VisualizzaScaduti";
		public const string VisualizzaFirmati = "VisualizzaFirmati";
		public const string VisualizzaNonFirmati = "VisualizzaNonFirmati";
	}
	#endregion
	/// <summary>
	/// Variabile di archivio per la proprietà IdTestataRicerca, da non utiizzare al suo posto usare la proprietà pubblica IdTestataRicerca
	/// </summary>
	private int? _IdTestataRicerca;
	/// <summary>
	/// Variabile di archivio per la proprietà Descrizione, da non utiizzare al suo posto usare la proprietà pubblica Descrizione
	/// </summary>
	private string _Descrizione;
	/// <summary>
	/// Variabile di archivio per la proprietà TipoQuery, da non utiizzare al suo posto usare la proprietà pubblica TipoQuery
	/// </summary>
	private string _TipoQuery;
	/// <summary>
	/// Variabile di archivio per la proprietà CodificaQuery, da non utiizzare al suo posto usare la proprietà pubblica CodificaQuery
	/// </summary>
	private string _CodificaQuery;
	/// <summary>
	/// Variabile di archivio per la proprietà VisualizzaRevisioni, da non utiizzare al suo posto usare la proprietà pubblica VisualizzaRevisioni
	/// </summary>
	private string _VisualizzaRevisioni;
	/// <summary>
	/// Variabile di archivio per la proprietà VisualizzaScaduti, da non utiizzare al suo posto usare la proprietà pubblica VisualizzaScaduti
	/// </summary>
	private string _VisualizzaScaduti;
	/// <summary>
	/// Variabile di archivio per la proprietà VisualizzaFirmati, da non utiizzare al suo posto usare la proprietà pubblica VisualizzaFirmati
	/// </summary>
	private string _VisualizzaFirmati;
	/// <summary>
	/// Variabile di archivio per la proprietà VisualizzaNonFirmati, da non utiizzare al suo posto usare la proprietà pubblica VisualizzaNonFirmati
	/// </summary>
	private string _VisualizzaNonFirmati;

	/// <summary>
	/// Variabile di archivio, se settata a true Insert altrimenti Update
	/// </summary>
	private bool _IsNew;

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna IdTestataRicerca 
	/// </summary>
	public int? IdTestataRicerca
	{
		get
		{
			return _IdTestataRicerca;
		}

		set
		{
			_IdTestataRicerca = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna Descrizione 
	/// </summary>
	public string Descrizione
	{
		get
		{
			return _Descrizione;
		}

		set
		{
			_Descrizione = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna TipoQuery 
	/// </summary>
	public string TipoQuery
	{
		get
		{
			return _TipoQuery;
		}

		set
		{
			_TipoQuery = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna CodificaQuery 
	/// </summary>
	public string CodificaQuery
	{
		get
		{
			return _CodificaQuery;
		}

		set
		{
			_CodificaQuery = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna VisualizzaRevisioni 
	/// </summary>
	public string VisualizzaRevisioni
	{
		get
		{
			return _VisualizzaRevisioni;
		}

		set
		{
			_VisualizzaRevisioni = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna VisualizzaScaduti 
	/// </summary>
	public string VisualizzaScaduti
	{
		get
		{
			return _VisualizzaScaduti;
		}

		set
		{
			_VisualizzaScaduti = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna VisualizzaFirmati 
	/// </summary>
	public string VisualizzaFirmati
	{
		get
		{
			return _VisualizzaFirmati;
		}

		set
		{
			_VisualizzaFirmati = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di lettura e scrittura per la colonna VisualizzaNonFirmati 
	/// </summary>
	public string VisualizzaNonFirmati
	{
		get
		{
			return _VisualizzaNonFirmati;
		}

		set
		{
			_VisualizzaNonFirmati = value;

		}

	}

	/// <summary>
	/// Proprietà pubblica di sola lettura che restituisce IdTestataRicerca, o il valore di default se null.
	/// </summary>
	public int NN_IdTestataRicerca
	{
		get
		{
			try
			{
				// Convert.ToInt32 of a null int? gives 0, so a missing id reads as 0.
				return Convert.ToInt32(_IdTestataRicerca);
			}
			catch
			{
				return 0;
			}
		}

	}

	/// <summary>
	/// Indica se è stato eseguito l'inizializzatore della classe 
	/// </summary>
	public bool IsNew
	{
		get
		{
			return _IsNew;
		}
		set
		{
			_IsNew = value;
		}

	}

	/// <summary>
	/// Inizializzatore della classe
	/// </summary>
	public RicercaTestata()
	{
		// A new entity starts in insert mode. Three of the flags default to "N", while
		// VisualizzaRevisioni stays null and is written as NULL unless it is set.
		_IsNew = true;
		_VisualizzaScaduti = "N";
		_VisualizzaFirmati = "N";
		_VisualizzaNonFirmati = "N";
	}

	/// <summary>
	/// Fabbrica di classi RicercaTestata per Datareader, passando una riga letta dal DataReader
	/// </summary>
	/// <param name="rd">Datareader da usarsi per estrapolare la classe</param>
	private static RicercaTestata GetByReaderRow(SqlDataReader rd)
	{

		var t = new RicercaTestata();
		// Each column is copied only when it is not DBNull. Otherwise the property keeps its
		// constructor default, so the three display flags stay "N".
		if (rd["IdTestataRicerca"] != DBNull.Value)
		{
			t.IdTestataRicerca = Convert.ToInt32(rd["IdTestataRicerca"]);
		}
		if (rd["Descrizione"] != DBNull.Value)
		{
			t.Descrizione = Convert.ToString(rd["Descrizione"]);
		}
		if (rd["TipoQuery"] != DBNull.Value)
		{
			t.TipoQuery = Convert.ToString(rd["TipoQuery"]);
		}
		if (rd["CodificaQuery"] != DBNull.Value)
		{
			t.CodificaQuery = Convert.ToString(rd["CodificaQuery"]);
		}
		if (rd["VisualizzaRevisioni"] != DBNull.Value)
		{
			t.VisualizzaRevisioni = Convert.ToString(rd["VisualizzaRevisioni"]);
		}
		if (rd["VisualizzaScaduti"] != DBNull.Value)
		{
			t.VisualizzaScaduti = Convert.ToString(rd["VisualizzaScaduti"]);
		}
		if (rd["VisualizzaFirmati"] != DBNull.Value)
		{
			t.VisualizzaFirmati = Convert.ToString(rd["VisualizzaFirmati"]);
		}
		if (rd["VisualizzaNonFirmati"] != DBNull.Value)
		{
			t.VisualizzaNonFirmati = Convert.ToString(rd["VisualizzaNonFirmati"]);
		}
		// Rows loaded from the database are marked as existing, so Save on them performs an
		// update.
		t.IsNew = false;
		return t;
	}

	/// <summary>
	/// Verifica che le colonne di ordinamento contengano solo nomi di colonna seguiti da ASC o DESC
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	private static string VerificaOrdinamento(string ColsOrder)
	{
		if (string.IsNullOrEmpty(ColsOrder))
		{
			// Null or empty input is returned unchanged, so the ORDER BY callers end up with an
			// ORDER BY clause that has no column list.
			return ColsOrder;
		}
		// Every part is checked, so a single bad part rejects the whole ordering string before any
		// SQL is built from it.
		foreach (var parte in ColsOrder.Split(','))
		{
			// Each comma-separated part must be one column name, optionally prefixed by a table
			// name and dot, each optionally in square brackets, then optionally ASC or DESC in any
			// case. For example "Descrizione DESC, [RicercaTestata].[IdTestataRicerca]" passes,
			// while "Descrizione; DROP" or "LEN(Descrizione)" throw.
			if (!Regex.IsMatch(parte, @"^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Colonne di ordinamento non valide", "ColsOrder");
			}
		}
		return ColsOrder;
	}

	/// <summary>
	/// Restituisce una RicercaTestata_Collection con tutti i RicercaTestata tabella RicercaTestata 
	/// </summary>
	public static RicercaTestata_Collection GetAllCollection()
	{
		// Si costruisce il command col metodo factory
		var objCommand = new SqlCommand( "SELECT * FROM RicercaTestata "); 

		// Si ritorna il risultato dell'esecuzione del metodo GetByDataReader
		// sulla stringa di connessione sul command appena creato
		return GetByDataReader(objCommand);
	}

	/// <summary>
	/// Restituisce una RicercaTestata_Collection con tutti i RicercaTestata tabella RicercaTestata  
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	public static RicercaTestata_Collection GetAllCollection_Ord(string ColsOrder)
	{
		// Si costruisce il command col metodo factory
		var objCommand = new SqlCommand( "SELECT * FROM RicercaTestata ORDER BY " + VerificaOrdinamento(ColsOrder) + " "); 

		// Si ritorna il risultato dell'esecuzione del metodo GetByDataReader
		// sulla stringa di connessione sul command appena creato
		return GetByDataReader(objCommand);
	}

	/// <summary>
	/// Restituisce un DataTable con tutti i RicercaTestata tabella RicercaTestata 
	/// </summary>
	public static DataTable GetAllDatatable()
	{
		return  TnetSql.ExecuteReader("SELECT * FROM RicercaTestata"); 

	}

	/// <summary>
	/// Restituisce un DataTable con tutti i RicercaTestata tabella RicercaTestata  
	/// </summary>
	/// <param name="ColsOrder">Colonne per l'ordinamento</param>
	public static DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		// The ordering string is concatenated into the SQL text because ORDER BY cannot take
		// parameters, which is why it goes through VerificaOrdinamento first.
		return TnetSql.ExecuteReader( "SELECT * FROM RicercaTestata ORDER BY " + VerificaOrdinamento(ColsOrder) + " "); 

	}

	/// <summary>
	/// Dato un SqlCommand, restituisce un RicercaTestata_Collection di RicercaTestata
	/// </summary>
	/// <param name="cmd">Utilizzo diretto del SqlCommand</param>
	public static RicercaTestata_Collection GetByDataReader(SqlCommand cmd)
	{
		// Si crea l'ogetto collection corrispondente
		var tc = new RicercaTestata_Collection();

		// Si crea un nuovo oggetto connessione utilizzando la stringa di connessione richiamata
		// con l'utilizzo del metodo statico della classe TnetSql
		var cn = new SqlConnection(TnetSql.ConnectionString);
		SqlDataReader rd = null;

		// Si assegna la connessione al command
		cmd.Connection = cn;


		// Apre la connessione
		cn.Open();

		var chkTotRows = true;

		try
		{
			// Si esegue la query sul database
			rd = cmd.ExecuteReader();

			// Estrae tutti i dati che compongono la collection
			while (rd.Read())
			{
				// Only the first row is checked for a paging total, because every row of a paged
				// result carries the same value.
				if (chkTotRows)
				{
					// Effettua una sola istruzione di totale righe
					chkTotRows = false;
					try
					{
						// The totaleRigheQuery column is present only in paged queries. For a
						// plain SELECT the lookup throws and the empty catch leaves the total at
						// 0.
						tc.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
					} catch { }
				}
				tc.Add(GetByReaderRow(rd));
			}

		}

		catch (SqlException exc)
		{
			// Both catch blocks rewrap the error in a plain Exception that keeps the original as
			// InnerException. Callers that catch SqlException directly will not see it at this
			// level.
			throw new System.Exception(exc.Message, exc);
		}

		catch (System.Exception exc)
		{
			throw new System.Exception(exc.Message, exc);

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
			// The finally block always closes the reader before the connection, whether reading
			// succeeded or failed.
			cn.Dispose();
		}
		return tc;

	}

	/// <summary>
	/// Restituisce una singola riga della tabella RicercaTestata, composta da (IdTestataRicerca), passati come parametri 
	/// </summary>
	public static RicercaTestata GetByPk(object par_IdTestataRicerca)
	{
		var objQuery = new RicercaTestata_Query();
		// The key is matched with equality through the query builder, so at most one row is
		// expected and the first one is returned.
		objQuery.AddWhereUguale(Columns.IdTestataRicerca, par_IdTestataRicerca);
		var objCollection = objQuery.GetCollection();
		// If no row matches, the result is null rather than an exception.
		return objCollection.Count > 0 ? objCollection[0] : null;
	}

	/// <summary>
	/// Add i parametri per la query al SqlCommand 
	/// </summary>
	/// <param name="cmd">Oggetto di tipo SqlCommand</param>
	private void AddParameters(SqlCommand cmd)
	{

		// A null id is sent as DBNull. With an explicit Int type, a missing key reaches the INSERT
		// as NULL instead of failing on parameter type inference.
		var pIdTestataRicerca = _IdTestataRicerca == null ? new SqlParameter("@IdTestataRicerca", DBNull.Value) : new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
		pIdTestataRicerca.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(pIdTestataRicerca);

		// Every nullable field follows the same rule: null becomes DBNull, and the SqlDbType is
		// set explicitly after construction.
		var pDescrizione = _Descrizione == null ? new SqlParameter("@Descrizione", DBNull.Value) : new SqlParameter("@Descrizione", _Descrizione);
		pDescrizione.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pDescrizione);

		var pTipoQuery = _TipoQuery == null ? new SqlParameter("@TipoQuery", DBNull.Value) : new SqlParameter("@TipoQuery", _TipoQuery);
		pTipoQuery.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pTipoQuery);

		var pCodificaQuery = _CodificaQuery == null ? new SqlParameter("@CodificaQuery", DBNull.Value) : new SqlParameter("@CodificaQuery", _CodificaQuery);
		pCodificaQuery.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pCodificaQuery);

		var pVisualizzaRevisioni = _VisualizzaRevisioni == null ? new SqlParameter("@VisualizzaRevisioni", DBNull.Value) : new SqlParameter("@VisualizzaRevisioni", _VisualizzaRevisioni);
		pVisualizzaRevisioni.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pVisualizzaRevisioni);

		var pVisualizzaScaduti = _VisualizzaScaduti == null ? new SqlParameter("@VisualizzaScaduti", DBNull.Value) : new SqlParameter("@VisualizzaScaduti", _VisualizzaScaduti);
		pVisualizzaScaduti.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pVisualizzaScaduti);

		var pVisualizzaFirmati = _VisualizzaFirmati == null ? new SqlParameter("@VisualizzaFirmati", DBNull.Value) : new SqlParameter("@VisualizzaFirmati", _VisualizzaFirmati);
		pVisualizzaFirmati.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pVisualizzaFirmati);

		var pVisualizzaNonFirmati = _VisualizzaNonFirmati == null ? new SqlParameter("@VisualizzaNonFirmati", DBNull.Value) : new SqlParameter("@VisualizzaNonFirmati", _VisualizzaNonFirmati);
		pVisualizzaNonFirmati.SqlDbType = SqlDbType.NVarChar;
		cmd.Parameters.Add(pVisualizzaNonFirmati);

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
		var cmd = new SqlCommand();

		// Richiamo il sub per l'attribuzione dei parametri
		AddParameters(cmd);

		// Query da lanciare per l'inserimento
		cmd.CommandText = "INSERT INTO RicercaTestata(IdTestataRicerca, Descrizione, TipoQuery, CodificaQuery, VisualizzaRevisioni, VisualizzaScaduti, VisualizzaFirmati, VisualizzaNonFirmati) VALUES (@IdTestataRicerca, @Descrizione, @TipoQuery, @CodificaQuery, @VisualizzaRevisioni, @VisualizzaScaduti, @VisualizzaFirmati, @VisualizzaNonFirmati)";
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
		var cmd = new SqlCommand();

		// Richiamo il sub per l'attribuzione dei parametri
		AddParameters(cmd);

		// Query da lanciare per l'aggiornamento
		cmd.CommandText = "UPDATE RicercaTestata SET Descrizione = @Descrizione,TipoQuery = @TipoQuery,CodificaQuery = @CodificaQuery,VisualizzaRevisioni = @VisualizzaRevisioni,VisualizzaScaduti = @VisualizzaScaduti,VisualizzaFirmati = @VisualizzaFirmati,VisualizzaNonFirmati = @VisualizzaNonFirmati WHERE IdTestataRicerca = @IdTestataRicerca";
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
		var cmd = new SqlCommand();

		var pIdTestataRicerca = _IdTestataRicerca == null ? new SqlParameter("@IdTestataRicerca", DBNull.Value) : new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
		pIdTestataRicerca.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(pIdTestataRicerca);


		// Query da lanciare
		cmd.CommandText = "DELETE RicercaTestata WHERE IdTestataRicerca = @IdTestataRicerca";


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
		// IsNew is true after construction and false after loading from a reader. It decides
		// whether Save runs an INSERT or an UPDATE, and Save sets it to false after an INSERT.
		if (IsNew == true)
		{
			Insert();
			IsNew = false;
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
		return IsNew == true ? GetInsertCommand() : GetUpdateCommand();
	}

	/// <summary>
	/// Effettua delle verifiche su alcuni parametri
	/// </summary>
	private void Verifica()
	{


		// Null and empty strings skip the length checks. Their limits match GetLength, so a change
		// to one must be made in the other too.
		if ((!string.IsNullOrEmpty(_Descrizione)))
		{
			if (_Descrizione.Length > 250)
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 250 caratteri consentiti");
			}
		}

		if ((!string.IsNullOrEmpty(_TipoQuery)))
		{
			if (_TipoQuery.Length > 3)
			{
				throw new Exception("Campo TipoQuery: la lunghezza eccede i 3 caratteri consentiti");
			}
		}

		if ((!string.IsNullOrEmpty(_VisualizzaRevisioni)))
		{
			if (_VisualizzaRevisioni.Length > 1)
			{
				throw new Exception("Campo VisualizzaRevisioni: la lunghezza eccede i 1 caratteri consentiti");
			}
		}

		if ((!string.IsNullOrEmpty(_VisualizzaScaduti)))
		{
			if (_VisualizzaScaduti.Length > 1)
			{
				throw new Exception("Campo VisualizzaScaduti: la lunghezza eccede i 1 caratteri consentiti");
			}
		}

		if ((!string.IsNullOrEmpty(_VisualizzaFirmati)))
		{
			if (_VisualizzaFirmati.Length > 1)
			{
				throw new Exception("Campo VisualizzaFirmati: la lunghezza eccede i 1 caratteri consentiti");
			}
		}

		if ((!string.IsNullOrEmpty(_VisualizzaNonFirmati)))
		{
			if (_VisualizzaNonFirmati.Length > 1)
			{
				throw new Exception("Campo VisualizzaNonFirmati: la lunghezza eccede i 1 caratteri consentiti");
			}
		}

	}

	/// <summary>
	/// Restituisce la dimensione massima di un campo
	/// </summary>
	/// <param name="campo">nome del campo su cui si vuole ottenere la dimensione massima</param>
	public static int GetLength(string campo)
	{

		if (campo == "Descrizione")
		{
			return 250;
		}
		if (campo == "TipoQuery")
		{
			return 3;
		}
		if (campo == "CodificaQuery")
		{
			// CodificaQuery returns 0, which has no check in Verifica. Unknown field names return
			// -1.
			return 0;
		}
		if (campo == "VisualizzaRevisioni")
		{
			return 1;
		}
		if (campo == "VisualizzaScaduti")
		{
			return 1;
		}
		if (campo == "VisualizzaFirmati")
		{
			return 1;
		}
		if (campo == "VisualizzaNonFirmati")
		{
			return 1;
		}
		return -1;

	}

	/// <summary>
	/// Effettua il massimo per quel campo da tabella 
	/// </summary>
	public static int GetMax()
	{
        // ISNULL makes an empty table return 0 instead of NULL, so Rows[0] always exists and
        // Field<int> does not fail on DBNull.
        return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max(IdTestataRicerca),0) AS massimo FROM  RicercaTestata ").Rows[0].Field<int>(0));
	}


	/// <summary>
	/// Metodo per la cancellazione di tutti i record di dettaglio con lo stesso id
	/// </summary>
	/// <returns> Integer </returns>
	/// <remarks>
	///	Cancella le righe nel database, eliminando tutto il dettaglio corrispondente alla testata
	/// </remarks>
	public int DeleteAll()
	{
		var cmd = new SqlCommand();
		var pIdTestataRicerca = _IdTestataRicerca == null ? new SqlParameter("@IdTestataRicerca", DBNull.Value) : new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
		pIdTestataRicerca.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(pIdTestataRicerca);

		// Query da lanciare
		cmd.CommandText = "DELETE RicercaDettaglio  WHERE IdTestataRicerca = @IdTestataRicerca";

		return TnetSql.ExecuteNonQuery(cmd);
	}


	/// <summary>
	/// This is an equality match on Descrizione that can return several rows, so it yields a
	/// collection rather than a single entity.
	/// </summary>
	public static RicercaTestata_Collection GetByDescrizione(object par_Descrizione)
	{
		var objQuery = new RicercaTestata_Query();
		objQuery.AddWhereUguale(Columns.Descrizione, par_Descrizione);
		return objQuery.GetCollection();
	}

}
#endregion

#region B_RicercaTestata_Collection - Collection di Entity


/// <summary>
/// Oggetto Collection per l'entity RicercaTestata, eredita la classe List definita nella librerie di sistema
/// </summary>
[Serializable]
public class RicercaTestata_Collection : List<RicercaTestata>
{

	/// <summary>
	/// Totale righe per la paginazione
	/// </summary>
	private int _totaleRighePerPaginazione;

	/// <summary>
	/// Metodo costruttore della collection
	/// </summary>
	public RicercaTestata_Collection()
	{
	}

	/// <summary>
	/// Proprietà per il totale righe per la paginazione
	/// </summary>
	public int TotaleRighePerPaginazione
	{
		get
		{
			return _totaleRighePerPaginazione;
		}
		set
		{
			_totaleRighePerPaginazione = value;
		}
	}

}
#endregion


#region B_RicercaTestata_Query - Query su DB
/// <summary>
/// Classe per la costruzione dinamica della query su db per il reperimento dei dati, eredita EntityQuery
/// </summary>
public class RicercaTestata_Query : EntityQuery
{

	/// <summary>
	/// Metodo costruttore della classe gestita
	/// </summary>
	public RicercaTestata_Query()
	{
		//TABLE

		select = "SELECT * FROM (SELECT * FROM RicercaTestata) AS RicercaTestata";

		// selectTop1 wraps a TOP 1 subquery so that filters added by the query builder apply
		// outside it, to that single row only.
		selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RicercaTestata) AS RicercaTestata";


		// These SqlDbTypes let the query builder type its WHERE parameters. They must stay in line
		// with the types used in AddParameters.
		var columnSqlDbType = new EntityQuery_ColumnSqlDbType();
		columnSqlDbType.Add(RicercaTestata.Columns.IdTestataRicerca, SqlDbType.Int);
		columnSqlDbType.Add(RicercaTestata.Columns.Descrizione, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.TipoQuery, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.CodificaQuery, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.VisualizzaRevisioni, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.VisualizzaScaduti, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.VisualizzaFirmati, SqlDbType.NVarChar);
		columnSqlDbType.Add(RicercaTestata.Columns.VisualizzaNonFirmati, SqlDbType.NVarChar);
		ColumnCollectionSqldbtype = columnSqlDbType;

	}

	/// <summary>
	/// Esegue la query e restiusce un oggetto Collection RicercaTestata_Collection
	/// </summary>
	public RicercaTestata_Collection GetCollection()
	{
		return RicercaTestata.GetByDataReader(GetSqlCommand());
	}

	/// <summary>
	/// Esegue la query e restiusce un oggetto Collection RicercaTestata_Collection con paginazione
	/// </summary>
	public RicercaTestata_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
	{
		// The paged command is expected to add the totaleRigheQuery column that GetByDataReader
		// reads into TotaleRighePerPaginazione.
		return RicercaTestata.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
	}

}
#endregion





}
