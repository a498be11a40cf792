/*
 * Maps the FE_ProviderParametri table to objects and back. Static readers build SQL or take a
 * prepared command and run it through GetByDataReader, which turns each row into an object with
 * GetByReaderRow. Instance methods build parameterized INSERT, UPDATE and DELETE commands for one
 * row keyed by CodiceProvider and Parametro. IsNew is true after the constructor and false for
 * loaded rows, and Save and GetSaveCommand use it to choose between INSERT and UPDATE. Filtered
 * lookups go through FE_ProviderParametri_Query, which passes its command back into
 * GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
    public class FE_ProviderParametri : EntityGeneric
	{
		#region Dichiarazione variabili

		/// <summary>
		/// Nullable backing fields where null stands for a database NULL in both directions:
		/// GetByReaderRow leaves them null for DBNull columns, and AddParameters sends DBNull.Value
		/// for them.
		/// </summary>
		private int? _CodiceProvider;
		private string _Parametro;
		private string _DescrizioneParametro;
		private string _Tipo;
		private string _flCriptato;
		private string _DescrizioneLabel;
		private int? _ordine;
		private string _flObbligatorio;
		private string _ValoreIniziale;
		private string _ListaValoriAmmessi;

        public int? CodiceProvider { get { return _CodiceProvider; } set { _CodiceProvider = value; } }
		public string Parametro { get { return _Parametro; } set { _Parametro = value; } }
		public string DescrizioneParametro { get { return _DescrizioneParametro; } set { _DescrizioneParametro = value; } }
		public string Tipo { get { return _Tipo; } set { _Tipo = value; } }
		public string flCriptato { get { return _flCriptato; } set { _flCriptato = value; } }
		public string DescrizioneLabel { get { return _DescrizioneLabel; } set { _DescrizioneLabel = value; } }
        public int? ordine { get { return _ordine; } set { _ordine = value; } }
		public string flObbligatorio { get { return _flObbligatorio; } set { _flObbligatorio = value; } }
		public string ValoreIniziale { get { return _ValoreIniziale; } set { _ValoreIniziale = value; } }
		public string ListaValoriAmmessi { get { return _ListaValoriAmmessi; } set { _ListaValoriAmmessi = value; } }
		/// <summary>
		/// The two values stored in Tipo; GetAllCollectionByProvider filters on one or the other
		/// depending on its bInvio argument.
		/// </summary>
		public const string C_TIPO_INVIO = "INVIO";
		public const string C_TIPO_RICEZIONE = "RICEZIONE";

		#endregion

		#region Proprietà Convenienza
		
		/// <summary>
		/// Restituisce CodiceProvider: ritorna 0 se il campo da database è null
		/// </summary>
		public int NN_CodiceProvider
		{
			get
			{
				try
				{
                    // An empty int? reaches Convert.ToInt32 as a null object, which returns 0, so
                    // a missing CodiceProvider reads as 0; a set value such as 7 comes back as 7.
                    return Convert.ToInt32(_CodiceProvider);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce ordine: ritorna 0 se il campo da database è null
		/// </summary>
		public int NN_ordine
		{
			get
			{
				try
				{
                    // Same conversion as NN_CodiceProvider: a null ordine gives 0, so rows without
                    // an order value sort as if they had order 0 when callers use this property.
                    return Convert.ToInt32(_ordine);
				}
				catch
				{
					return 0;
				}
			}
		}
		#endregion

		#region gestione stato oggetto
		/// <summary>
		/// Decides the write path: true means Save and GetSaveCommand issue an INSERT, false means
		/// an UPDATE on the key columns.
		/// </summary>
		private bool _IsNew;
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion


		#region COSTRUTTORI
		/// <summary>
		/// Costruttore base
		/// </summary>
		public FE_ProviderParametri()
			: base()
		{
			// A new object is not yet in the table and defaults flObbligatorio to "S", which is
			// also what an INSERT sends if the caller never sets it.
			_IsNew = true;
			_flObbligatorio = "S";
		}
		#endregion		
				
		#region METODI RIEMPIMENTO CLASSE DAL DB

		/// <summary>
		/// Riempie i campi della classe con i valori letti dal DataReader
		/// </summary>
		private static FE_ProviderParametri GetByReaderRow(SqlDataReader rd)
		{
			// Reads every column by name, so the command's result set must contain all ten columns
			// or the reader indexer throws. A DBNull column is skipped and keeps the constructor
			// default, which means a NULL flObbligatorio comes back as "S", not null.
			FE_ProviderParametri outObj = new FE_ProviderParametri();
			if (rd["CodiceProvider"] != System.DBNull.Value)
			{
                outObj.CodiceProvider = Convert.ToInt32(rd["CodiceProvider"]); 
			}
			if (rd["Parametro"] != System.DBNull.Value)
			{
				outObj.Parametro = System.Convert.ToString(rd["Parametro"]); 
			}
			if (rd["DescrizioneParametro"] != System.DBNull.Value)
			{
				outObj.DescrizioneParametro = System.Convert.ToString(rd["DescrizioneParametro"]); 
			}
			if (rd["Tipo"] != System.DBNull.Value)
			{
				outObj.Tipo = System.Convert.ToString(rd["Tipo"]); 
			}
			if (rd["flCriptato"] != System.DBNull.Value)
			{
				outObj.flCriptato = System.Convert.ToString(rd["flCriptato"]); 
			}
			if (rd["DescrizioneLabel"] != System.DBNull.Value)
			{
				outObj.DescrizioneLabel = System.Convert.ToString(rd["DescrizioneLabel"]); 
			}
			if (rd["ordine"] != System.DBNull.Value)
			{
                outObj.ordine = Convert.ToInt32(rd["ordine"]); 
			}
			if (rd["flObbligatorio"] != System.DBNull.Value)
			{
				outObj.flObbligatorio = System.Convert.ToString(rd["flObbligatorio"]); 
			}
			if (rd["ValoreIniziale"] != System.DBNull.Value)
			{
				outObj.ValoreIniziale = System.Convert.ToString(rd["ValoreIniziale"]); 
			}
			if (rd["ListaValoriAmmessi"] != System.DBNull.Value)
			{
				outObj.ListaValoriAmmessi = System.Convert.ToString(rd["ListaValoriAmmessi"]); 
			}
			// The object now mirrors an existing row, so a later Save sends an UPDATE instead of a
			// second INSERT.
			outObj.IsNew = false;
			return outObj;
		}
		
		/// <summary>
		/// Restituisce una collection di oggetti : FE_ProviderParametri_Collection
		/// </summary>
		public static FE_ProviderParametri_Collection GetAllCollection()
		{
			return FE_ProviderParametri.GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderParametri "));
		}
		/// <summary>
		/// Restituisce una collection di oggetti ordinata per uno specificato insieme di campi: FE_ProviderParametri_Collection
		/// </summary>
		public static FE_ProviderParametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The column list is checked by VerificaOrdinamento before it is joined into the SQL
			// text; an empty or null argument leaves a bare ORDER BY in the statement.
			return FE_ProviderParametri.GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderParametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		/// <summary>
		/// Restituisce una struttura DataTable : FE_ProviderParametri
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametri");
		}
		/// <summary>
		/// Restituisce una struttura DataTable ordinata : FE_ProviderParametri
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderParametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di colonna, virgole e spazi
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Allows only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, e.g. "[ordine] DESC, Parametro"; null or empty passes unchanged.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <summary>
		/// Restituisce una collection di oggetti : FE_ProviderParametri_Collection
		/// </summary>
		public static FE_ProviderParametri_Collection GetByDataReader(SqlCommand cmd)
		{
			// GetByDataReader owns the connection it opens. It replaces any connection already set
			// on cmd and closes and disposes the connection in the finally block. The returned
			// collection is therefore fully loaded, and no reader stays open once it returns.
			FE_ProviderParametri_Collection EntityCollection = new FE_ProviderParametri_Collection();
			SqlConnection dbConn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = dbConn;
			dbConn.Open();
            bool IsP = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
                    // Runs once, on the first row. With no rows the property keeps its default, so
                    // either way this method returns the collection with TotaleRighePerPaginazione
                    // at 0.
                    if (IsP) { IsP = false; try { EntityCollection.TotaleRighePerPaginazione = 0; } catch { } }
					EntityCollection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlex)
			{
				// Both handlers wrap the error in a plain Exception with the same message and keep
				// the original as InnerException, so a caller catching SqlException by type must
				// inspect InnerException.
				throw new Exception(sqlex.Message, sqlex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// The reader is closed before the connection it reads from, and only if
				// ExecuteReader got far enough to create it.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				dbConn.Close();
				dbConn.Dispose();
			}
			// ritorna la collection
			return EntityCollection;
		}

		/// <summary>
		/// Restituisce un singolo oggetto : FE_ProviderParametri
		/// </summary>
		public static FE_ProviderParametri GetByPk(
			object par_CodiceProvider,
			object par_Parametro)
		{
		
			//ristretta
			FE_ProviderParametri_Query qry = new FE_ProviderParametri_Query();
			// Filters on both key columns, so at most one row is expected. The first result is
			// returned, or null when nothing matches.
			qry.AddWhereUguale("CodiceProvider",par_CodiceProvider);
			qry.AddWhereUguale("Parametro",par_Parametro);
			FE_ProviderParametri_Collection Results = qry.GetCollection();
			if (Results.Count>0)
			{
				return Results[0];
			}
			else
			{
				return null;
			}
		}
		#endregion
		
		
		#region METODI AGGIORNAMENTO DATABASE
		private void AddParameters(SqlCommand cmd)
		{
            // Adds one typed parameter per column, sending DBNull.Value for null fields. INSERT
            // and UPDATE share this full set, so each parameter name must match the placeholders
            // in both command texts.
            if (!_CodiceProvider.HasValue) { cmd.Parameters.Add(new SqlParameter("@CodiceProvider", DBNull.Value)).SqlDbType = SqlDbType.Int; } else { cmd.Parameters.Add(new SqlParameter("@CodiceProvider", _CodiceProvider)).SqlDbType = SqlDbType.Int; }
			if (_Parametro == null) { cmd.Parameters.Add(new SqlParameter("@Parametro", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@Parametro", _Parametro)).SqlDbType = SqlDbType.NVarChar; }
			if (_DescrizioneParametro == null) { cmd.Parameters.Add(new SqlParameter("@DescrizioneParametro", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@DescrizioneParametro", _DescrizioneParametro)).SqlDbType = SqlDbType.NVarChar; }
			if (_Tipo == null) { cmd.Parameters.Add(new SqlParameter("@Tipo", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@Tipo", _Tipo)).SqlDbType = SqlDbType.NVarChar; }
			if (_flCriptato == null) { cmd.Parameters.Add(new SqlParameter("@flCriptato", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@flCriptato", _flCriptato)).SqlDbType = SqlDbType.NVarChar; }
			if (_DescrizioneLabel == null) { cmd.Parameters.Add(new SqlParameter("@DescrizioneLabel", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@DescrizioneLabel", _DescrizioneLabel)).SqlDbType = SqlDbType.NVarChar; }
			if (!_ordine.HasValue) { cmd.Parameters.Add(new SqlParameter("@ordine", DBNull.Value)).SqlDbType = SqlDbType.Int; } else { cmd.Parameters.Add(new SqlParameter("@ordine", _ordine)).SqlDbType = SqlDbType.Int; }
			if (_flObbligatorio == null) { cmd.Parameters.Add(new SqlParameter("@flObbligatorio", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@flObbligatorio", _flObbligatorio)).SqlDbType = SqlDbType.NVarChar; }
			if (_ValoreIniziale == null) { cmd.Parameters.Add(new SqlParameter("@ValoreIniziale", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@ValoreIniziale", _ValoreIniziale)).SqlDbType = SqlDbType.NVarChar; }
			if (_ListaValoriAmmessi == null) { cmd.Parameters.Add(new SqlParameter("@ListaValoriAmmessi", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { cmd.Parameters.Add(new SqlParameter("@ListaValoriAmmessi", _ListaValoriAmmessi)).SqlDbType = SqlDbType.NVarChar; }
        }

		/// <summary>
		/// Restituisce un 'SqlCommand' da utilizzare per l'aggiornamento: FE_ProviderParametri
		/// </summary>
		public SqlCommand GetInsertCommand() 
		{
			// controlla valori provenienti dai campi
			Verifica();

			// comando da eseguire
			SqlCommand myCommand = new SqlCommand();

			// imposta Parametri
			AddParameters(myCommand);
			//imposta stringa

            myCommand.CommandText ="INSERT INTO FE_ProviderParametri(CodiceProvider, Parametro, DescrizioneParametro, Tipo, flCriptato, DescrizioneLabel, ordine, flObbligatorio, ValoreIniziale, ListaValoriAmmessi) VALUES (@CodiceProvider, @Parametro, @DescrizioneParametro, @Tipo, @flCriptato, @DescrizioneLabel, @ordine, @flObbligatorio, @ValoreIniziale, @ListaValoriAmmessi)";
            // restituisce il comando
            return myCommand;
		}

		/// <summary>
		/// Eseguie l'istruzione di aggiornamnto nel database: FE_ProviderParametri
		/// </summary>
		public int Insert() 
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Restituisce un 'SqlCommand' da utilizzare per l'aggiornamento: FE_ProviderParametri
		/// </summary>
		public SqlCommand GetUpdateCommand() 
		{
		
			// controlla valori provenienti dai campi
			Verifica();
			// comando da eseguire
			SqlCommand myCommand = new SqlCommand();
			// imposta Parametri
			AddParameters(myCommand);

			// Imposta stringa SQL
			myCommand.CommandText = "UPDATE FE_ProviderParametri " +
							"SET " +
							"DescrizioneParametro = @DescrizioneParametro" +
							",Tipo = @Tipo" +
							",flCriptato = @flCriptato" +
							",DescrizioneLabel = @DescrizioneLabel" +
							",ordine = @ordine" +
							",flObbligatorio = @flObbligatorio" +
							",ValoreIniziale = @ValoreIniziale" +
							",ListaValoriAmmessi = @ListaValoriAmmessi" +
							" WHERE " +
							"CodiceProvider = @CodiceProvider AND " +
							"Parametro = @Parametro"
							;

			// restituisce il comando
			return myCommand;
		}
	
		/// <summary>
		/// Eseguie l'istruzione di aggiornamnto nel database: FE_ProviderParametri
		/// </summary>
		public int Update() 
		{
			// The key columns appear only in the WHERE clause of GetUpdateCommand. Changing
			// CodiceProvider or Parametro on a loaded object therefore points the update at
			// another row, or at none, instead of renaming the current one.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Restituisce un 'SqlCommand' da utilizzare per la cancellazione: FE_ProviderParametri
		/// </summary>
		public SqlCommand GetDeleteCommand() 
		{
			// comando da eseguire
			SqlCommand myCommand = new SqlCommand();


            // Only the two key parameters are needed here, and Verifica is not called, so a delete
            // goes through whatever the other fields hold.
            if (!_CodiceProvider.HasValue) { myCommand.Parameters.Add(new SqlParameter("@CodiceProvider", DBNull.Value)).SqlDbType = SqlDbType.Int; } else { myCommand.Parameters.Add(new SqlParameter("@CodiceProvider", _CodiceProvider)).SqlDbType = SqlDbType.Int; }
			if (_Parametro == null) { myCommand.Parameters.Add(new SqlParameter("@Parametro", DBNull.Value)).SqlDbType = SqlDbType.NVarChar; } else { myCommand.Parameters.Add(new SqlParameter("@Parametro", _Parametro)).SqlDbType = SqlDbType.NVarChar; }

			// Imposta stringa SQL
			myCommand.CommandText = "DELETE FE_ProviderParametri WHERE " +
							"CodiceProvider = @CodiceProvider AND " + 
							"Parametro = @Parametro"
							;

			// restituisce il comando
			return myCommand;

		}
	
		/// <summary>
		/// Eseguie l'istruzione di cancellazione nel database: FE_ProviderParametri
		/// </summary>
		public int Delete() 
		{
		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Eseguie l'istruzione sql sul database: FE_ProviderParametri
		/// </summary>
		public void Save() 
		{
			// IsNew is not changed here; objects built by GetByReaderRow already have it false and
			// take the Update branch.
			if (IsNew) 
			{
				Insert();
            }
			else 
			{
				Update();
            }
		}

		/// <summary>
		/// Restituisce un 'SqlCommand' da utilizzare per la Save dei campi nel database: FE_ProviderParametri
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Same choice as Save, but the command is returned unexecuted and without a
			// connection, so the caller decides where and when it runs.
			if (IsNew)
			{
				return GetInsertCommand();
            }
			else
			{
				return GetUpdateCommand();			
			}
		}
        #endregion

        #region Validation

        /// <summary>
        /// Checks only the length of non-empty text fields against the same limits GetLength
        /// reports. For example, a 51-character Parametro throws before any command is built, while
        /// null or "" always passes.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Parametro) && _Parametro.Length > 50)
                throw new Exception("Campo Parametro: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_DescrizioneParametro) && _DescrizioneParametro.Length > 50)
                throw new Exception("Campo DescrizioneParametro: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50)
                throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_flCriptato) && _flCriptato.Length > 1)
                throw new Exception("Campo flCriptato: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_DescrizioneLabel) && _DescrizioneLabel.Length > 50)
                throw new Exception("Campo DescrizioneLabel: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_flObbligatorio) && _flObbligatorio.Length > 1)
                throw new Exception("Campo flObbligatorio: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_ValoreIniziale) && _ValoreIniziale.Length > 255)
                throw new Exception("Campo ValoreIniziale: la lunghezza eccede i 255 caratteri consentiti");
            if (!string.IsNullOrEmpty(_ListaValoriAmmessi) && _ListaValoriAmmessi.Length > 1000)
                throw new Exception("Campo ListaValoriAmmessi: la lunghezza eccede i 1000 caratteri consentiti");
		}

		/// <summary>
		/// Column names as they appear in the reader and in the query type map, for use as string
		/// constants instead of literals.
		/// </summary>
		public struct Columns
		{
			public const string CodiceProvider = "CodiceProvider";
			public const string Parametro = "Parametro";
			public const string DescrizioneParametro = "DescrizioneParametro";
			public const string Tipo = "Tipo";
			public const string flCriptato = "flCriptato";
			public const string DescrizioneLabel = "DescrizioneLabel";
			public const string ordine = "ordine";
			public const string flObbligatorio = "flObbligatorio";
			public const string ValoreIniziale = "ValoreIniziale";
			public const string ListaValoriAmmessi = "ListaValoriAmmessi";
        }


        /// <summary>
        /// Returns the maximum text length that Verifica enforces for a column. It returns -1 for
        /// the integer columns CodiceProvider and ordine and for any unknown name, so -1 means no
        /// length limit is defined here.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Parametro")
                return 50;
            if (campo == "DescrizioneParametro")
                return 50;
            if (campo == "Tipo")
                return 50;
            if (campo == "flCriptato")
                return 1;
            if (campo == "DescrizioneLabel")
                return 50;
            if (campo == "flObbligatorio")
                return 1;
            if (campo == "ValoreIniziale")
                return 255;
            if (campo == "ListaValoriAmmessi")
                return 1000;
            return -1;
        }


        #endregion

        /// <summary>
        /// Loads one provider's parameters of a single direction, INVIO when bInvio is true and
        /// RICEZIONE otherwise, ordered by ordine.
        /// </summary>
        public static FE_ProviderParametri_Collection GetAllCollectionByProvider(int par_CodiceProvider,bool bInvio)
        {

            //ristretta
            FE_ProviderParametri_Query qry = new FE_ProviderParametri_Query();
            qry.AddWhereUguale("CodiceProvider", par_CodiceProvider);
            if (bInvio)
                qry.AddWhereUguale("Tipo", C_TIPO_INVIO);
            else
                qry.AddWhereUguale("Tipo", C_TIPO_RICEZIONE);
            qry.AddOrderBy("ordine");
            FE_ProviderParametri_Collection Results = qry.GetCollection();
        
            // Returns null rather than an empty collection when nothing matches, so callers must
            // check for null before iterating.
            if (Results.Count > 0)
            {
                    return Results;
            }
            else
                return null;

        }

    }
    /// <summary>
    /// Collection di : FE_ProviderParametri
    /// </summary>
    [Serializable]
    public class FE_ProviderParametri_Collection : List<FE_ProviderParametri>
    {
        #region PROPERTY
            /// <summary>
            /// Holds the total row count for paged reads; GetByDataReader sets it to 0.
            /// </summary>
            private int _totaleRighePerPaginazione;

            public FE_ProviderParametri_Collection()
                :base()
            {
            }
            /// <summary>
            /// Property usata nella paginazione quando si estrae un numero di righe filtrato da quello totale : in SQL si estrae per ogni row questo campo
            /// col valore del totale righe
            /// </summary>
            public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione=value;
            }
        }
        #endregion
    }
}
