/*
 * Maps rows of the FE_Consolle SQL Server table to FE_Consolle objects and writes them back. Reads
 * go through GetByReaderRow, which copies each non-null column into the matching nullable field
 * and clears IsNew; GetByDataReader runs a command and collects those objects, while the lookup
 * helpers build filters through FE_Consolle_Query and mostly return null instead of an empty
 * collection. Writes call Verifica to check string lengths, then AddParameters to turn every field
 * into a typed parameter; Save picks INSERT or UPDATE from IsNew, which the constructor sets and
 * loading clears. Caller-supplied ORDER BY text is checked against the Columns constants before it
 * is appended to SQL.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// One instance holds one FE_Consolle row: a nullable backing field per column, typed and
	/// string accessors, non-null views, and static and instance members that load, filter and
	/// persist rows.
	/// </summary>
	public class FE_Consolle : EntityGeneric
	{

		#region Private Members
		/// <summary>
		/// A null field stands for a database NULL: GetByReaderRow leaves a field null when the
		/// column is DBNull, and AddParameters sends DBNull.Value for a null field, so null
		/// round-trips in both directions.
		/// </summary>
		private Nullable<Int32> _ID_Record;
		private Nullable<Int32> _CodiceCategoria;
		private Nullable<Int32> _ChiaveRecordCategoria;
		private String _CodiceDitta;
		private String _CodiceDittaZalveNixormatica;
		private String _StatoCodice;
		private String _StatoSDI;
		private String _StatoPA;
		private String _NomeFileOriginale;
		private String _IdSdi;
		private Nullable<DateTime> _DataInvioSdi;
		private Nullable<DateTime> _DataPresaInCaricoPA;
		private String _U_MsgIdPec;
		private Nullable<DateTime> _DataGenerazioneXML;
		private String _Note;
		private Nullable<DateTime> _DocData;
		private String _DocNum;
		private String _DocTipo;
		private String _DocCliente;
		private String _DocClienteRagioneSociale;
		private String _DocSerie;
		private String _LoginModStatoManuale;
		private String _TipoArchiviazione;
		private String _StatoDocEasy;
		private Nullable<Int32> _IdProvider;
		private String _NomeFileInvioProvider;
		private Nullable<DateTime> _dataregistrazione;
		private Nullable<Int32> _numeroregistrazione;
		private String _UltimoMessaggioDocEasy;

		/// <summary>
		/// Decides whether Save and GetSaveCommand build an INSERT (true) or an UPDATE (false); it
		/// is not a column and is never written to the table.
		/// </summary>
		private bool _IsNew;
		#endregion
		#region Public Properties
		/// <summary>
		/// ID_Record is the key that GetByPk filters on and that the UPDATE and DELETE commands use
		/// in their WHERE clause; the INSERT also writes it, so a new row gets whatever value is
		/// set here.
		/// </summary>
		public Nullable<Int32> ID_Record
		{
			get { return _ID_Record; }
			set { _ID_Record = value; }
		}
		public Nullable<Int32> CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value; }
		}
		public Nullable<Int32> ChiaveRecordCategoria
		{
			get { return _ChiaveRecordCategoria; }
			set { _ChiaveRecordCategoria = value; }
		}
		public String CodiceDitta
		{
			get { return _CodiceDitta; }
			set { _CodiceDitta = value; }
		}
		public String CodiceDittaZalveNixormatica
		{
			get { return _CodiceDittaZalveNixormatica; }
			set { _CodiceDittaZalveNixormatica = value; }
		}
		public String StatoCodice
		{
			get { return _StatoCodice; }
			set { _StatoCodice = value; }
		}
		public String StatoSDI
		{
			get { return _StatoSDI; }
			set { _StatoSDI = value; }
		}
		public String StatoPA
		{
			get { return _StatoPA; }
			set { _StatoPA = value; }
		}
		public String NomeFileOriginale
		{
			get { return _NomeFileOriginale; }
			set { _NomeFileOriginale = value; }
		}
		public String IdSdi
		{
			get { return _IdSdi; }
			set { _IdSdi = value; }
		}
		public Nullable<DateTime> DataInvioSdi
		{
			get { return _DataInvioSdi; }
			set { _DataInvioSdi = value;}
		}
        /// <summary>
        /// Reads and writes the same _DataInvioSdi field as DataInvioSdi through TnetConvert, so
        /// setting either property replaces the value seen by the other; the other _Str properties
        /// below pair with their date fields in the same way.
        /// </summary>
        public string DataInvioSdi_Str
        {
            get { return TnetConvert.ToDataString(_DataInvioSdi); }
            set { _DataInvioSdi = TnetConvert.ToDatetimeOrNull(value); }
        }
		public Nullable<DateTime> DataPresaInCaricoPA
		{
			get { return _DataPresaInCaricoPA; }
			set { _DataPresaInCaricoPA = value;}
		}
        public string DataPresaInCaricoPA_Str
        {
            get { return TnetConvert.ToDataString(_DataPresaInCaricoPA); }
            set { _DataPresaInCaricoPA = TnetConvert.ToDatetimeOrNull(value); }
        }
		public String U_MsgIdPec
		{
			get { return _U_MsgIdPec; }
			set { _U_MsgIdPec = value; }
		}
		public Nullable<DateTime> DataGenerazioneXML
		{
			get { return _DataGenerazioneXML; }
			set { _DataGenerazioneXML = value;}
		}
        public string DataGenerazioneXML_Str
        {
            get { return TnetConvert.ToDataString(_DataGenerazioneXML); }
            set { _DataGenerazioneXML = TnetConvert.ToDatetimeOrNull(value); }
        }
		public String Note
		{
			get { return _Note; }
			set { _Note = value; }
		}
		public Nullable<DateTime> DocData
		{
			get { return _DocData; }
			set { _DocData = value;}
		}
        public string DocData_Str
        {
            get { return TnetConvert.ToDataString(_DocData); }
            set { _DocData = TnetConvert.ToDatetimeOrNull(value); }
        }
		public String DocNum
		{
			get { return _DocNum; }
			set { _DocNum = value; }
		}
		public String DocTipo
		{
			get { return _DocTipo; }
			set { _DocTipo = value; }
		}
		public String DocCliente
		{
			get { return _DocCliente; }
			set { _DocCliente = value; }
		}
		public String DocClienteRagioneSociale
		{
			get { return _DocClienteRagioneSociale; }
			set { _DocClienteRagioneSociale = value; }
		}
		public String DocSerie
		{
			get { return _DocSerie; }
			set { _DocSerie = value; }
		}
		public String LoginModStatoManuale
		{
			get { return _LoginModStatoManuale; }
			set { _LoginModStatoManuale = value; }
		}
		public String TipoArchiviazione
		{
			get { return _TipoArchiviazione; }
			set { _TipoArchiviazione = value; }
		}
		public String StatoDocEasy
		{
			get { return _StatoDocEasy; }
			set { _StatoDocEasy = value; }
		}
		public Nullable<Int32> IdProvider
		{
			get { return _IdProvider; }
			set { _IdProvider = value; }
		}
		public String NomeFileInvioProvider
		{
			get { return _NomeFileInvioProvider; }
			set { _NomeFileInvioProvider = value; }
		}
		public Nullable<DateTime> dataregistrazione
		{
			get { return _dataregistrazione; }
			set { _dataregistrazione = value;}
		}
        public string dataregistrazione_Str
        {
            get { return TnetConvert.ToDataString(_dataregistrazione); }
            set { _dataregistrazione = TnetConvert.ToDatetimeOrNull(value); }
        }
		public Nullable<Int32> numeroregistrazione
		{
			get { return _numeroregistrazione; }
			set { _numeroregistrazione = value; }
		}
		public String UltimoMessaggioDocEasy
		{
			get { return _UltimoMessaggioDocEasy; }
			set { _UltimoMessaggioDocEasy = value; }
		}

        /// <summary>
        /// Names of the string date properties; they are not table columns and are absent from
        /// Columns, so VerificaOrdinamento rejects them as sort keys.
        /// </summary>
        public struct ColumnsFix
        {
          
            public const string DataInvioSdi_Str = "DataInvioSdi_Str";
            public const string DataPresaInCaricoPA_Str = "DataPresaInCaricoPA_Str";
            public const string DataGenerazioneXML_Str = "DataGenerazioneXML_Str";
            public const string DocData_Str = "DocData_Str";
            public const string dataregistrazione_Str = "dataregistrazione_Str";
        }
		#endregion
		#region Custom Properties
		/// <summary>
		/// Convert.ToInt32 receives the nullable value boxed as object, and for a null it returns
		/// 0, so a missing ID reads as 0; the other integer NN_ properties behave the same way.
		/// </summary>
		public int NN_ID_Record
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ID_Record);
				}
				catch { }
				return 0;
			}
		}
		public int NN_CodiceCategoria
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CodiceCategoria);
				}
				catch { }
				return 0;
			}
		}
		public int NN_ChiaveRecordCategoria
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ChiaveRecordCategoria);
				}
				catch { }
				return 0;
			}
		}
		/// <summary>
		/// Convert.ToDateTime receives the nullable value boxed as object and returns
		/// DateTime.MinValue for a null, so a missing date reads as DateTime.MinValue; the
		/// 1900-01-01 value is returned only if the conversion throws. The other NN_ date
		/// properties follow the same path.
		/// </summary>
		public DateTime NN_DataInvioSdi
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataInvioSdi);
				}
				catch { }
				return new DateTime(1900, 1, 1);
			}
		}
		public DateTime NN_DataPresaInCaricoPA
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataPresaInCaricoPA);
				}
				catch { }
				return new DateTime(1900, 1, 1);
			}
		}
		public DateTime NN_DataGenerazioneXML
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataGenerazioneXML);
				}
				catch { }
				return new DateTime(1900, 1, 1);
			}
		}
		public DateTime NN_DocData
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DocData);
				}
				catch { }
				return new DateTime(1900, 1, 1);
			}
		}
		public int NN_IdProvider
		{
			get
			{
				try
				{
					return Convert.ToInt32(_IdProvider);
				}
				catch { }
				return 0;
			}
		}
		public DateTime NN_dataregistrazione
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_dataregistrazione);
				}
				catch { }
				return new DateTime(1900, 1, 1);
			}
		}
		public int NN_numeroregistrazione
		{
			get
			{
				try
				{
					return Convert.ToInt32(_numeroregistrazione);
				}
				catch { }
				return 0;
			}
		}
		/// <summary>
		/// Set to true by the constructor and to false by GetByReaderRow; Save and Insert leave it
		/// unchanged, so callers that reuse an object after inserting it must set it themselves to
		/// get an UPDATE next time.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		/// <summary>
		/// A freshly built object is treated as a row not yet in the table, so Save on it inserts.
		/// </summary>
		public FE_Consolle()
		{
			this._IsNew = true;
		}

		/// <summary>
		/// Builds one object from the reader's current row. The reader must expose every one of the
		/// 29 column names read here, because SqlDataReader's name indexer throws for an unknown
		/// column; the SELECT * queries in this class satisfy that.
		/// </summary>
		private static FE_Consolle GetByReaderRow(SqlDataReader rd)
		{
			FE_Consolle FE_Consolle = new FE_Consolle();
			// Each column is copied only when it is not DBNull, so a NULL column leaves the field
			// at its default null instead of failing inside Convert.
			if (rd["ID_Record"] != DBNull.Value)
			{
				FE_Consolle.ID_Record = Convert.ToInt32(rd["ID_Record"]);
			}
			if (rd["CodiceCategoria"] != DBNull.Value)
			{
				FE_Consolle.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["ChiaveRecordCategoria"] != DBNull.Value)
			{
				FE_Consolle.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]);
			}
			if (rd["CodiceDitta"] != DBNull.Value)
			{
				FE_Consolle.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			if (rd["CodiceDittaZalveNixormatica"] != DBNull.Value)
			{
				FE_Consolle.CodiceDittaZalveNixormatica = Convert.ToString(rd["CodiceDittaZalveNixormatica"]);
			}
			if (rd["StatoCodice"] != DBNull.Value)
			{
				FE_Consolle.StatoCodice = Convert.ToString(rd["StatoCodice"]);
			}
			if (rd["StatoSDI"] != DBNull.Value)
			{
				FE_Consolle.StatoSDI = Convert.ToString(rd["StatoSDI"]);
			}
			if (rd["StatoPA"] != DBNull.Value)
			{
				FE_Consolle.StatoPA = Convert.ToString(rd["StatoPA"]);
			}
			if (rd["NomeFileOriginale"] != DBNull.Value)
			{
				FE_Consolle.NomeFileOriginale = Convert.ToString(rd["NomeFileOriginale"]);
			}
			if (rd["IdSdi"] != DBNull.Value)
			{
				FE_Consolle.IdSdi = Convert.ToString(rd["IdSdi"]);
			}
			if (rd["DataInvioSdi"] != DBNull.Value)
			{
				FE_Consolle.DataInvioSdi = Convert.ToDateTime(rd["DataInvioSdi"]);
			}
			if (rd["DataPresaInCaricoPA"] != DBNull.Value)
			{
				FE_Consolle.DataPresaInCaricoPA = Convert.ToDateTime(rd["DataPresaInCaricoPA"]);
			}
			if (rd["U_MsgIdPec"] != DBNull.Value)
			{
				FE_Consolle.U_MsgIdPec = Convert.ToString(rd["U_MsgIdPec"]);
			}
			if (rd["DataGenerazioneXML"] != DBNull.Value)
			{
				FE_Consolle.DataGenerazioneXML = Convert.ToDateTime(rd["DataGenerazioneXML"]);
			}
			if (rd["Note"] != DBNull.Value)
			{
				FE_Consolle.Note = Convert.ToString(rd["Note"]);
			}
			if (rd["DocData"] != DBNull.Value)
			{
				FE_Consolle.DocData = Convert.ToDateTime(rd["DocData"]);
			}
			if (rd["DocNum"] != DBNull.Value)
			{
				FE_Consolle.DocNum = Convert.ToString(rd["DocNum"]);
			}
			if (rd["DocTipo"] != DBNull.Value)
			{
				FE_Consolle.DocTipo = Convert.ToString(rd["DocTipo"]);
			}
			if (rd["DocCliente"] != DBNull.Value)
			{
				FE_Consolle.DocCliente = Convert.ToString(rd["DocCliente"]);
			}
			if (rd["DocClienteRagioneSociale"] != DBNull.Value)
			{
				FE_Consolle.DocClienteRagioneSociale = Convert.ToString(rd["DocClienteRagioneSociale"]);
			}
			if (rd["DocSerie"] != DBNull.Value)
			{
				FE_Consolle.DocSerie = Convert.ToString(rd["DocSerie"]);
			}
			if (rd["LoginModStatoManuale"] != DBNull.Value)
			{
				FE_Consolle.LoginModStatoManuale = Convert.ToString(rd["LoginModStatoManuale"]);
			}
			if (rd["TipoArchiviazione"] != DBNull.Value)
			{
				FE_Consolle.TipoArchiviazione = Convert.ToString(rd["TipoArchiviazione"]);
			}
			if (rd["StatoDocEasy"] != DBNull.Value)
			{
				FE_Consolle.StatoDocEasy = Convert.ToString(rd["StatoDocEasy"]);
			}
			if (rd["IdProvider"] != DBNull.Value)
			{
				FE_Consolle.IdProvider = Convert.ToInt32(rd["IdProvider"]);
			}
			if (rd["NomeFileInvioProvider"] != DBNull.Value)
			{
				FE_Consolle.NomeFileInvioProvider = Convert.ToString(rd["NomeFileInvioProvider"]);
			}
			if (rd["dataregistrazione"] != DBNull.Value)
			{
				FE_Consolle.dataregistrazione = Convert.ToDateTime(rd["dataregistrazione"]);
			}
			if (rd["numeroregistrazione"] != DBNull.Value)
			{
				FE_Consolle.numeroregistrazione = Convert.ToInt32(rd["numeroregistrazione"]);
			}
			if (rd["UltimoMessaggioDocEasy"] != DBNull.Value)
			{
				FE_Consolle.UltimoMessaggioDocEasy = Convert.ToString(rd["UltimoMessaggioDocEasy"]);
			}

			// Marks the object as loaded from the table, so a later Save issues an UPDATE keyed on
			// ID_Record instead of inserting a duplicate.
			FE_Consolle.IsNew = false;
			return FE_Consolle;
		}

		/// <summary>
		/// Loads every row of the table, unsorted, as objects through GetByDataReader; unlike the
		/// filtered lookups further down, this returns an empty collection when the table is empty.
		/// </summary>
		public static FE_Consolle_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Consolle "));
		}

		/// <summary>
		/// The sort text passes through VerificaOrdinamento first, which throws ArgumentException
		/// for a null, blank or unrecognised order instead of running the query.
		/// </summary>
		public static FE_Consolle_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Consolle ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns the raw rows as a DataTable through TnetSql, without building objects or
		/// touching IsNew.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Validates text destined for an ORDER BY clause and returns it unchanged when every
		/// comma-separated part is a known column name or a positive column position, optionally
		/// followed by ASC or DESC. Example: "DocData desc, 2" splits into "DocData desc", which
		/// matches a column and a direction, and " 2", which is an all-digit position above 0, so
		/// the original string is returned as is.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null, empty or whitespace-only input is rejected up front, so the query never ends
			// in a bare ORDER BY.
			if (string.IsNullOrWhiteSpace(ColsOrder))
				throw new ArgumentException("Ordinamento non valido");
			// The allowed names are read by reflection from the constant fields of Columns, so
			// adding a constant there widens what may be sorted on, and ColumnsFix names are not
			// included.
			string[] colonne = typeof(Columns).GetFields().Select(f => Convert.ToString(f.GetRawConstantValue())).ToArray();
			// An empty part, as in "Note,,DocNum", trims to no tokens and is rejected by the
			// length check below.
			foreach (string parte in ColsOrder.Split(','))
			{
				// Splitting on spaces, tabs and line breaks with empty entries removed lets
				// several blanks separate column and direction, while any third word makes the
				// part invalid.
				string[] tokens = parte.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				// Only "column" or "column direction" is accepted; more or fewer tokens throw.
				if (tokens.Length < 1 || tokens.Length > 2)
					throw new ArgumentException("Ordinamento non valido: " + parte);
				string col = tokens[0];
				// A single pair of brackets is stripped before the lookup, so "[Note]" is matched
				// as Note; "[]" is too short and is left as it is, then rejected.
				if (col.Length > 2 && col.StartsWith("[") && col.EndsWith("]"))
					col = col.Substring(1, col.Length - 2);
				int posizione;
				// A token passes if it equals a column name ignoring case, or parses to an integer
				// above 0 and is made only of digits: "3" and "03" pass, while "0", "-1" and "+2"
				// fail.
				if (!colonne.Contains(col, StringComparer.OrdinalIgnoreCase) && !(Int32.TryParse(col, out posizione) && posizione > 0 && col.All(char.IsDigit)))
					throw new ArgumentException("Ordinamento non valido: " + parte);
				// The optional second token must be ASC or DESC in any letter case; anything else
				// throws.
				if (tokens.Length == 2 &&
					!string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase) &&
					!string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido: " + parte);
			}
			// The input is returned untouched, brackets and spacing included, because the checks
			// only validate and never rewrite it.
			return ColsOrder;
		}

		/// <summary>
		/// Runs the command on a new connection to TnetSql.ConnectionString and turns each result
		/// row into an object through GetByReaderRow. The command's Connection is replaced, so any
		/// connection already set on it is ignored.
		/// </summary>
		public static FE_Consolle_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_Consolle_Collection myCollection = new FE_Consolle_Collection();
			SqlConnection myConnection = new SqlConnection(TnetSql.ConnectionString);

			SqlDataReader myReader = null;
			// The connection is opened before the try block, so a failure to open propagates as
			// the original exception rather than being wrapped below.
			cmd.Connection = myConnection;
			myConnection.Open();

			bool isPrimaRiga = true;

			try
			{
				myReader = cmd.ExecuteReader();
				while (myReader.Read())
				{
					// Runs once, on the first row read, and resets TotaleRighePerPaginazione to 0;
					// with no rows it is never touched, and any exception from that setter is
					// swallowed.
					if (isPrimaRiga)
					{
						isPrimaRiga = false;
						try
						{ myCollection.TotaleRighePerPaginazione = 0; }
						catch { }
					}
					// Rows are added in the order the reader returns them, so ORDER BY in the
					// command decides the collection's order.
					myCollection.Add(GetByReaderRow(myReader));
				}
			}
			catch (SqlException SqlExcp)
			{
				// Errors are rethrown as a plain Exception carrying the same message, with the
				// original kept as InnerException for callers that need its details.
				throw new Exception(SqlExcp.Message, SqlExcp);
			}
			catch (Exception Excp)
			{
				throw new Exception(Excp.Message, Excp);
			}
			finally
			{
				// The reader is closed before the connection, and both are released whether the
				// loop finished or threw.
				if (myReader != null && !myReader.IsClosed) myReader.Close();
				myConnection.Close();
				myConnection.Dispose();
			}
			return myCollection;

		}

		/// <summary>
		/// Filters ID_Record through FE_Consolle_Query and returns the first object found, or null
		/// when no row matches.
		/// </summary>
		public static FE_Consolle GetByPk(object par_ID_Record)
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			myQuery.AddWhereUguale("ID_Record", par_ID_Record);

			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection[0];
			else
				return null;
		}

		/// <summary>
		/// Adds one parameter per field, all 29, so the same set serves both the INSERT and the
		/// UPDATE text. Each parameter gets DBNull.Value when its field is null and the field's
		/// value otherwise, then its SqlDbType is set explicitly: Int for the integer fields,
		/// DateTime for the dates, NVarChar for the strings.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter paramID_Record;
			// Every block below follows this pattern; a new column needs a block here, a name in
			// both command texts and a read in GetByReaderRow, or the commands and the mapping
			// will disagree.
			if (this._ID_Record == null)
			{
				paramID_Record = new SqlParameter("@ID_Record", System.DBNull.Value);
			}
			else
			{
				paramID_Record = new SqlParameter("@ID_Record", this._ID_Record);
			}
			// Setting the type explicitly matters mostly for the DBNull case, where no type can be
			// inferred from the value.
			paramID_Record.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramID_Record);

			SqlParameter paramCodiceCategoria;
			if (this._CodiceCategoria == null)
			{
				paramCodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
			}
			else
			{
				paramCodiceCategoria = new SqlParameter("@CodiceCategoria", this._CodiceCategoria);
			}
			paramCodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodiceCategoria);

			SqlParameter paramChiaveRecordCategoria;
			if (this._ChiaveRecordCategoria == null)
			{
				paramChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", System.DBNull.Value);
			}
			else
			{
				paramChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", this._ChiaveRecordCategoria);
			}
			paramChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramChiaveRecordCategoria);

			SqlParameter paramCodiceDitta;
			if (this._CodiceDitta == null)
			{
				paramCodiceDitta = new SqlParameter("@CodiceDitta", System.DBNull.Value);
			}
			else
			{
				paramCodiceDitta = new SqlParameter("@CodiceDitta", this._CodiceDitta);
			}
			paramCodiceDitta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodiceDitta);

			SqlParameter paramCodiceDittaZalveNixormatica;
			if (this._CodiceDittaZalveNixormatica == null)
			{
				paramCodiceDittaZalveNixormatica = new SqlParameter("@CodiceDittaZalveNixormatica", System.DBNull.Value);
			}
			else
			{
				paramCodiceDittaZalveNixormatica = new SqlParameter("@CodiceDittaZalveNixormatica", this._CodiceDittaZalveNixormatica);
			}
			paramCodiceDittaZalveNixormatica.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramCodiceDittaZalveNixormatica);

			SqlParameter paramStatoCodice;
			if (this._StatoCodice == null)
			{
				paramStatoCodice = new SqlParameter("@StatoCodice", System.DBNull.Value);
			}
			else
			{
				paramStatoCodice = new SqlParameter("@StatoCodice", this._StatoCodice);
			}
			paramStatoCodice.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoCodice);

			SqlParameter paramStatoSDI;
			if (this._StatoSDI == null)
			{
				paramStatoSDI = new SqlParameter("@StatoSDI", System.DBNull.Value);
			}
			else
			{
				paramStatoSDI = new SqlParameter("@StatoSDI", this._StatoSDI);
			}
			paramStatoSDI.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoSDI);

			SqlParameter paramStatoPA;
			if (this._StatoPA == null)
			{
				paramStatoPA = new SqlParameter("@StatoPA", System.DBNull.Value);
			}
			else
			{
				paramStatoPA = new SqlParameter("@StatoPA", this._StatoPA);
			}
			paramStatoPA.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoPA);

			SqlParameter paramNomeFileOriginale;
			if (this._NomeFileOriginale == null)
			{
				paramNomeFileOriginale = new SqlParameter("@NomeFileOriginale", System.DBNull.Value);
			}
			else
			{
				paramNomeFileOriginale = new SqlParameter("@NomeFileOriginale", this._NomeFileOriginale);
			}
			paramNomeFileOriginale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNomeFileOriginale);

			SqlParameter paramIdSdi;
			if (this._IdSdi == null)
			{
				paramIdSdi = new SqlParameter("@IdSdi", System.DBNull.Value);
			}
			else
			{
				paramIdSdi = new SqlParameter("@IdSdi", this._IdSdi);
			}
			paramIdSdi.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramIdSdi);

			SqlParameter paramDataInvioSdi;
			if (this._DataInvioSdi == null)
			{
				paramDataInvioSdi = new SqlParameter("@DataInvioSdi", System.DBNull.Value);
			}
			else
			{
				paramDataInvioSdi = new SqlParameter("@DataInvioSdi", this._DataInvioSdi);
			}
			paramDataInvioSdi.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataInvioSdi);

			SqlParameter paramDataPresaInCaricoPA;
			if (this._DataPresaInCaricoPA == null)
			{
				paramDataPresaInCaricoPA = new SqlParameter("@DataPresaInCaricoPA", System.DBNull.Value);
			}
			else
			{
				paramDataPresaInCaricoPA = new SqlParameter("@DataPresaInCaricoPA", this._DataPresaInCaricoPA);
			}
			paramDataPresaInCaricoPA.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataPresaInCaricoPA);

			SqlParameter paramU_MsgIdPec;
			if (this._U_MsgIdPec == null)
			{
				paramU_MsgIdPec = new SqlParameter("@U_MsgIdPec", System.DBNull.Value);
			}
			else
			{
				paramU_MsgIdPec = new SqlParameter("@U_MsgIdPec", this._U_MsgIdPec);
			}
			paramU_MsgIdPec.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramU_MsgIdPec);

			SqlParameter paramDataGenerazioneXML;
			if (this._DataGenerazioneXML == null)
			{
				paramDataGenerazioneXML = new SqlParameter("@DataGenerazioneXML", System.DBNull.Value);
			}
			else
			{
				paramDataGenerazioneXML = new SqlParameter("@DataGenerazioneXML", this._DataGenerazioneXML);
			}
			paramDataGenerazioneXML.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataGenerazioneXML);

			SqlParameter paramNote;
			if (this._Note == null)
			{
				paramNote = new SqlParameter("@Note", System.DBNull.Value);
			}
			else
			{
				paramNote = new SqlParameter("@Note", this._Note);
			}
			paramNote.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNote);

			SqlParameter paramDocData;
			if (this._DocData == null)
			{
				paramDocData = new SqlParameter("@DocData", System.DBNull.Value);
			}
			else
			{
				paramDocData = new SqlParameter("@DocData", this._DocData);
			}
			paramDocData.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDocData);

			SqlParameter paramDocNum;
			if (this._DocNum == null)
			{
				paramDocNum = new SqlParameter("@DocNum", System.DBNull.Value);
			}
			else
			{
				paramDocNum = new SqlParameter("@DocNum", this._DocNum);
			}
			paramDocNum.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDocNum);

			SqlParameter paramDocTipo;
			if (this._DocTipo == null)
			{
				paramDocTipo = new SqlParameter("@DocTipo", System.DBNull.Value);
			}
			else
			{
				paramDocTipo = new SqlParameter("@DocTipo", this._DocTipo);
			}
			paramDocTipo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDocTipo);

			SqlParameter paramDocCliente;
			if (this._DocCliente == null)
			{
				paramDocCliente = new SqlParameter("@DocCliente", System.DBNull.Value);
			}
			else
			{
				paramDocCliente = new SqlParameter("@DocCliente", this._DocCliente);
			}
			paramDocCliente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDocCliente);

			SqlParameter paramDocClienteRagioneSociale;
			if (this._DocClienteRagioneSociale == null)
			{
				paramDocClienteRagioneSociale = new SqlParameter("@DocClienteRagioneSociale", System.DBNull.Value);
			}
			else
			{
				paramDocClienteRagioneSociale = new SqlParameter("@DocClienteRagioneSociale", this._DocClienteRagioneSociale);
			}
			paramDocClienteRagioneSociale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDocClienteRagioneSociale);

			SqlParameter paramDocSerie;
			if (this._DocSerie == null)
			{
				paramDocSerie = new SqlParameter("@DocSerie", System.DBNull.Value);
			}
			else
			{
				paramDocSerie = new SqlParameter("@DocSerie", this._DocSerie);
			}
			paramDocSerie.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDocSerie);

			SqlParameter paramLoginModStatoManuale;
			if (this._LoginModStatoManuale == null)
			{
				paramLoginModStatoManuale = new SqlParameter("@LoginModStatoManuale", System.DBNull.Value);
			}
			else
			{
				paramLoginModStatoManuale = new SqlParameter("@LoginModStatoManuale", this._LoginModStatoManuale);
			}
			paramLoginModStatoManuale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramLoginModStatoManuale);

			SqlParameter paramTipoArchiviazione;
			if (this._TipoArchiviazione == null)
			{
				paramTipoArchiviazione = new SqlParameter("@TipoArchiviazione", System.DBNull.Value);
			}
			else
			{
				paramTipoArchiviazione = new SqlParameter("@TipoArchiviazione", this._TipoArchiviazione);
			}
			paramTipoArchiviazione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramTipoArchiviazione);

			SqlParameter paramStatoDocEasy;
			if (this._StatoDocEasy == null)
			{
				paramStatoDocEasy = new SqlParameter("@StatoDocEasy", System.DBNull.Value);
			}
			else
			{
				paramStatoDocEasy = new SqlParameter("@StatoDocEasy", this._StatoDocEasy);
			}
			paramStatoDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramStatoDocEasy);

			SqlParameter paramIdProvider;
			if (this._IdProvider == null)
			{
				paramIdProvider = new SqlParameter("@IdProvider", System.DBNull.Value);
			}
			else
			{
				paramIdProvider = new SqlParameter("@IdProvider", this._IdProvider);
			}
			paramIdProvider.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramIdProvider);

			SqlParameter paramNomeFileInvioProvider;
			if (this._NomeFileInvioProvider == null)
			{
				paramNomeFileInvioProvider = new SqlParameter("@NomeFileInvioProvider", System.DBNull.Value);
			}
			else
			{
				paramNomeFileInvioProvider = new SqlParameter("@NomeFileInvioProvider", this._NomeFileInvioProvider);
			}
			paramNomeFileInvioProvider.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramNomeFileInvioProvider);

			SqlParameter paramdataregistrazione;
			if (this._dataregistrazione == null)
			{
				paramdataregistrazione = new SqlParameter("@dataregistrazione", System.DBNull.Value);
			}
			else
			{
				paramdataregistrazione = new SqlParameter("@dataregistrazione", this._dataregistrazione);
			}
			paramdataregistrazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramdataregistrazione);

			SqlParameter paramnumeroregistrazione;
			if (this._numeroregistrazione == null)
			{
				paramnumeroregistrazione = new SqlParameter("@numeroregistrazione", System.DBNull.Value);
			}
			else
			{
				paramnumeroregistrazione = new SqlParameter("@numeroregistrazione", this._numeroregistrazione);
			}
			paramnumeroregistrazione.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramnumeroregistrazione);

			SqlParameter paramUltimoMessaggioDocEasy;
			if (this._UltimoMessaggioDocEasy == null)
			{
				paramUltimoMessaggioDocEasy = new SqlParameter("@UltimoMessaggioDocEasy", System.DBNull.Value);
			}
			else
			{
				paramUltimoMessaggioDocEasy = new SqlParameter("@UltimoMessaggioDocEasy", this._UltimoMessaggioDocEasy);
			}
			paramUltimoMessaggioDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramUltimoMessaggioDocEasy);


		}

		/// <summary>
		/// Builds, without executing, an INSERT of every column including ID_Record, so the key
		/// must already be set on the object.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before any parameter is built, so an over-long string throws here and
			// no command is returned.
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// Column order and parameter names here must match the names added in AddParameters;
			// parameters are bound by name, so their order in the collection does not matter.
			cmd.CommandText = "INSERT INTO FE_Consolle(ID_Record, CodiceCategoria, ChiaveRecordCategoria, CodiceDitta, CodiceDittaZalveNixormatica, StatoCodice, StatoSDI, StatoPA, NomeFileOriginale, IdSdi, DataInvioSdi, DataPresaInCaricoPA, U_MsgIdPec, DataGenerazioneXML, Note, DocData, DocNum, DocTipo, DocCliente, DocClienteRagioneSociale, DocSerie, LoginModStatoManuale, TipoArchiviazione, StatoDocEasy, IdProvider, NomeFileInvioProvider, dataregistrazione, numeroregistrazione, UltimoMessaggioDocEasy) VALUES (@ID_Record, @CodiceCategoria, @ChiaveRecordCategoria, @CodiceDitta, @CodiceDittaZalveNixormatica, @StatoCodice, @StatoSDI, @StatoPA, @NomeFileOriginale, @IdSdi, @DataInvioSdi, @DataPresaInCaricoPA, @U_MsgIdPec, @DataGenerazioneXML, @Note, @DocData, @DocNum, @DocTipo, @DocCliente, @DocClienteRagioneSociale, @DocSerie, @LoginModStatoManuale, @TipoArchiviazione, @StatoDocEasy, @IdProvider, @NomeFileInvioProvider, @dataregistrazione, @numeroregistrazione, @UltimoMessaggioDocEasy)";
			return cmd;
		}

		/// <summary>
		/// Executes the INSERT through TnetSql.ExecuteNonQuery and passes its return value back.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Builds, without executing, an UPDATE that overwrites every non-key column with the
		/// object's current values, nulls included, for the row whose ID_Record equals this
		/// object's.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// ID_Record is only in the WHERE clause, so changing it on the object retargets the
			// update to another row instead of renumbering this one.
			cmd.CommandText = "UPDATE FE_Consolle SET CodiceCategoria = @CodiceCategoria,ChiaveRecordCategoria = @ChiaveRecordCategoria,CodiceDitta = @CodiceDitta,CodiceDittaZalveNixormatica = @CodiceDittaZalveNixormatica,StatoCodice = @StatoCodice,StatoSDI = @StatoSDI,StatoPA = @StatoPA,NomeFileOriginale = @NomeFileOriginale,IdSdi = @IdSdi,DataInvioSdi = @DataInvioSdi,DataPresaInCaricoPA = @DataPresaInCaricoPA,U_MsgIdPec = @U_MsgIdPec,DataGenerazioneXML = @DataGenerazioneXML,Note = @Note,DocData = @DocData,DocNum = @DocNum,DocTipo = @DocTipo,DocCliente = @DocCliente,DocClienteRagioneSociale = @DocClienteRagioneSociale,DocSerie = @DocSerie,LoginModStatoManuale = @LoginModStatoManuale,TipoArchiviazione = @TipoArchiviazione,StatoDocEasy = @StatoDocEasy,IdProvider = @IdProvider,NomeFileInvioProvider = @NomeFileInvioProvider,dataregistrazione = @dataregistrazione,numeroregistrazione = @numeroregistrazione,UltimoMessaggioDocEasy = @UltimoMessaggioDocEasy WHERE ID_Record = @ID_Record";
			return cmd;
		}

		/// <summary>
		/// Executes the UPDATE through TnetSql.ExecuteNonQuery and passes its return value back.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Builds a DELETE that needs only the key, so unlike insert and update it skips Verifica
		/// and the other 28 parameters.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramID_Record;
			if (this._ID_Record == null)
			{
				paramID_Record = new SqlParameter("@ID_Record", System.DBNull.Value);
			}
			else
			{
				paramID_Record = new SqlParameter("@ID_Record", this._ID_Record);
			}
			paramID_Record.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramID_Record);

			cmd.CommandText = "DELETE FE_Consolle WHERE ID_Record = @ID_Record";
			return cmd;
		}

		/// <summary>
		/// Executes the DELETE through TnetSql.ExecuteNonQuery and passes its return value back.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Chooses INSERT for new objects and UPDATE for loaded ones; the affected-row count from
		/// either is discarded.
		/// </summary>
		public void Save()
		{
			if (this.IsNew)
				this.Insert();
			else
				this.Update();
		}

		/// <summary>
		/// Same choice as Save, but returns the command unexecuted and without a connection, for
		/// the caller to run.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew)
				return this.GetInsertCommand();
			else
				return this.GetUpdateCommand();

		}

		/// <summary>
		/// Checks each string field against its maximum length and throws on the first one that is
		/// too long, in field order; null and empty strings always pass. Integer and date fields
		/// are not checked. Example: a DocSerie of "ABCD" has 4 characters, more than 3, so the
		/// DocSerie message is thrown.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodiceDitta) &&
				_CodiceDitta.Length > 15)
				throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodiceDittaZalveNixormatica) &&
				_CodiceDittaZalveNixormatica.Length > 20)
				throw new Exception("Campo CodiceDittaZalveNixormatica: la lunghezza eccede i 20 caratteri consentiti");
			if (!string.IsNullOrEmpty(_StatoCodice) &&
				_StatoCodice.Length > 5)
				throw new Exception("Campo StatoCodice: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_StatoSDI) &&
				_StatoSDI.Length > 5)
				throw new Exception("Campo StatoSDI: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_StatoPA) &&
				_StatoPA.Length > 5)
				throw new Exception("Campo StatoPA: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_NomeFileOriginale) &&
				_NomeFileOriginale.Length > 200)
				throw new Exception("Campo NomeFileOriginale: la lunghezza eccede i 200 caratteri consentiti");
			if (!string.IsNullOrEmpty(_IdSdi) &&
				_IdSdi.Length > 12)
				throw new Exception("Campo IdSdi: la lunghezza eccede i 12 caratteri consentiti");
			if (!string.IsNullOrEmpty(_U_MsgIdPec) &&
				_U_MsgIdPec.Length > 100)
				throw new Exception("Campo U_MsgIdPec: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Note) &&
				_Note.Length > 1000)
				throw new Exception("Campo Note: la lunghezza eccede i 1000 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocNum) &&
				_DocNum.Length > 100)
				throw new Exception("Campo DocNum: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocTipo) &&
				_DocTipo.Length > 100)
				throw new Exception("Campo DocTipo: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocCliente) &&
				_DocCliente.Length > 100)
				throw new Exception("Campo DocCliente: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocClienteRagioneSociale) &&
				_DocClienteRagioneSociale.Length > 1000)
				throw new Exception("Campo DocClienteRagioneSociale: la lunghezza eccede i 1000 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocSerie) &&
				_DocSerie.Length > 3)
				throw new Exception("Campo DocSerie: la lunghezza eccede i 3 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LoginModStatoManuale) &&
				_LoginModStatoManuale.Length > 50)
				throw new Exception("Campo LoginModStatoManuale: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TipoArchiviazione) &&
				_TipoArchiviazione.Length > 1)
				throw new Exception("Campo TipoArchiviazione: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_StatoDocEasy) &&
				_StatoDocEasy.Length > 256)
				throw new Exception("Campo StatoDocEasy: la lunghezza eccede i 256 caratteri consentiti");
			if (!string.IsNullOrEmpty(_NomeFileInvioProvider) &&
				_NomeFileInvioProvider.Length > 500)
				throw new Exception("Campo NomeFileInvioProvider: la lunghezza eccede i 500 caratteri consentiti");
			if (!string.IsNullOrEmpty(_UltimoMessaggioDocEasy) &&
				_UltimoMessaggioDocEasy.Length > 2000)
				throw new Exception("Campo UltimoMessaggioDocEasy: la lunghezza eccede i 2000 caratteri consentiti");
		}

		/// <summary>
		/// Returns the maximum length stored for a string column, matched by exact case-sensitive
		/// name; integer and date columns and unknown names return -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodiceDitta")
				return 15;
			else if (campo == "CodiceDittaZalveNixormatica")
				return 20;
			else if (campo == "StatoCodice")
				return 5;
			else if (campo == "StatoSDI")
				return 5;
			else if (campo == "StatoPA")
				return 5;
			else if (campo == "NomeFileOriginale")
				return 200;
			else if (campo == "IdSdi")
				return 12;
			else if (campo == "U_MsgIdPec")
				return 100;
			else if (campo == "Note")
				return 1000;
			else if (campo == "DocNum")
				return 100;
			else if (campo == "DocTipo")
				return 100;
			else if (campo == "DocCliente")
				return 100;
			else if (campo == "DocClienteRagioneSociale")
				return 1000;
			else if (campo == "DocSerie")
				return 3;
			else if (campo == "LoginModStatoManuale")
				return 50;
			else if (campo == "TipoArchiviazione")
				return 1;
			else if (campo == "StatoDocEasy")
				return 256;
			else if (campo == "NomeFileInvioProvider")
				return 500;
			else if (campo == "UltimoMessaggioDocEasy")
				return 255;
			return -1;
		}

		/// <summary>
		/// Column names as constants, used in queries and read by VerificaOrdinamento through
		/// reflection as the list of sortable columns.
		/// </summary>
		public struct Columns
		{
			#region Col_FE_Consolle
			public const string ID_Record = "ID_Record";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string CodiceDitta = "CodiceDitta";
			public const string CodiceDittaZalveNixormatica = "CodiceDittaZalveNixormatica";
			public const string StatoCodice = "StatoCodice";
			public const string StatoSDI = "StatoSDI";
			public const string StatoPA = "StatoPA";
			public const string NomeFileOriginale = "NomeFileOriginale";
			public const string IdSdi = "IdSdi";
			public const string DataInvioSdi = "DataInvioSdi";
			public const string DataPresaInCaricoPA = "DataPresaInCaricoPA";
			public const string U_MsgIdPec = "U_MsgIdPec";
			public const string DataGenerazioneXML = "DataGenerazioneXML";
			public const string Note = "Note";
			public const string DocData = "DocData";
			public const string DocNum = "DocNum";
			public const string DocTipo = "DocTipo";
			public const string DocCliente = "DocCliente";
			public const string DocClienteRagioneSociale = "DocClienteRagioneSociale";
			public const string DocSerie = "DocSerie";
			public const string LoginModStatoManuale = "LoginModStatoManuale";
			public const string TipoArchiviazione = "TipoArchiviazione";
			public const string StatoDocEasy = "StatoDocEasy";
			public const string IdProvider = "IdProvider";
			public const string NomeFileInvioProvider = "NomeFileInvioProvider";
			public const string dataregistrazione = "dataregistrazione";
			public const string numeroregistrazione = "numeroregistrazione";
			public const string UltimoMessaggioDocEasy = "UltimoMessaggioDocEasy";
			#endregion
		}

		/// <summary>
		/// Loads up to top rows for one company, newest ID_Record first, with extra filters applied
		/// by calling FE_Consolle_QueryTop methods through reflection; returns null when nothing
		/// matches.
		/// </summary>
		public static FE_Consolle_Collection GetAllCollection(Nullable<int> top, object par_CodiceDitta, List<ClsFiltroFatturaElettronica> lFiltriFe)
		{
			FE_Consolle_QueryTop myQuery = new FE_Consolle_QueryTop();
			myQuery.AddWhereUguale("CodiceDitta", par_CodiceDitta);

			myQuery.AddOrderByDesc("ID_Record");

			// A null filter list means only the company filter and the ordering are applied.
			if (lFiltriFe != null)
			{
				for (int i = 0; i < lFiltriFe.Count; i++)
				{
					// The invoked method receives the field name and the value, plus Value1 as a
					// third argument for a Between filter, so the argument count depends on the
					// filter kind.
					List<object> objValues = new List<object>();
					objValues.Add(lFiltriFe[i].Campo.ToString());
					objValues.Add(lFiltriFe[i].Value);

					// The filter kind is compared with the Between member by its trimmed,
					// upper-cased name.
					if (lFiltriFe[i].TipoFiltro.ToString().Trim().ToUpper() == TipoFiltro.Between.ToString().Trim().ToUpper())
					{
						objValues.Add(lFiltriFe[i].Value1);
					}

					Type typeQuery = myQuery.GetType();

					// The method name is the filter kind's name as printed, so each kind needs a
					// public method of exactly that name on the query type.
					string methodName = lFiltriFe[i].TipoFiltro.ToString();

					// For a date field, any kind except Between gets "Data" appended: a kind
					// printed as "X" on a date field invokes "XData", while Between keeps its own
					// name.
					if ((lFiltriFe[i].TipoFiltro.ToString().Trim().ToUpper() != TipoFiltro.Between.ToString().Trim().ToUpper()) && (lFiltriFe[i].TipoCampoData))
						methodName += "Data";

					// GetMethod returns null when no public method has that name, which makes
					// Invoke throw NullReferenceException, and it throws AmbiguousMatchException
					// when the name is overloaded.
					typeQuery.GetMethod(methodName).Invoke(myQuery, objValues.ToArray());
				}
			}
			// The row limit is applied by FE_Consolle_QueryTop.GetCollection, where a null or
			// non-positive top means no limit.
			FE_Consolle_Collection myCollection = myQuery.GetCollection(top);

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Returns every row whose CodiceDittaZalveNixormatica equals the argument, or null when
		/// none match.
		/// </summary>
		public static FE_Consolle_Collection GetByCodiceDittaZalveNixormatica(object par_CodiceDittaZalveNixormatica)
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			myQuery.AddWhereUguale("CodiceDittaZalveNixormatica", par_CodiceDittaZalveNixormatica);


			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Returns up to top rows for one company, highest ID_Record first, or null when none
		/// match; a null or non-positive top loads them all.
		/// </summary>
		public static FE_Consolle_Collection GetByCodiceDitta(object par_CodiceDitta, Nullable<int> top)
		{
			FE_Consolle_QueryTop myQuery = new FE_Consolle_QueryTop();
			myQuery.AddWhereUguale("CodiceDitta", par_CodiceDitta);

			myQuery.AddOrderByDesc("ID_Record");

			FE_Consolle_Collection myCollection = myQuery.GetCollection(top);

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Substring search on the original file name within one company; returns null when nothing
		/// matches.
		/// </summary>
		public static FE_Consolle_Collection GetByNomeFile(object par_NomeFileOriginale, string par_codiceDitta)
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			// The value is wrapped in % on both sides for a contains match, so a % or _ inside the
			// value also acts as a LIKE wildcard.
			myQuery.AddWhereLike("NomeFileOriginale", "%" + par_NomeFileOriginale + "%");
			myQuery.AddWhereUguale("CodiceDitta", par_codiceDitta);

			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Exact match on U_MsgIdPec within one company; returns null when nothing matches.
		/// </summary>
		public static FE_Consolle_Collection GetByU_MsgIdPec(object par_U_MsgIdPe, string par_codiceDitta)
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			myQuery.AddWhereUguale("U_MsgIdPec", par_U_MsgIdPe);
			myQuery.AddWhereUguale("CodiceDitta", par_codiceDitta);

			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Returns the rows whose StatoCodice is one of the three codes listed, across all
		/// companies, or null when none match.
		/// </summary>
		public static FE_Consolle_Collection GetStatoNonFinale()
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			myQuery.AddWhereIn("StatoCodice", new object[]{
				"MAN",
				"INV",
				"CON"
			});


			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection;
			else
				return null;
		}

		/// <summary>
		/// Looks up a row by company, category and record key together and returns the first match,
		/// or null.
		/// </summary>
		public static FE_Consolle GetByCodDoc(object par_CodiceDitta, object par_CodiceCategoria, object par_ChiaveRecordCategoria)
		{
			FE_Consolle_Query myQuery = new FE_Consolle_Query();
			myQuery.AddWhereUguale("CodiceDitta", par_CodiceDitta);
			myQuery.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
			myQuery.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria);

			FE_Consolle_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
				return myCollection[0];
			else
				return null;
		}


		/// <summary>
		/// Returns the highest ID_Record in the table, or 0 when the table is empty.
		/// </summary>
		public static int GetMaxCodice()
		{
			DataTable dtb = TnetSql.ExecuteReader("SELECT max(ID_Record) AS massimo FROM  [FE_Consolle] ");
			int associazione = 0;
			if (dtb != null && dtb.Rows.Count > 0)
			{
				// On an empty table MAX returns NULL, whose string form is empty, so TryParse
				// fails and associazione stays 0.
				Int32.TryParse(dtb.Rows[0]["massimo"].ToString(), out associazione);
			}
			return associazione;
		}

		/// <summary>
		/// Returns, as a DataTable, one company's rows joined with FE_Stati, optionally limited to
		/// a list of IDs.
		/// </summary>
		public static DataTable GetAllCollectionConsolle(List<int> ListIdConsolle, object par_CodiceDitta)
		{
			// The LEFT JOIN keeps rows whose state has no FE_Stati match; xx_tipo_arch falls back
			// to 'A' when TipoArchiviazione is NULL, and xx_descr_stato falls back to an empty
			// string when no description is found. Single quotes in the company code are doubled
			// before it is placed in the literal.
			string sql = @"
SELECT C.*, IsNull(C.TipoArchiviazione,'A') AS xx_tipo_arch, IsNull(S.descr,'') AS xx_descr_stato  
FROM FE_Consolle C LEFT JOIN FE_Stati S
        ON C.StatoCodice=S.codice
WHERE C.CodiceDitta='" + par_CodiceDitta.ToString().Replace("'", "''") + "'";
			// A null or empty ID list adds no ID filter, so every row of the company is returned.
			if (ListIdConsolle != null && ListIdConsolle.Count > 0)
			{
				// The IDs are integers joined with ", ": for [3, 7] the text " and C.ID_Record
				// in(3, 7)" is appended.
				sql += " and C.ID_Record in(" + string.Join(", ", ListIdConsolle.Select(i => i.ToString()).ToArray<string>()) + ")";
			}

			return TnetSql.ExecuteReader(sql);
		}


		/// <summary>
		/// Adds a row-limited variant of GetCollection to FE_Consolle_Query.
		/// </summary>
		public class FE_Consolle_QueryTop : FE_Consolle_Query
		{
			public FE_Consolle_Collection GetCollection(Nullable<int> top)
			{
				// Only a positive limit changes the query: top = 50 starts from "SELECT TOP 50 *
				// FROM FE_Consolle", while null, 0 or a negative value falls through to the
				// unlimited form.
				if (top != null && top > 0)
				{
					string myQueryTop = "SELECT TOP " + top.Value.ToString() + " * FROM FE_Consolle";
					SqlCommand cmd = GetSqlCommand(myQueryTop);
					return GetByDataReader(cmd);
				}
				else
				{
					// Without a positive limit the base query's own SQL command is run through
					// GetByDataReader, with no TOP clause.
					return GetByDataReader(GetSqlCommand());
				}
			}
		}

	}
}
