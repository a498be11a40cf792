/*
 * Maps rows of the Barcode_Parametri table to objects and back using ADO.NET. Reads go through
 * GetByDataReader, which opens its own connection and turns each row into an object through
 * GetByReaderRow, marking it as not new. Writes build parameterized commands from AddParameters
 * after Verifica has checked the string lengths. The IsNew flag is set by the constructor and
 * cleared by reads and by Save, and it decides whether Save inserts or updates.
 * GetProgressivoBarcodeGenerico uses the row with id 1 as a shared counter.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// This object represents the properties and methods of a row in the Barcode_Parametri table.
	/// </summary>
	public class Barcode_Parametri : EntityGeneric
	{
		#region Fields
		/// <summary>
		/// The numeric fields are nullable. A null becomes DBNull in AddParameters, while the NN_
		/// getters below report null as zero.
		/// </summary>
		private int? _id;
		private decimal? _PercentualeTolleranza;
		private int? _ProgressivoBarcodeGenerico;
		private int? _CodCategoriaArchiviazioneBarcodeGenerici;
		private string _GestisciBarcodeSpecifici;
		private string _GestisciBarcodeGenerici;
		private string _UtilizzaSerieTreCaratteri;
		private short? _NumeroMassimoPagine;
		private decimal? _PercentualeTolleranzaPaginaBianca;
		private short? _NumeroBarcodePrevisti;
		private short? _IntervalloScansione;

		#endregion

		#region Public Properties

		public int? id
		{
			get {return _id; }
			set { _id = value; }
		}
		public decimal? PercentualeTolleranza
		{
			get {return _PercentualeTolleranza; }
			set { _PercentualeTolleranza = value; }
		}
		public int? ProgressivoBarcodeGenerico
		{
			get {return _ProgressivoBarcodeGenerico; }
			set { _ProgressivoBarcodeGenerico = value; }
		}
		public int? CodCategoriaArchiviazioneBarcodeGenerici
		{
			get {return _CodCategoriaArchiviazioneBarcodeGenerici; }
			set { _CodCategoriaArchiviazioneBarcodeGenerici = value; }
		}
		public string GestisciBarcodeSpecifici
		{
			get {return _GestisciBarcodeSpecifici; }
			set { _GestisciBarcodeSpecifici = value; }
		}
		public string GestisciBarcodeGenerici
		{
			get {return _GestisciBarcodeGenerici; }
			set { _GestisciBarcodeGenerici = value; }
		}
		public string UtilizzaSerieTreCaratteri
		{
			get {return _UtilizzaSerieTreCaratteri; }
			set { _UtilizzaSerieTreCaratteri = value; }
		}
		public short? NumeroMassimoPagine
		{
			get {return _NumeroMassimoPagine; }
			set { _NumeroMassimoPagine = value; }
		}
		public decimal? PercentualeTolleranzaPaginaBianca
		{
			get {return _PercentualeTolleranzaPaginaBianca; }
			set { _PercentualeTolleranzaPaginaBianca = value; }
		}
		/// <summary>
		/// Numero di righe di scansione previsto.
		/// </summary>
		public short? NumeroBarcodePrevisti
		{
			get {return _NumeroBarcodePrevisti; }
			set { _NumeroBarcodePrevisti = value; }
		}
		/// <summary>
		/// Intervallo di ricerca tra le rige di scansione.
		/// </summary>
		public short? IntervalloScansione
		{
			get {return _IntervalloScansione; }
			set { _IntervalloScansione = value; }
		}

		#region Nullable Properties
		
		/// <summary>
		/// Convert.ToInt32 receives the boxed nullable, so a null id gives 0 instead of throwing.
		/// The catch also maps any conversion failure to 0, and the other NN_ getters apply the
		/// same rule for their own types.
		/// </summary>
		public int NN_id
		{			
			get 
			{
				try
				{
					return Convert.ToInt32(_id); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public decimal NN_PercentualeTolleranza
		{			
			get 
			{
				try
				{
					return Convert.ToDecimal(_PercentualeTolleranza); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public int NN_ProgressivoBarcodeGenerico
		{			
			get 
			{
				try
				{
					return Convert.ToInt32(_ProgressivoBarcodeGenerico); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public int NN_CodCategoriaArchiviazioneBarcodeGenerici
		{			
			get 
			{
				try
				{
					return Convert.ToInt32(_CodCategoriaArchiviazioneBarcodeGenerici); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		/// <summary>
		/// A null page limit and a stored limit of 0 both read as 0 here, so this getter cannot
		/// tell them apart.
		/// </summary>
		public short NN_NumeroMassimoPagine
		{			
			get 
			{
				try
				{
					return Convert.ToInt16(_NumeroMassimoPagine); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public decimal NN_PercentualeTolleranzaPaginaBianca
		{			
			get 
			{
				try
				{
					return Convert.ToDecimal(_PercentualeTolleranzaPaginaBianca); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public short NN_NumeroBarcodePrevisti
		{			
			get 
			{
				try
				{
					return Convert.ToInt16(_NumeroBarcodePrevisti); 
				}
				catch
				{
					return 0;
				}				
			}			
		}

		public short NN_IntervalloScansione
		{			
			get 
			{
				try
				{
					return Convert.ToInt16(_IntervalloScansione); 
				}
				catch
				{
					return 0;
				}				
			}			
		}
		#endregion
		
		#endregion

		#region Public Methods

		/// <summary>
		/// Each constant equals the column name as it is spelled in this class's SQL text and in
		/// the query class's type map.
		/// </summary>
		public struct Columns
		{
			public const string id = "id";
			public const string PercentualeTolleranza = "PercentualeTolleranza";
			public const string ProgressivoBarcodeGenerico = "ProgressivoBarcodeGenerico";
			public const string CodCategoriaArchiviazioneBarcodeGenerici = "CodCategoriaArchiviazioneBarcodeGenerici";
			public const string GestisciBarcodeSpecifici = "GestisciBarcodeSpecifici";
			public const string GestisciBarcodeGenerici = "GestisciBarcodeGenerici";
			public const string UtilizzaSerieTreCaratteri = "UtilizzaSerieTreCaratteri";
			public const string NumeroMassimoPagine = "NumeroMassimoPagine";
			public const string PercentualeTolleranzaPaginaBianca = "PercentualeTolleranzaPaginaBianca";
			public const string NumeroBarcodePrevisti = "NumeroBarcodePrevisti";
			public const string IntervalloScansione = "IntervalloScansione";
		}
		#region Construttore
		/// <summary>
		/// True for objects built by the constructor, and false once an object is loaded by
		/// GetByReaderRow or saved by Save. Save and GetSaveCommand read it to choose between
		/// INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

		/// <summary>
		/// Seeds the values that a new row gets if it is inserted unchanged. id stays null, so an
		/// insert without setting id sends NULL for the key.
		/// </summary>
		public Barcode_Parametri() 
		{
			_IsNew = true;

            _PercentualeTolleranza = 100;
            _ProgressivoBarcodeGenerico = 0;
            _CodCategoriaArchiviazioneBarcodeGenerici = 0;
            _GestisciBarcodeSpecifici = "S";
            _GestisciBarcodeGenerici = "N";
            _UtilizzaSerieTreCaratteri = "N";
            _NumeroMassimoPagine = 0;
            _PercentualeTolleranzaPaginaBianca = 0;
            _NumeroBarcodePrevisti = 5;
            _IntervalloScansione = 3;
		}

		#endregion

		/// <summary>
		/// Starts from a constructor-built object, so a column that is NULL in the database keeps
		/// the constructor default instead of becoming null. For example, a NULL
		/// PercentualeTolleranza reads back as 100, and a later Update writes 100 back. Every
		/// column named here must be present in the reader's result set.
		/// </summary>
		private static Barcode_Parametri GetByReaderRow(SqlDataReader rd)
		{
			Barcode_Parametri obj = new Barcode_Parametri();

			if (rd["id"] != System.DBNull.Value)
			{
				obj.id = Convert.ToInt32(rd["id"]);
			}
			if (rd["PercentualeTolleranza"] != System.DBNull.Value)
			{
				obj.PercentualeTolleranza = Convert.ToDecimal(rd["PercentualeTolleranza"]);
			}
			if (rd["ProgressivoBarcodeGenerico"] != System.DBNull.Value)
			{
				obj.ProgressivoBarcodeGenerico = Convert.ToInt32(rd["ProgressivoBarcodeGenerico"]);
			}
			if (rd["CodCategoriaArchiviazioneBarcodeGenerici"] != System.DBNull.Value)
			{
				obj.CodCategoriaArchiviazioneBarcodeGenerici = Convert.ToInt32(rd["CodCategoriaArchiviazioneBarcodeGenerici"]);
			}
			if (rd["GestisciBarcodeSpecifici"] != System.DBNull.Value)
			{
				obj.GestisciBarcodeSpecifici = Convert.ToString(rd["GestisciBarcodeSpecifici"]);
			}
			if (rd["GestisciBarcodeGenerici"] != System.DBNull.Value)
			{
				obj.GestisciBarcodeGenerici = Convert.ToString(rd["GestisciBarcodeGenerici"]);
			}
			if (rd["UtilizzaSerieTreCaratteri"] != System.DBNull.Value)
			{
				obj.UtilizzaSerieTreCaratteri = Convert.ToString(rd["UtilizzaSerieTreCaratteri"]);
			}
			if (rd["NumeroMassimoPagine"] != System.DBNull.Value)
			{
				obj.NumeroMassimoPagine = Convert.ToInt16(rd["NumeroMassimoPagine"]);
			}
			if (rd["PercentualeTolleranzaPaginaBianca"] != System.DBNull.Value)
			{
				obj.PercentualeTolleranzaPaginaBianca = Convert.ToDecimal(rd["PercentualeTolleranzaPaginaBianca"]);
			}
			if (rd["NumeroBarcodePrevisti"] != System.DBNull.Value)
			{
				obj.NumeroBarcodePrevisti = Convert.ToInt16(rd["NumeroBarcodePrevisti"]);
			}
			if (rd["IntervalloScansione"] != System.DBNull.Value)
			{
				obj.IntervalloScansione = Convert.ToInt16(rd["IntervalloScansione"]);
			}

			// Marks the object as already stored, so Save issues an UPDATE keyed on its id.
			obj.IsNew = false;
			return obj;
		
		}
		
        /// <summary>
        /// This result has no totaleRigheQuery column, so TotaleRighePerPaginazione stays 0.
        /// </summary>
        public static Barcode_Parametri_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Parametri "));
        }
        
		public static Barcode_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The check must run before concatenation, because the column list is spliced into the
			// SQL text rather than passed as a parameter.
			ControllaOrdinamento(ColsOrder);
			return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Parametri ORDER BY " + ColsOrder + " "));
		}
		
		public static DataTable GetAllDatatable()
		{
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_Parametri");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			ControllaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_Parametri ORDER BY " + ColsOrder + " ");
		}

		private static void ControllaOrdinamento(string ColsOrder)
		{
			// Only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, passes, such as "Col DESC, Other"; anything else throws
			// before the text is concatenated into ORDER BY. A null value passes this check,
			// producing "ORDER BY " with nothing after it.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
		}
		
        /// <summary>
        /// Replaces any connection on cmd with a new one built from TnetSql.ConnectionString and
        /// reads every row. The finally block closes and disposes that connection whether or not
        /// reading fails. An empty result gives an empty collection, never null.
        /// </summary>
        public static Barcode_Parametri_Collection GetByDataReader(SqlCommand cmd)
		{
			Barcode_Parametri_Collection recordCollection = new Barcode_Parametri_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool FlagTotRecord = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Only the first row is checked for the totaleRigheQuery column that paged
					// queries supply. If the column is absent or is not an int, the exception is
					// swallowed and the total stays 0.
					if (FlagTotRecord)
					{
                        FlagTotRecord = false;
						try
						{
							recordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { }
					}
					recordCollection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				// Both handlers rethrow as a plain Exception with the same message and keep the
				// original as InnerException. Callers that need the SqlException must look at
				// InnerException.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}

			return recordCollection;
		}
        
        /// <summary>
        /// Filters on id with an equality condition through the query class and returns the first
        /// match, or null when no row matches.
        /// </summary>
        public static Barcode_Parametri GetByPk(Object par_id)
		{
			Barcode_Parametri_Query q = new Barcode_Parametri_Query();
			q.AddWhereUguale("id",par_id);
			Barcode_Parametri_Collection coll = q.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param_id;
			if(!_id.HasValue)
			{
				param_id = new SqlParameter("@id", DBNull.Value);
			}
			else
			{
				param_id = new SqlParameter("@id", (int)_id);
			}
			param_id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param_id);

			SqlParameter param_PercentualeTolleranza;
			if(!_PercentualeTolleranza.HasValue)
			{
				param_PercentualeTolleranza = new SqlParameter("@PercentualeTolleranza", DBNull.Value);
			}
			else
			{
				param_PercentualeTolleranza = new SqlParameter("@PercentualeTolleranza", (decimal)_PercentualeTolleranza);
			}
			param_PercentualeTolleranza.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param_PercentualeTolleranza);

			SqlParameter param_ProgressivoBarcodeGenerico;
			if(!_ProgressivoBarcodeGenerico.HasValue)
			{
				param_ProgressivoBarcodeGenerico = new SqlParameter("@ProgressivoBarcodeGenerico", DBNull.Value);
			}
			else
			{
				param_ProgressivoBarcodeGenerico = new SqlParameter("@ProgressivoBarcodeGenerico", (int)_ProgressivoBarcodeGenerico);
			}
			param_ProgressivoBarcodeGenerico.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param_ProgressivoBarcodeGenerico);

			SqlParameter param_CodCategoriaArchiviazioneBarcodeGenerici;
			if(!_CodCategoriaArchiviazioneBarcodeGenerici.HasValue)
			{
				param_CodCategoriaArchiviazioneBarcodeGenerici = new SqlParameter("@CodCategoriaArchiviazioneBarcodeGenerici", DBNull.Value);
			}
			else
			{
				param_CodCategoriaArchiviazioneBarcodeGenerici = new SqlParameter("@CodCategoriaArchiviazioneBarcodeGenerici", (int)_CodCategoriaArchiviazioneBarcodeGenerici);
			}
			param_CodCategoriaArchiviazioneBarcodeGenerici.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param_CodCategoriaArchiviazioneBarcodeGenerici);

			SqlParameter param_GestisciBarcodeSpecifici;
			// The string fields are tested only against null, so an empty string is sent as an
			// empty NVarChar value, not as NULL.
			if(_GestisciBarcodeSpecifici == null)
			{
				param_GestisciBarcodeSpecifici = new SqlParameter("@GestisciBarcodeSpecifici", DBNull.Value);
			}
			else
			{
				param_GestisciBarcodeSpecifici = new SqlParameter("@GestisciBarcodeSpecifici", _GestisciBarcodeSpecifici);
			}
			param_GestisciBarcodeSpecifici.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param_GestisciBarcodeSpecifici);

			SqlParameter param_GestisciBarcodeGenerici;
			if(_GestisciBarcodeGenerici == null)
			{
				param_GestisciBarcodeGenerici = new SqlParameter("@GestisciBarcodeGenerici", DBNull.Value);
			}
			else
			{
				param_GestisciBarcodeGenerici = new SqlParameter("@GestisciBarcodeGenerici", _GestisciBarcodeGenerici);
			}
			param_GestisciBarcodeGenerici.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param_GestisciBarcodeGenerici);

			SqlParameter param_UtilizzaSerieTreCaratteri;
			if(_UtilizzaSerieTreCaratteri == null)
			{
				param_UtilizzaSerieTreCaratteri = new SqlParameter("@UtilizzaSerieTreCaratteri", DBNull.Value);
			}
			else
			{
				param_UtilizzaSerieTreCaratteri = new SqlParameter("@UtilizzaSerieTreCaratteri", _UtilizzaSerieTreCaratteri);
			}
			param_UtilizzaSerieTreCaratteri.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param_UtilizzaSerieTreCaratteri);

			SqlParameter param_NumeroMassimoPagine;
			if(!_NumeroMassimoPagine.HasValue)
			{
				param_NumeroMassimoPagine = new SqlParameter("@NumeroMassimoPagine", DBNull.Value);
			}
			else
			{
				param_NumeroMassimoPagine = new SqlParameter("@NumeroMassimoPagine", (short)_NumeroMassimoPagine);
			}
			param_NumeroMassimoPagine.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param_NumeroMassimoPagine);

			SqlParameter param_PercentualeTolleranzaPaginaBianca;
			if(!_PercentualeTolleranzaPaginaBianca.HasValue)
			{
				param_PercentualeTolleranzaPaginaBianca = new SqlParameter("@PercentualeTolleranzaPaginaBianca", DBNull.Value);
			}
			else
			{
				param_PercentualeTolleranzaPaginaBianca = new SqlParameter("@PercentualeTolleranzaPaginaBianca", (decimal)_PercentualeTolleranzaPaginaBianca);
			}
			param_PercentualeTolleranzaPaginaBianca.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param_PercentualeTolleranzaPaginaBianca);

			SqlParameter param_NumeroBarcodePrevisti;
			if(!_NumeroBarcodePrevisti.HasValue)
			{
				param_NumeroBarcodePrevisti = new SqlParameter("@NumeroBarcodePrevisti", DBNull.Value);
			}
			else
			{
				param_NumeroBarcodePrevisti = new SqlParameter("@NumeroBarcodePrevisti", (short)_NumeroBarcodePrevisti);
			}
			param_NumeroBarcodePrevisti.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param_NumeroBarcodePrevisti);

			SqlParameter param_IntervalloScansione;
			if(!_IntervalloScansione.HasValue)
			{
				param_IntervalloScansione = new SqlParameter("@IntervalloScansione", DBNull.Value);
			}
			else
			{
				param_IntervalloScansione = new SqlParameter("@IntervalloScansione", (short)_IntervalloScansione);
			}
			param_IntervalloScansione.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param_IntervalloScansione);
		}

		/// <summary>
		/// Runs Verifica first, so a string longer than one character throws before any command
		/// exists. The returned command has no connection: Insert passes it to
		/// TnetSql.ExecuteNonQuery, and GetSaveCommand hands it to the caller.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// id is inserted explicitly from the object, so the caller chooses the key value.
			cmd.CommandText = "INSERT INTO Barcode_Parametri(id, PercentualeTolleranza, ProgressivoBarcodeGenerico, CodCategoriaArchiviazioneBarcodeGenerici, GestisciBarcodeSpecifici, GestisciBarcodeGenerici, UtilizzaSerieTreCaratteri, NumeroMassimoPagine, PercentualeTolleranzaPaginaBianca, NumeroBarcodePrevisti, IntervalloScansione) VALUES (@id, @PercentualeTolleranza, @ProgressivoBarcodeGenerico, @CodCategoriaArchiviazioneBarcodeGenerici, @GestisciBarcodeSpecifici, @GestisciBarcodeGenerici, @UtilizzaSerieTreCaratteri, @NumeroMassimoPagine, @PercentualeTolleranzaPaginaBianca, @NumeroBarcodePrevisti, @IntervalloScansione)";
            return cmd;
}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		public SqlCommand GetUpdateCommand()
		{
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
			// When id is null, the WHERE clause compares with NULL and, under SQL Server's default
			// ANSI_NULLS setting, matches no row.
			cmd.CommandText = "UPDATE Barcode_Parametri SET PercentualeTolleranza = @PercentualeTolleranza,ProgressivoBarcodeGenerico = @ProgressivoBarcodeGenerico,CodCategoriaArchiviazioneBarcodeGenerici = @CodCategoriaArchiviazioneBarcodeGenerici,GestisciBarcodeSpecifici = @GestisciBarcodeSpecifici,GestisciBarcodeGenerici = @GestisciBarcodeGenerici,UtilizzaSerieTreCaratteri = @UtilizzaSerieTreCaratteri,NumeroMassimoPagine = @NumeroMassimoPagine,PercentualeTolleranzaPaginaBianca = @PercentualeTolleranzaPaginaBianca,NumeroBarcodePrevisti = @NumeroBarcodePrevisti,IntervalloScansione = @IntervalloScansione WHERE id = @id";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param_id;
			if(!_id.HasValue)
			{
				param_id = new SqlParameter("@id", DBNull.Value);
			}
			else
			{
				param_id = new SqlParameter("@id", (int)_id);
			}
			param_id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param_id);
			cmd.CommandText = "DELETE Barcode_Parametri WHERE id = @id";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Clears IsNew only after Insert returns, so a failed insert leaves the object new and a
		/// retry inserts again. After a successful insert, every later Save issues an UPDATE. The
		/// affected-row counts are discarded.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				this.Insert();
				IsNew = false;
				return;
			}
			this.Update();
		}

		/// <summary>
		/// Unlike Save, this does not clear IsNew. After executing an insert command, the caller
		/// must set IsNew to false, or the next Save inserts again.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
            if (IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
		}

        /// <summary>
        /// Null and empty values pass, and any value longer than one character throws: "S" passes,
        /// while "SI" throws. These one-character limits match the values returned by GetLength.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_GestisciBarcodeSpecifici) && _GestisciBarcodeSpecifici.Length > 1)
            {
                throw new Exception("Campo GestisciBarcodeSpecifici: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_GestisciBarcodeGenerici) && _GestisciBarcodeGenerici.Length > 1)
            {
                throw new Exception("Campo GestisciBarcodeGenerici: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_UtilizzaSerieTreCaratteri) && _UtilizzaSerieTreCaratteri.Length > 1)
            {
                throw new Exception("Campo UtilizzaSerieTreCaratteri: la lunghezza eccede i 1 caratteri consentiti");
            }
        }

        /// <summary>
        /// Returns 1 for the three one-character string columns and -1 for any other name, whether
        /// it is a numeric column or an unknown name. The name match is exact and case-sensitive.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "GestisciBarcodeSpecifici")
            {
                return 1;
            }
            if (campo == "GestisciBarcodeGenerici")
            {
                return 1;
            }
            if (campo == "UtilizzaSerieTreCaratteri")
            {
                return 1;
            }
            return -1;
        }

        /// <summary>
        /// Returns null, not an empty collection, when no row has the given category, so callers
        /// must test for null before iterating.
        /// </summary>
        public static Barcode_Parametri_Collection GetByCategoria(Object par_codCategoria)
        {
            Barcode_Parametri_Query q = new Barcode_Parametri_Query();
            q.AddWhereUguale("CodCategoriaArchiviazioneBarcodeGenerici", par_codCategoria);
            Barcode_Parametri_Collection coll = q.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            return null;
        }

        /// <summary>
        /// Loads row 1 before the increment and then copies the new value into that local object,
        /// which is neither returned nor saved. progressivo receives the value read after the
        /// update, and the method returns true whenever it does not throw.
        /// </summary>
        public static bool GetProgressivoBarcodeGenerico(ref int progressivo)
        {
            Barcode_Parametri barcode_parametri = GetByPk(1);
            // The sequence wraps at 999999999 back to 0, so 999999998 + 1 gives 0 rather than
            // 999999999. The increment and the read of the new value run in one transaction, whose
            // UPDATE locks the row, so each caller receives its own number.
            progressivo = Convert.ToInt32(TnetSql.ExecuteScalar(new SqlCommand("UPDATE Barcode_Parametri SET ProgressivoBarcodeGenerico = (ProgressivoBarcodeGenerico + 1) % 999999999 WHERE id = 1 SELECT ProgressivoBarcodeGenerico FROM Barcode_Parametri WHERE id = 1")));
            barcode_parametri.ProgressivoBarcodeGenerico = progressivo;
            return true;
        }

		#endregion
	}
}
