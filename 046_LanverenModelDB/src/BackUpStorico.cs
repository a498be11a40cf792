using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using System.IO;
using System.Security.Principal;

namespace Lanveren.Model.DB
{
	///<summary>
	/// This is a entityGeneric class for BackUpStorico table.
	///</summary>
	public class BackUpStorico: EntityGeneric
	{
		//Fields
		private int? _IdBAckUp;
		/// <summary>
		/// Business code of the backup run. Verifica rejects values longer than 50 characters, and
		/// GetByCodice and GetCodiceBAckUpCorrente look rows up by this value.
		/// </summary>
		private string _CodiceBackUp;
		private DateTime? _DataEsecuzione;
		private string _Server;
		private string _Login;
		/// <summary>
		/// Stored in the row as plain text and concatenated into StringaConnessioneBackUp when SQL
		/// Server authentication is selected; Verifica caps it at 500 characters.
		/// </summary>
		private string _Password;
		private string _Db;
		/// <summary>
		/// Chooses the connection string form in StringaConnessioneBackUp. "SQLSERVER" or an empty
		/// value gives a user and password login, "SQLSERVER_INTSEC" gives integrated security, and
		/// any other value gives an empty string.
		/// </summary>
		private string _TipoAutenticazione;
		private string _CartellaBackupIndicizzati;
		private DateTime? _DataInizio;
		private DateTime? _DataFine;
		/// <summary>
		/// Verifica limits this field, and the other flag-like string fields down to
		/// _TabelleDiBaseStoricizza except _ElencoCodiciCategorie, to a single character.
		/// </summary>
		private string _CategorieFiltroDataCreazione;
		private string _CategorieFiltroDataModifica;
		private string _CategoriaCancellaRecord;
		private string _ElencoCodiciCategorie;
		private string _FascicoliStoricizzaManuali;
		private string _FascicoliStoricizzaAutomatici;
		private string _FascicoliFiltroDataApertura;
		private string _FascicoliFiltroDataChiusura;
		private string _FascicoloCancellaNonVuoto;
		private string _FascicoliStoricizza;
		private string _LottiStoricizza;
		private string _LottiCancellaDaDb;
		private string _TabelleDiBaseStoricizza;
		/// <summary>
		/// Verifica never checks this field, and GetLength reports 0 for it, unlike the -1 it
		/// returns for unknown names.
		/// </summary>
		private string _LogElaborazione;
		/// <summary>
		/// GetCodiceBAckUpCorrente selects the backup row whose DBCorrente is 'S'; Verifica allows
		/// at most one character.
		/// </summary>
		private string _DBCorrente;

		/// <summary>
		/// These constant values also serve as the whitelist for ORDER BY text. VerificaOrdinamento
		/// reads them through reflection, so adding a constant here at once makes that name
		/// accepted for sorting.
		/// </summary>
		public struct Columns
		{
			public const string IdBAckUp = "IdBAckUp";
			public const string CodiceBackUp = "CodiceBackUp";
			public const string DataEsecuzione = "DataEsecuzione";
			public const string Server = "Server";
			public const string Login = "Login";
			public const string Password = "Password";
			public const string DB = "DB";
			public const string TipoAutenticazione = "TipoAutenticazione";
			public const string CartellaBackupIndicizzati = "CartellaBackupIndicizzati";
			public const string DataInizio = "DataInizio";
			public const string DataFine = "DataFine";
			public const string CategorieFiltroDataCreazione = "CategorieFiltroDataCreazione";
			public const string CategorieFiltroDataModifica = "CategorieFiltroDataModifica";
			public const string CategoriaCancellaRecord = "CategoriaCancellaRecord";
			public const string ElencoCodiciCategorie = "ElencoCodiciCategorie";
			public const string FascicoliStoricizzaManuali = "FascicoliStoricizzaManuali";
			public const string FascicoliStoricizzaAutomatici = "FascicoliStoricizzaAutomatici";
			public const string FascicoliFiltroDataApertura = "FascicoliFiltroDataApertura";
			public const string FascicoliFiltroDataChiusura = "FascicoliFiltroDataChiusura";
			public const string FascicoloCancellaNonVuoto = "FascicoloCancellaNonVuoto";
			public const string FascicoliStoricizza = "FascicoliStoricizza";
			public const string LottiStoricizza = "LottiStoricizza";
			public const string LottiCancellaDaDb = "LottiCancellaDaDb";
			public const string TabelleDiBaseStoricizza = "TabelleDiBaseStoricizza";
			public const string LogElaborazione = "LogElaborazione";
			public const string DBCorrente = "DBCorrente";
		}

		/// <summary>
		/// Names of the string views DataEsecuzione_Str, DataInizio_Str and DataFine_Str. These
		/// have no column of their own and read and write the same DateTime fields as the plain
		/// properties.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataEsecuzione_Str = "DataEsecuzione_Str";
			public const string DataInizio_Str = "DataInizio_Str";
			public const string DataFine_Str = "DataFine_Str";
		}

		#region Normal Properties

		/// <summary>
		/// Primary key. The INSERT sends it explicitly, so a new record needs an id assigned before
		/// Insert; GetMax returns the current highest value. A null id is sent as a NULL parameter.
		/// </summary>
		public int? IdBAckUp
		{
			get{ return _IdBAckUp; }
			set{ _IdBAckUp = value; }
		}
		public string CodiceBackUp
		{
			get{ return _CodiceBackUp; }
			set{ _CodiceBackUp = value; }
		}
		public DateTime? DataEsecuzione
		{
			get{ return _DataEsecuzione; }
			set{ _DataEsecuzione = value; }
		}
		/// <summary>
		/// String view over _DataEsecuzione. The getter formats and the setter parses through
		/// TnetConvert, so writing either property changes the same field.
		/// </summary>
		public string DataEsecuzione_Str
		{
			get { return TnetConvert.ToDataString(_DataEsecuzione); }
			set {  _DataEsecuzione = TnetConvert.ToDatetimeOrNull(value);}
		}
		public string Server
		{
			get{ return _Server; }
			set{ _Server = value; }
		}
		public string Login
		{
			get{ return _Login; }
			set{ _Login = value; }
		}
		public string Password
		{
			get{ return _Password; }
			set{ _Password = value; }
		}
		public string DB
		{
			get{ return _Db; }
			set{ _Db = value; }
		}
		public string TipoAutenticazione
		{
			get{ return _TipoAutenticazione; }
			set{ _TipoAutenticazione = value; }
		}
		public string CartellaBackupIndicizzati
		{
			get{ return _CartellaBackupIndicizzati; }
			set{ _CartellaBackupIndicizzati = value; }
		}
		public DateTime? DataInizio
		{
			get{ return _DataInizio; }
			set{ _DataInizio = value; }
		}
		public string DataInizio_Str
		{
			get { return TnetConvert.ToDataString(_DataInizio); }
			set {  _DataInizio = TnetConvert.ToDatetimeOrNull(value);}
		}
		public DateTime? DataFine
		{
			get{ return _DataFine; }
			set{ _DataFine = value; }
		}
		public string DataFine_Str
		{
			get { return TnetConvert.ToDataString(_DataFine); }
			set {  _DataFine = TnetConvert.ToDatetimeOrNull(value);}
		}
		public string CategorieFiltroDataCreazione
		{
			get{ return _CategorieFiltroDataCreazione; }
			set{ _CategorieFiltroDataCreazione = value; }
		}
		public string CategorieFiltroDataModifica
		{
			get{ return _CategorieFiltroDataModifica; }
			set{ _CategorieFiltroDataModifica = value; }
		}
		public string CategoriaCancellaRecord
		{
			get{ return _CategoriaCancellaRecord; }
			set{ _CategoriaCancellaRecord = value; }
		}
		public string ElencoCodiciCategorie
		{
			get{ return _ElencoCodiciCategorie; }
			set{ _ElencoCodiciCategorie = value; }
		}
		public string FascicoliStoricizzaManuali
		{
			get{ return _FascicoliStoricizzaManuali; }
			set{ _FascicoliStoricizzaManuali = value; }
		}
		public string FascicoliStoricizzaAutomatici
		{
			get{ return _FascicoliStoricizzaAutomatici; }
			set{ _FascicoliStoricizzaAutomatici = value; }
		}
		public string FascicoliFiltroDataApertura
		{
			get{ return _FascicoliFiltroDataApertura; }
			set{ _FascicoliFiltroDataApertura = value; }
		}
		public string FascicoliFiltroDataChiusura
		{
			get{ return _FascicoliFiltroDataChiusura; }
			set{ _FascicoliFiltroDataChiusura = value; }
		}
		public string FascicoloCancellaNonVuoto
		{
			get{ return _FascicoloCancellaNonVuoto; }
			set{ _FascicoloCancellaNonVuoto = value; }
		}
		public string FascicoliStoricizza
		{
			get{ return _FascicoliStoricizza; }
			set{ _FascicoliStoricizza = value; }
		}
		public string LottiStoricizza
		{
			get{ return _LottiStoricizza; }
			set{ _LottiStoricizza = value; }
		}
		public string LottiCancellaDaDb
		{
			get{ return _LottiCancellaDaDb; }
			set{ _LottiCancellaDaDb = value; }
		}
		public string TabelleDiBaseStoricizza
		{
			get{ return _TabelleDiBaseStoricizza; }
			set{ _TabelleDiBaseStoricizza = value; }
		}
		public string LogElaborazione
		{
			get{ return _LogElaborazione; }
			set{ _LogElaborazione = value; }
		}
		public string DBCorrente
		{
			get{ return _DBCorrente; }
			set{ _DBCorrente = value; }
		}


		#endregion


		#region Custom Properties
		/// <summary>
		/// Convert.ToInt32 on a boxed null int? returns 0, so a missing id reads as 0 here; the
		/// catch only handles conversions that fail.
		/// </summary>
		public int NN_IdBAckUp
		{
			get
			{
				try
				{
					return Convert.ToInt32(this._IdBAckUp);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Convert.ToDateTime on a boxed null returns DateTime.MinValue, so a null field yields
		/// that value rather than the date built in the catch. The catch only covers conversions
		/// that fail.
		/// </summary>
		public DateTime NN_DataEsecuzione
		{
			get
			{
				try
				{
					return Convert.ToDateTime(this._DataEsecuzione);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}
		/// <summary>
		/// Same conversion and fallback as NN_DataEsecuzione, applied to _DataInizio.
		/// </summary>
		public DateTime NN_DataInizio
		{
			get
			{
				try
				{
					return Convert.ToDateTime(this._DataInizio);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}
		/// <summary>
		/// Same conversion and fallback as NN_DataEsecuzione, applied to _DataFine.
		/// </summary>
		public DateTime NN_DataFine
		{
			get
			{
				try
				{
					return Convert.ToDateTime(this._DataFine);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}
		#endregion

		#region Utilities


		/// <summary>
		/// Chooses between INSERT and UPDATE in Save and GetSaveCommand. It is true for objects
		/// built by the constructor and false for those read by GetByReaderRow; neither Save nor
		/// Insert changes it.
		/// </summary>
		private bool _IsNew;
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

		public BackUpStorico()
		{
			this._IsNew = true;
		}
		#endregion

		#region GetByReaderRow
		/// <summary>
		/// Builds one entity from the reader's current row. All 26 columns must be present by name,
		/// because the SqlDataReader indexer throws IndexOutOfRangeException for a missing one; the
		/// callers therefore use SELECT *. A DBNull column leaves its field at null.
		/// </summary>
		private static BackUpStorico GetByReaderRow(SqlDataReader rd)
		{
			BackUpStorico objBackUpStorico = new BackUpStorico();
			if (rd["IdBAckUp"] != DBNull.Value)
			{
				objBackUpStorico.IdBAckUp = Convert.ToInt32(rd["IdBAckUp"]);
			}
			if (rd["CodiceBackUp"] != DBNull.Value)
			{
				objBackUpStorico.CodiceBackUp = Convert.ToString(rd["CodiceBackUp"]);
			}
			if (rd["DataEsecuzione"] != DBNull.Value)
			{
				objBackUpStorico.DataEsecuzione = Convert.ToDateTime(rd["DataEsecuzione"]);
			}
			if (rd["Server"] != DBNull.Value)
			{
				objBackUpStorico.Server = Convert.ToString(rd["Server"]);
			}
			if (rd["Login"] != DBNull.Value)
			{
				objBackUpStorico.Login = Convert.ToString(rd["Login"]);
			}
			if (rd["Password"] != DBNull.Value)
			{
				objBackUpStorico.Password = Convert.ToString(rd["Password"]);
			}
			if (rd["DB"] != DBNull.Value)
			{
				objBackUpStorico.DB = Convert.ToString(rd["DB"]);
			}
			if (rd["TipoAutenticazione"] != DBNull.Value)
			{
				objBackUpStorico.TipoAutenticazione = Convert.ToString(rd["TipoAutenticazione"]);
			}
			if (rd["CartellaBackupIndicizzati"] != DBNull.Value)
			{
				objBackUpStorico.CartellaBackupIndicizzati = Convert.ToString(rd["CartellaBackupIndicizzati"]);
			}
			if (rd["DataInizio"] != DBNull.Value)
			{
				objBackUpStorico.DataInizio = Convert.ToDateTime(rd["DataInizio"]);
			}
			if (rd["DataFine"] != DBNull.Value)
			{
				objBackUpStorico.DataFine = Convert.ToDateTime(rd["DataFine"]);
			}
			if (rd["CategorieFiltroDataCreazione"] != DBNull.Value)
			{
				objBackUpStorico.CategorieFiltroDataCreazione = Convert.ToString(rd["CategorieFiltroDataCreazione"]);
			}
			if (rd["CategorieFiltroDataModifica"] != DBNull.Value)
			{
				objBackUpStorico.CategorieFiltroDataModifica = Convert.ToString(rd["CategorieFiltroDataModifica"]);
			}
			if (rd["CategoriaCancellaRecord"] != DBNull.Value)
			{
				objBackUpStorico.CategoriaCancellaRecord = Convert.ToString(rd["CategoriaCancellaRecord"]);
			}
			if (rd["ElencoCodiciCategorie"] != DBNull.Value)
			{
				objBackUpStorico.ElencoCodiciCategorie = Convert.ToString(rd["ElencoCodiciCategorie"]);
			}
			if (rd["FascicoliStoricizzaManuali"] != DBNull.Value)
			{
				objBackUpStorico.FascicoliStoricizzaManuali = Convert.ToString(rd["FascicoliStoricizzaManuali"]);
			}
			if (rd["FascicoliStoricizzaAutomatici"] != DBNull.Value)
			{
				objBackUpStorico.FascicoliStoricizzaAutomatici = Convert.ToString(rd["FascicoliStoricizzaAutomatici"]);
			}
			if (rd["FascicoliFiltroDataApertura"] != DBNull.Value)
			{
				objBackUpStorico.FascicoliFiltroDataApertura = Convert.ToString(rd["FascicoliFiltroDataApertura"]);
			}
			if (rd["FascicoliFiltroDataChiusura"] != DBNull.Value)
			{
				objBackUpStorico.FascicoliFiltroDataChiusura = Convert.ToString(rd["FascicoliFiltroDataChiusura"]);
			}
			if (rd["FascicoloCancellaNonVuoto"] != DBNull.Value)
			{
				objBackUpStorico.FascicoloCancellaNonVuoto = Convert.ToString(rd["FascicoloCancellaNonVuoto"]);
			}
			if (rd["FascicoliStoricizza"] != DBNull.Value)
			{
				objBackUpStorico.FascicoliStoricizza = Convert.ToString(rd["FascicoliStoricizza"]);
			}
			if (rd["LottiStoricizza"] != DBNull.Value)
			{
				objBackUpStorico.LottiStoricizza = Convert.ToString(rd["LottiStoricizza"]);
			}
			if (rd["LottiCancellaDaDb"] != DBNull.Value)
			{
				objBackUpStorico.LottiCancellaDaDb = Convert.ToString(rd["LottiCancellaDaDb"]);
			}
			if (rd["TabelleDiBaseStoricizza"] != DBNull.Value)
			{
				objBackUpStorico.TabelleDiBaseStoricizza = Convert.ToString(rd["TabelleDiBaseStoricizza"]);
			}
			if (rd["LogElaborazione"] != DBNull.Value)
			{
				objBackUpStorico.LogElaborazione = Convert.ToString(rd["LogElaborazione"]);
			}
			if (rd["DBCorrente"] != DBNull.Value)
			{
				objBackUpStorico.DBCorrente = Convert.ToString(rd["DBCorrente"]);
			}

			// Marks the object as loaded from the table, so a later Save issues an UPDATE keyed on
			// IdBAckUp instead of a second INSERT.
			objBackUpStorico.IsNew = false;
			return objBackUpStorico;
		}
		#endregion

		#region GetCollection

		/// <summary>
		/// Reads the whole online table through GetByDataReader, which opens and closes its own
		/// connection.
		/// </summary>
		public static BackUpStorico_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BackUpStorico "));
		}

		/// <summary>
		/// The order text is concatenated into the SQL only after VerificaOrdinamento has accepted
		/// it. An empty or malformed value throws ArgumentException before any query runs.
		/// </summary>
		public static BackUpStorico_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BackUpStorico ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Accepts a comma-separated list in which each entry is a column name from Columns,
		/// optionally in square brackets, optionally followed by ASC or DESC, all compared
		/// case-insensitively. For example "DataEsecuzione desc, [IdBAckUp]" passes, while
		/// "DataEsecuzione DOWN" or "Nome" throws ArgumentException naming the rejected entry.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (string.IsNullOrWhiteSpace(ColsOrder))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			string[] colonne = typeof(Columns).GetFields().Select(f => Convert.ToString(f.GetRawConstantValue())).ToArray();
			foreach (string parte in ColsOrder.Split(','))
			{
				// Splits on spaces and tabs and drops empty pieces, so "  Server   ASC " becomes
				// two tokens. An empty entry, such as the one after a trailing comma, yields zero
				// tokens and is rejected.
				string[] token = parte.Trim().Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length == 0 || token.Length > 2
					|| !colonne.Contains(token[0].TrimStart('[').TrimEnd(']'), StringComparer.OrdinalIgnoreCase)
					|| (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)))
				{
					throw new ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
				}
			}
			// Once every entry has passed, returns the caller's text unchanged, brackets and
			// spacing included.
			return ColsOrder;
		}
		#endregion

		#region GetAll Datatable

		/// <summary>
		/// Same table read as GetAllCollection, but returned as a DataTable from TnetSql with no
		/// entity mapping and no IsNew flags.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BackUpStorico");
		}

		/// <summary>
		/// Validates the order text with VerificaOrdinamento, exactly as GetAllCollection_Ord does.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BackUpStorico ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		#endregion

		#region GetByDataReader
		/// <summary>
		/// Runs any command against TnetSql.ConnectionString and maps every row through
		/// GetByReaderRow. The command's own Connection is replaced, so a command built for another
		/// database still reads this one. The connection is opened before the try block, so a
		/// failure to open propagates as the original exception.
		/// </summary>
		public static BackUpStorico_Collection GetByDataReader(SqlCommand cmd)
		{
			BackUpStorico_Collection objBackUpStorico_Collection = new BackUpStorico_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);

			SqlDataReader rd = null;
			cmd.Connection = cn;

			cn.Open();
			bool bRead = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// The paging total is reset to 0 on the first row only; for an empty result it
					// keeps whatever value the collection already held.
					if (bRead)
					{
						bRead = false;
						try
						{
							objBackUpStorico_Collection.TotaleRighePerPaginazione = 0;
						}
						catch
						{ }
					}
					objBackUpStorico_Collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sql)
			{
				// Both catch blocks rethrow a plain Exception with the same message and the
				// original exception as InnerException.
				throw new Exception(sql.Message, sql);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Closes the reader before the connection. The finally block runs on both success
				// and failure, so a connection this method opened is always closed and disposed.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}
			return objBackUpStorico_Collection;
		}
		#endregion

		#region GetByPk
		/// <summary>
		/// Returns the first row whose IdBAckUp equals the argument, filtered through
		/// BackUpStorico_Query, or null if no row matches.
		/// </summary>
		public static BackUpStorico GetByPk(
			object par_IdBAckUp
		) {
			BackUpStorico_Query objBackUpStorico_Query = new BackUpStorico_Query();
			objBackUpStorico_Query.AddWhereUguale("IdBAckUp" , par_IdBAckUp);
			BackUpStorico_Collection tmpColl = objBackUpStorico_Query.GetCollection();
			if (tmpColl.Count > 0)
			{
				return tmpColl[0];
			}
			return null;
		}
		#endregion

		/// <summary>
		/// Adds all 26 parameters, named after the columns, and sends null fields as DBNull.
		/// GetInsertCommand and GetUpdateCommand both rely on this full set, so a new column must
		/// be added here and in both SQL texts.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parIdBAckUp;
			if (!_IdBAckUp.HasValue)
			{
				parIdBAckUp = new SqlParameter("@IdBAckUp", DBNull.Value);
			}
			else
			{
				parIdBAckUp = new SqlParameter("@IdBAckUp", _IdBAckUp);
			}
			// The type is set explicitly after construction so that a DBNull value still carries
			// the column's SQL type.
			parIdBAckUp.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parIdBAckUp);

			SqlParameter parCodiceBackUp;
			if (_CodiceBackUp == null)
			{
				parCodiceBackUp = new SqlParameter("@CodiceBackUp", DBNull.Value);
			}
			else
			{
				parCodiceBackUp = new SqlParameter("@CodiceBackUp", _CodiceBackUp);
			}
			parCodiceBackUp.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parCodiceBackUp);

			SqlParameter parDataEsecuzione;
			if (!_DataEsecuzione.HasValue)
			{
				parDataEsecuzione = new SqlParameter("@DataEsecuzione", DBNull.Value);
			}
			else
			{
				parDataEsecuzione = new SqlParameter("@DataEsecuzione", _DataEsecuzione);
			}
			parDataEsecuzione.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(parDataEsecuzione);

			SqlParameter parServer;
			if (_Server == null)
			{
				parServer = new SqlParameter("@Server", DBNull.Value);
			}
			else
			{
				parServer = new SqlParameter("@Server", _Server);
			}
			parServer.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parServer);

			SqlParameter parLogin;
			if (_Login == null)
			{
				parLogin = new SqlParameter("@Login", DBNull.Value);
			}
			else
			{
				parLogin = new SqlParameter("@Login", _Login);
			}
			parLogin.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parLogin);

			SqlParameter parPassword;
			if (_Password == null)
			{
				parPassword = new SqlParameter("@Password", DBNull.Value);
			}
			else
			{
				parPassword = new SqlParameter("@Password", _Password);
			}
			parPassword.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parPassword);

			SqlParameter parDB;
			if (_Db == null)
			{
				parDB = new SqlParameter("@DB", DBNull.Value);
			}
			else
			{
				parDB = new SqlParameter("@DB", _Db);
			}
			parDB.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parDB);

			SqlParameter parTipoAutenticazione;
			if (_TipoAutenticazione == null)
			{
				parTipoAutenticazione = new SqlParameter("@TipoAutenticazione", DBNull.Value);
			}
			else
			{
				parTipoAutenticazione = new SqlParameter("@TipoAutenticazione", _TipoAutenticazione);
			}
			parTipoAutenticazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parTipoAutenticazione);

			SqlParameter parCartellaBackupIndicizzati;
			if (_CartellaBackupIndicizzati == null)
			{
				parCartellaBackupIndicizzati = new SqlParameter("@CartellaBackupIndicizzati", DBNull.Value);
			}
			else
			{
				parCartellaBackupIndicizzati = new SqlParameter("@CartellaBackupIndicizzati", _CartellaBackupIndicizzati);
			}
			parCartellaBackupIndicizzati.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parCartellaBackupIndicizzati);

			SqlParameter parDataInizio;
			if (!_DataInizio.HasValue)
			{
				parDataInizio = new SqlParameter("@DataInizio", DBNull.Value);
			}
			else
			{
				parDataInizio = new SqlParameter("@DataInizio", _DataInizio);
			}
			parDataInizio.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(parDataInizio);

			SqlParameter parDataFine;
			if (!_DataFine.HasValue)
			{
				parDataFine = new SqlParameter("@DataFine", DBNull.Value);
			}
			else
			{
				parDataFine = new SqlParameter("@DataFine", _DataFine);
			}
			parDataFine.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(parDataFine);

			SqlParameter parCategorieFiltroDataCreazione;
			if (_CategorieFiltroDataCreazione == null)
			{
				parCategorieFiltroDataCreazione = new SqlParameter("@CategorieFiltroDataCreazione", DBNull.Value);
			}
			else
			{
				parCategorieFiltroDataCreazione = new SqlParameter("@CategorieFiltroDataCreazione", _CategorieFiltroDataCreazione);
			}
			parCategorieFiltroDataCreazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parCategorieFiltroDataCreazione);

			SqlParameter parCategorieFiltroDataModifica;
			if (_CategorieFiltroDataModifica == null)
			{
				parCategorieFiltroDataModifica = new SqlParameter("@CategorieFiltroDataModifica", DBNull.Value);
			}
			else
			{
				parCategorieFiltroDataModifica = new SqlParameter("@CategorieFiltroDataModifica", _CategorieFiltroDataModifica);
			}
			parCategorieFiltroDataModifica.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parCategorieFiltroDataModifica);

			SqlParameter parCategoriaCancellaRecord;
			if (_CategoriaCancellaRecord == null)
			{
				parCategoriaCancellaRecord = new SqlParameter("@CategoriaCancellaRecord", DBNull.Value);
			}
			else
			{
				parCategoriaCancellaRecord = new SqlParameter("@CategoriaCancellaRecord", _CategoriaCancellaRecord);
			}
			parCategoriaCancellaRecord.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parCategoriaCancellaRecord);

			SqlParameter parElencoCodiciCategorie;
			if (_ElencoCodiciCategorie == null)
			{
				parElencoCodiciCategorie = new SqlParameter("@ElencoCodiciCategorie", DBNull.Value);
			}
			else
			{
				parElencoCodiciCategorie = new SqlParameter("@ElencoCodiciCategorie", _ElencoCodiciCategorie);
			}
			parElencoCodiciCategorie.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parElencoCodiciCategorie);

			SqlParameter parFascicoliStoricizzaManuali;
			if (_FascicoliStoricizzaManuali == null)
			{
				parFascicoliStoricizzaManuali = new SqlParameter("@FascicoliStoricizzaManuali", DBNull.Value);
			}
			else
			{
				parFascicoliStoricizzaManuali = new SqlParameter("@FascicoliStoricizzaManuali", _FascicoliStoricizzaManuali);
			}
			parFascicoliStoricizzaManuali.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoliStoricizzaManuali);

			SqlParameter parFascicoliStoricizzaAutomatici;
			if (_FascicoliStoricizzaAutomatici == null)
			{
				parFascicoliStoricizzaAutomatici = new SqlParameter("@FascicoliStoricizzaAutomatici", DBNull.Value);
			}
			else
			{
				parFascicoliStoricizzaAutomatici = new SqlParameter("@FascicoliStoricizzaAutomatici", _FascicoliStoricizzaAutomatici);
			}
			parFascicoliStoricizzaAutomatici.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoliStoricizzaAutomatici);

			SqlParameter parFascicoliFiltroDataApertura;
			if (_FascicoliFiltroDataApertura == null)
			{
				parFascicoliFiltroDataApertura = new SqlParameter("@FascicoliFiltroDataApertura", DBNull.Value);
			}
			else
			{
				parFascicoliFiltroDataApertura = new SqlParameter("@FascicoliFiltroDataApertura", _FascicoliFiltroDataApertura);
			}
			parFascicoliFiltroDataApertura.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoliFiltroDataApertura);

			SqlParameter parFascicoliFiltroDataChiusura;
			if (_FascicoliFiltroDataChiusura == null)
			{
				parFascicoliFiltroDataChiusura = new SqlParameter("@FascicoliFiltroDataChiusura", DBNull.Value);
			}
			else
			{
				parFascicoliFiltroDataChiusura = new SqlParameter("@FascicoliFiltroDataChiusura", _FascicoliFiltroDataChiusura);
			}
			parFascicoliFiltroDataChiusura.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoliFiltroDataChiusura);

			SqlParameter parFascicoloCancellaNonVuoto;
			if (_FascicoloCancellaNonVuoto == null)
			{
				parFascicoloCancellaNonVuoto = new SqlParameter("@FascicoloCancellaNonVuoto", DBNull.Value);
			}
			else
			{
				parFascicoloCancellaNonVuoto = new SqlParameter("@FascicoloCancellaNonVuoto", _FascicoloCancellaNonVuoto);
			}
			parFascicoloCancellaNonVuoto.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoloCancellaNonVuoto);

			SqlParameter parFascicoliStoricizza;
			if (_FascicoliStoricizza == null)
			{
				parFascicoliStoricizza = new SqlParameter("@FascicoliStoricizza", DBNull.Value);
			}
			else
			{
				parFascicoliStoricizza = new SqlParameter("@FascicoliStoricizza", _FascicoliStoricizza);
			}
			parFascicoliStoricizza.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parFascicoliStoricizza);

			SqlParameter parLottiStoricizza;
			if (_LottiStoricizza == null)
			{
				parLottiStoricizza = new SqlParameter("@LottiStoricizza", DBNull.Value);
			}
			else
			{
				parLottiStoricizza = new SqlParameter("@LottiStoricizza", _LottiStoricizza);
			}
			parLottiStoricizza.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parLottiStoricizza);

			SqlParameter parLottiCancellaDaDb;
			if (_LottiCancellaDaDb == null)
			{
				parLottiCancellaDaDb = new SqlParameter("@LottiCancellaDaDb", DBNull.Value);
			}
			else
			{
				parLottiCancellaDaDb = new SqlParameter("@LottiCancellaDaDb", _LottiCancellaDaDb);
			}
			parLottiCancellaDaDb.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parLottiCancellaDaDb);

			SqlParameter parTabelleDiBaseStoricizza;
			if (_TabelleDiBaseStoricizza == null)
			{
				parTabelleDiBaseStoricizza = new SqlParameter("@TabelleDiBaseStoricizza", DBNull.Value);
			}
			else
			{
				parTabelleDiBaseStoricizza = new SqlParameter("@TabelleDiBaseStoricizza", _TabelleDiBaseStoricizza);
			}
			parTabelleDiBaseStoricizza.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parTabelleDiBaseStoricizza);

			SqlParameter parLogElaborazione;
			if (_LogElaborazione == null)
			{
				parLogElaborazione = new SqlParameter("@LogElaborazione", DBNull.Value);
			}
			else
			{
				parLogElaborazione = new SqlParameter("@LogElaborazione", _LogElaborazione);
			}
			parLogElaborazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parLogElaborazione);

			SqlParameter parDBCorrente;
			if (_DBCorrente == null)
			{
				parDBCorrente = new SqlParameter("@DBCorrente", DBNull.Value);
			}
			else
			{
				parDBCorrente = new SqlParameter("@DBCorrente", _DBCorrente);
			}
			parDBCorrente.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parDBCorrente);

		}


		/// <summary>
		/// Verifica runs before any parameter is built, so an over-length field throws and no
		/// command is returned. The command has no connection: Insert runs it on the online
		/// database and InsertInBackUp on the backup one.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO BackUpStorico(IdBAckUp, CodiceBackUp, DataEsecuzione, Server, Login, Password, DB, TipoAutenticazione, CartellaBackupIndicizzati, DataInizio, DataFine, CategorieFiltroDataCreazione, CategorieFiltroDataModifica, CategoriaCancellaRecord, ElencoCodiciCategorie, FascicoliStoricizzaManuali, FascicoliStoricizzaAutomatici, FascicoliFiltroDataApertura, FascicoliFiltroDataChiusura, FascicoloCancellaNonVuoto, FascicoliStoricizza, LottiStoricizza, LottiCancellaDaDb, TabelleDiBaseStoricizza, LogElaborazione, DBCorrente) VALUES (@IdBAckUp, @CodiceBackUp, @DataEsecuzione, @Server, @Login, @Password, @DB, @TipoAutenticazione, @CartellaBackupIndicizzati, @DataInizio, @DataFine, @CategorieFiltroDataCreazione, @CategorieFiltroDataModifica, @CategoriaCancellaRecord, @ElencoCodiciCategorie, @FascicoliStoricizzaManuali, @FascicoliStoricizzaAutomatici, @FascicoliFiltroDataApertura, @FascicoliFiltroDataChiusura, @FascicoloCancellaNonVuoto, @FascicoliStoricizza, @LottiStoricizza, @LottiCancellaDaDb, @TabelleDiBaseStoricizza, @LogElaborazione, @DBCorrente)";

			return cmd;
		}

		/// <summary>
		/// Returns the affected row count from TnetSql.ExecuteNonQuery; a failed length check
		/// throws from Verifica instead.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}


		/// <summary>
		/// Every column except the key is overwritten, including columns still null in this object,
		/// so a partly filled entity clears the other columns of its row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The key parameter comes from AddParameters like the others. With a null IdBAckUp the
			// WHERE clause compares with NULL, matches no row, and 0 rows are updated.
			cmd.CommandText = @"UPDATE BackUpStorico SET CodiceBackUp = @CodiceBackUp,DataEsecuzione = @DataEsecuzione,Server = @Server,Login = @Login,Password = @Password, DB = @DB,TipoAutenticazione = @TipoAutenticazione,CartellaBackupIndicizzati = @CartellaBackupIndicizzati,DataInizio = @DataInizio,DataFine = @DataFine,CategorieFiltroDataCreazione = @CategorieFiltroDataCreazione,CategorieFiltroDataModifica = @CategorieFiltroDataModifica,CategoriaCancellaRecord = @CategoriaCancellaRecord,ElencoCodiciCategorie = @ElencoCodiciCategorie,FascicoliStoricizzaManuali = @FascicoliStoricizzaManuali,FascicoliStoricizzaAutomatici = @FascicoliStoricizzaAutomatici,FascicoliFiltroDataApertura = @FascicoliFiltroDataApertura,FascicoliFiltroDataChiusura = @FascicoliFiltroDataChiusura,FascicoloCancellaNonVuoto = @FascicoloCancellaNonVuoto,FascicoliStoricizza = @FascicoliStoricizza,LottiStoricizza = @LottiStoricizza,LottiCancellaDaDb = @LottiCancellaDaDb,TabelleDiBaseStoricizza = @TabelleDiBaseStoricizza,LogElaborazione = @LogElaborazione,DBCorrente = @DBCorrente WHERE IdBAckUp = @IdBAckUp";

			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Builds its own single parameter instead of calling AddParameters, and skips Verifica
		/// because only the key is sent.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter parIdBAckUp;
			if (!_IdBAckUp.HasValue)
			{
				parIdBAckUp = new SqlParameter("@IdBAckUp", DBNull.Value);
			}
			else
			{
				parIdBAckUp = new SqlParameter("@IdBAckUp", _IdBAckUp);
			}
			parIdBAckUp.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parIdBAckUp);
			cmd.CommandText = "DELETE BackUpStorico WHERE IdBAckUp = @IdBAckUp";
			return cmd;

		}

		/// <summary>
		/// Runs on the online database and returns the number of rows deleted.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}


		/// <summary>
		/// Picks the command from IsNew and leaves the flag as it was after the call.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}

		/// <summary>
		/// Makes the same choice as Save but returns the command without running it, so a caller
		/// can execute it on its own connection or inside a command batch.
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
		/// Throws an Exception naming the first field, in declaration order, whose text is longer
		/// than its column size; null and empty strings always pass. For example, a CodiceBackUp of
		/// 51 characters fails with the 50-character message, and a flag holding "SN" fails its
		/// 1-character limit.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodiceBackUp))
			{
				if (_CodiceBackUp.Length > 50)
				{
					throw new Exception("Campo CodiceBackUp: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Server))
			{
				if (_Server.Length > 100)
				{
					throw new Exception("Campo Server: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Login))
			{
				if (_Login.Length > 100)
				{
					throw new Exception("Campo Login: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Password))
			{
				if (_Password.Length > 500)
				{
					throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Db))
			{
				if (_Db.Length > 100)
				{
					throw new Exception("Campo DB: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_TipoAutenticazione))
			{
				if (_TipoAutenticazione.Length > 100)
				{
					throw new Exception("Campo TipoAutenticazione: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_CartellaBackupIndicizzati))
			{
				if (_CartellaBackupIndicizzati.Length > 255)
				{
					throw new Exception("Campo CartellaBackupIndicizzati: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_CategorieFiltroDataCreazione))
			{
				if (_CategorieFiltroDataCreazione.Length > 1)
				{
					throw new Exception("Campo CategorieFiltroDataCreazione: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_CategorieFiltroDataModifica))
			{
				if (_CategorieFiltroDataModifica.Length > 1)
				{
					throw new Exception("Campo CategorieFiltroDataModifica: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_CategoriaCancellaRecord))
			{
				if (_CategoriaCancellaRecord.Length > 1)
				{
					throw new Exception("Campo CategoriaCancellaRecord: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_ElencoCodiciCategorie))
			{
				if (_ElencoCodiciCategorie.Length > 255)
				{
					throw new Exception("Campo ElencoCodiciCategorie: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizzaManuali))
			{
				if (_FascicoliStoricizzaManuali.Length > 1)
				{
					throw new Exception("Campo FascicoliStoricizzaManuali: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizzaAutomatici))
			{
				if (_FascicoliStoricizzaAutomatici.Length > 1)
				{
					throw new Exception("Campo FascicoliStoricizzaAutomatici: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoliFiltroDataApertura))
			{
				if (_FascicoliFiltroDataApertura.Length > 1)
				{
					throw new Exception("Campo FascicoliFiltroDataApertura: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoliFiltroDataChiusura))
			{
				if (_FascicoliFiltroDataChiusura.Length > 1)
				{
					throw new Exception("Campo FascicoliFiltroDataChiusura: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoloCancellaNonVuoto))
			{
				if (_FascicoloCancellaNonVuoto.Length > 1)
				{
					throw new Exception("Campo FascicoloCancellaNonVuoto: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizza))
			{
				if (_FascicoliStoricizza.Length > 1)
				{
					throw new Exception("Campo FascicoliStoricizza: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_LottiStoricizza))
			{
				if (_LottiStoricizza.Length > 1)
				{
					throw new Exception("Campo LottiStoricizza: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_LottiCancellaDaDb))
			{
				if (_LottiCancellaDaDb.Length > 1)
				{
					throw new Exception("Campo LottiCancellaDaDb: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_TabelleDiBaseStoricizza))
			{
				if (_TabelleDiBaseStoricizza.Length > 1)
				{
					throw new Exception("Campo TabelleDiBaseStoricizza: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_DBCorrente))
			{
				if (_DBCorrente.Length > 1)
				{
					throw new Exception("Campo DBCorrente: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}

		/// <summary>
		/// Returns the column size that Verifica uses for a field name, compared case-sensitively:
		/// 50 for CodiceBackUp, 1 for the flag fields, 0 for LogElaborazione, and -1 for any
		/// unlisted name, including IdBAckUp and the date columns. These values must be kept in
		/// step with Verifica by hand.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodiceBackUp")
			{
				return 50;
			}
			if (campo == "Server")
			{
				return 100;
			}
			if (campo == "Login")
			{
				return 100;
			}
			if (campo == "Password")
			{
				return 500;
			}
			if (campo == "DB")
			{
				return 100;
			}
			if (campo == "TipoAutenticazione")
			{
				return 100;
			}
			if (campo == "CartellaBackupIndicizzati")
			{
				return 255;
			}
			if (campo == "CategorieFiltroDataCreazione")
			{
				return 1;
			}
			if (campo == "CategorieFiltroDataModifica")
			{
				return 1;
			}
			if (campo == "CategoriaCancellaRecord")
			{
				return 1;
			}
			if (campo == "ElencoCodiciCategorie")
			{
				return 255;
			}
			if (campo == "FascicoliStoricizzaManuali")
			{
				return 1;
			}
			if (campo == "FascicoliStoricizzaAutomatici")
			{
				return 1;
			}
			if (campo == "FascicoliFiltroDataApertura")
			{
				return 1;
			}
			if (campo == "FascicoliFiltroDataChiusura")
			{
				return 1;
			}
			if (campo == "FascicoloCancellaNonVuoto")
			{
				return 1;
			}
			if (campo == "FascicoliStoricizza")
			{
				return 1;
			}
			if (campo == "LottiStoricizza")
			{
				return 1;
			}
			if (campo == "LottiCancellaDaDb")
			{
				return 1;
			}
			if (campo == "TabelleDiBaseStoricizza")
			{
				return 1;
			}
			if (campo == "LogElaborazione")
			{
				return 0;
			}
			if (campo == "DBCorrente")
			{
				return 1;
			}
			return -1;
		}

		/// <summary>
		/// Reads the highest IdBAckUp in the online table. An empty table gives 0, because isnull
		/// replaces the NULL aggregate.
		/// </summary>
		public static int GetMax()
		{

			// Field<int> requires the column to come back as int; the value then goes through
			// ToString and Convert.ToInt32, which give back the same number.
			return Convert.ToInt32(TnetSql.ExecuteReader(@" SELECT  isnull(max(IdBAckUp),0) AS massimo FROM  BackUpStorico ").Rows[0].Field<int>(0).ToString());
		}

		#region Procedure Cartille Upload

		/// <summary>
		/// Procedura per la navigazione in modalità On Line in backup
		/// </summary>
		public static void SetNavigazioneBackUp(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione)
		{
			// Delegates entirely to TnetSql.SetConnessioneBackUp, where the state is stored;
			// ResetConnessioneBackUp below calls the matching reset.
			TnetSql.SetConnessioneBackUp(NomeServer, NomeDb, login, Password, TipoConnessione);
		}
		public static void ResetConnessioneBackUp()
		{
			TnetSql.ResetConnessioneBackUp();
		}

		/// <summary>
		/// Il metodo verifica che il database passato per parametri sia un database creato con la stessa versione dell'online
		/// </summary>
		public static bool versioneDb(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out double versioneDb, out string error)
		{
			// Both out values are set first, so every return path, the catch included, reports 0
			// and an empty message unless the connection test fails.
			versioneDb = 0;
			error = "";
			try
			{
				// GetStringaConnessione takes the connection type first, unlike this method's own
				// parameter order.
				string connectionString = TnetSql.GetStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
				if (!TnetSql.TestStringaConnessione(connectionString))
				{
					error = "Connessione non valida.";
					return false;
				}
				// The query is sent to the tested connection string, not to the default TnetSql
				// connection.
				DataTable dtVersioneDb = TnetSql.ExecuteReader("SELECT  Versione  FROM  Parametri", string.Empty,
				connectionString);
				// Returns true only when the first row of Parametri holds a value that parses as a
				// double. An empty table or a non-numeric value returns false with versioneDb at 0
				// and the error left empty.
				if ((dtVersioneDb != null) && (dtVersioneDb.Rows.Count > 0) && (double.TryParse(dtVersioneDb.Rows[0][0].ToString(), out versioneDb)))
				{
					return true;
				}
				return false;
			}
			catch (Exception)
			{
				return false;
			}
		}



		#endregion
		/// <summary>
		/// Looks a row up by CodiceBackUp on the online database and returns the first match or
		/// null. If several rows share the code, which one comes first depends on the query.
		/// </summary>
		public static BackUpStorico GetByCodice(
		object par_Codice
	)
		{
			BackUpStorico_Query objBackUpStorico_Query = new BackUpStorico_Query();
			objBackUpStorico_Query.AddWhereUguale("CodiceBackUp", par_Codice);
			BackUpStorico_Collection tmpColl = objBackUpStorico_Query.GetCollection();
			if (tmpColl.Count > 0)
			{
				return tmpColl[0];
			}
			return null;
		}



		//UTILITA
		public string StringaConnessioneBackUp
		{
			// TipoAutenticazione must not be null, since Equals is called on it. The other
			// properties are concatenated as they are; a null one gives an empty segment.
			get
			{
				string strConn = "";

				// Example: Server "srv", DB "arc" and Login "u" give Initial Catalog=arc, User
				// ID=u and Data Source=srv, together with the stored password and the us_english
				// language setting.
				if (TipoAutenticazione.Equals("SQLSERVER") || TipoAutenticazione.Equals(""))
				{
					//Fa l'accesso con l'accesso mediante username e password di SQL Server
					strConn = "Initial Catalog=" + DB + ";Password=" + Password + ";Persist Security Info=True;User ID=" + Login + ";Data Source=" + Server + ";LANGUAGE=us_english;";
				}

				if (TipoAutenticazione.Equals("SQLSERVER_INTSEC"))
				{
					//Facendo la chiamata al datbase mantiene l'uused di windows
					strConn = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + DB + ";Data Source=" + Server + ";LANGUAGE=us_english;";
				}
				// Any other TipoAutenticazione value returns an empty string.
				return strConn;
			}
		}

		/// <summary>
		/// Insert nella tabella di backUpStorico
		/// </summary>
		public int InsertInBackUp()
		{
			// Runs the INSERT from GetInsertCommand on the backup connection string and returns 1
			// on success or -1 on any failure, a Verifica length error included. The exception
			// itself is not passed on.
			try
			{
				TnetSql.ExecuteReader(this.GetInsertCommand(), TnetSql._strConnBackUp);
				return 1;
			}
			catch (Exception)
			{
				return -1;
			}
		}

		/// <summary>
		/// metodo che fa il copy_data sul BackUp
		/// </summary>
		public static void copy_data(string sqlConnBackUp, string table_name_sqlBackUp, DataTable dati)
		{
			// bFreeConnection records whether this call opened the connection, so that only a
			// connection it owns is closed and disposed at the end.
			bool bFreeConnection = false;
			SqlConnection connBackUp = null;
			SqlBulkCopy bulkTask = null;

			//CONNESSIONE IN BACK UP
			if (TnetSql._cnConnBackUp == null)
			{
				// With no shared backup connection, the rows go to the connection string the
				// caller gave, on a new connection owned by this call and outside any transaction.
				connBackUp = new SqlConnection(sqlConnBackUp);
				connBackUp.Open();
				bFreeConnection = true;
				bulkTask = new SqlBulkCopy(connBackUp);
			}
			else
			{
				// With a shared backup connection, the sqlConnBackUp argument is ignored and the
				// bulk copy joins TnetSql.TrConnBackUp, so the rows commit or roll back with that
				// transaction.
				connBackUp = TnetSql._cnConnBackUp;
				bulkTask = new SqlBulkCopy(connBackUp, SqlBulkCopyOptions.Default, TnetSql.TrConnBackUp);
			}

			try
			{
				// A shared connection found closed is opened here, and is then closed and disposed
				// at the end like one created by this call.
				if (connBackUp.State != ConnectionState.Open)
				{
					connBackUp.Open();
					bFreeConnection = true;
				}
				bulkTask.DestinationTableName = table_name_sqlBackUp;

				// Each column is mapped by name to the same name, so the destination needs a
				// column for every DataTable column; column order does not matter.
				foreach (object column in dati.Columns)
				{
					bulkTask.ColumnMappings.Add(column.ToString(), column.ToString());
				}

				// Zero removes the bulk copy time limit, so a large table cannot time out here.
				bulkTask.BulkCopyTimeout = 0;
				bulkTask.WriteToServer(dati);
			}
			catch (Exception ex)
			{
				// The table name is added to the message, but the original exception is not kept
				// as InnerException.
				throw new Exception("Errore in scrittura dati " + table_name_sqlBackUp + ": " + ex.Message);
			}
			finally
			{
				if (bFreeConnection)
				{
					if (connBackUp.State == ConnectionState.Open)
						connBackUp.Close();
					connBackUp.Dispose();
				}
			}
		}

		/// <summary>
		///  Cancella le tabelle di base nel database
		/// </summary>
		public static bool DeleteAllTabelleBase(out string err)
		{
			// Empties the base tables of the backup database. It queues one DROP TABLE for each T_
			// table listed in Tabelle, then the deletion of all rows from CampiTabella and
			// Tabelle, and hands the batch to TnetSql.ExecuteTransactionBackUp. Returns false on
			// any exception; err is never filled.
			err = "";
			try
			{
				// The list of tables comes from the backup database's own Tabelle, so tables
				// defined only online are not touched.
				DataTable dtsource = TnetSql.ExecuteReader(new SqlCommand(@"select *   FROM [Tabelle] "), TnetSql._strConnBackUp);

				TnetSqlCommandCollection bulkCmd = new TnetSqlCommandCollection();
				if (dtsource != null)
				{
					foreach (DataRow dr in dtsource.Rows)
					{
						SqlCommand cmdDrop = new SqlCommand();
						string descrizioneTabella = dr["Descrizione"].ToString();
						// Each dropped table is named T_ followed by the Descrizione text, in
						// square brackets.
						cmdDrop.CommandText = @"DROP TABLE [T_" + descrizioneTabella + "]";
						bulkCmd.AddCommand(cmdDrop);
					}
				}

				//Le tabelle vanno cancellate prima della info della struttura
				//perché quella viene creata all'scirtura della tabella stessa
				// e quindi se la cancello in seguirto non me la cancella
				SqlCommand cmdCampiTabella = new SqlCommand();
				cmdCampiTabella.CommandText = @"Delete from  [CampiTabella] ";
				bulkCmd.AddCommand(cmdCampiTabella);

				SqlCommand cmdTabelle = new SqlCommand();
				cmdTabelle.CommandText = @"Delete from  [Tabelle] ";
				bulkCmd.AddCommand(cmdTabelle);

				TnetSql.ExecuteTransactionBackUp(bulkCmd);
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}

		/// <summary>
		///  Cancella le tabelle delle categorie nel database
		/// </summary>
		public static bool DeleteAllCategorie(out string err)
		{
			// Same scheme as DeleteAllTabelleBase, applied to category tables. It drops each P_
			// table named in the backup's TestataProspettiva, then clears REGOLANOMEFILE,
			// AS_CampiCategorie, AS_Categorie, StrutturaProspettive and finally
			// TestataProspettiva, all in one batch.
			err = "";
			try
			{
				DataTable dtsource = TnetSql.ExecuteReader(new SqlCommand(@"select *   FROM [TestataProspettiva] "), TnetSql._strConnBackUp);

				TnetSqlCommandCollection bulkCmd = new TnetSqlCommandCollection();
				if (dtsource != null)
				{
					foreach (DataRow dr in dtsource.Rows)
					{
						SqlCommand cmdDrop = new SqlCommand();
						string descrizioneTabella = dr["Descrizione"].ToString();
						cmdDrop.CommandText = @"DROP TABLE [P_" + descrizioneTabella + "]";
						bulkCmd.AddCommand(cmdDrop);
					}
				}

				//Le tabelle vanno cancellate prima della info della struttura
				//perché quella viene creata all'scirtura della tabella stessa
				// e quindi se la cancello in seguirto non me la cancella
				SqlCommand cmdRegolaNomeFile = new SqlCommand();
				cmdRegolaNomeFile.CommandText = @"Delete from  [REGOLANOMEFILE] ";
				bulkCmd.AddCommand(cmdRegolaNomeFile);


				SqlCommand cmdCampiCategorie = new SqlCommand();
				cmdCampiCategorie.CommandText = @"Delete from  [AS_CampiCategorie] ";
				bulkCmd.AddCommand(cmdCampiCategorie);

				SqlCommand cmdav_Categorie = new SqlCommand();
				cmdav_Categorie.CommandText = @"Delete from  [AS_Categorie] ";
				bulkCmd.AddCommand(cmdav_Categorie);


				SqlCommand cmdStrutturaProspettive = new SqlCommand();
				cmdStrutturaProspettive.CommandText = @"Delete from  [StrutturaProspettive] ";
				bulkCmd.AddCommand(cmdStrutturaProspettive);

				SqlCommand cmdMastroProspettiva = new SqlCommand();
				cmdMastroProspettiva.CommandText = @"Delete from  [TestataProspettiva] ";
				bulkCmd.AddCommand(cmdMastroProspettiva);

				TnetSql.ExecuteTransactionBackUp(bulkCmd);
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}


		/// <summary>
		/// Checks that a table exists in both databases with compatible columns, and adds to the
		/// backup any column present only online. The backup must not have more columns than the
		/// online table, and every shared column must match in data type and in
		/// CHARACTER_MAXIMUM_LENGTH. The first mismatch sets errore and returns false.
		/// </summary>
		public static bool CompareStrutturaTabelle(string NomeTabella, out string errore)
		{
			errore = "";
			//Verifico l'esistenza in un database temporaneo
			SqlCommand sqlGetSimpleTables = new SqlCommand(@"SELECT name
															FROM dbo.sysobjects
															WHERE id = OBJECT_ID(@NomeTabella) AND type = 'U'");
			// OBJECT_ID receives the name in brackets so that names with spaces resolve; type 'U'
			// limits the match to user tables.
			sqlGetSimpleTables.Parameters.Add(new SqlParameter("@NomeTabella", "[" + NomeTabella + "]"));
			DataTable dtFields = TnetSql.ExecuteReader(sqlGetSimpleTables, TnetSql._strConnBackUp);
			if ((dtFields == null) || (dtFields.Rows.Count == 0))
			{
				errore = "Tabella: '" + NomeTabella + "' non creata nel database di backup. Controllare script creazione.";
				return false;
			}
			//Verifico se c'è nel database corrente
			DataTable dtFieldsOnLine = TnetSql.ExecuteReader(sqlGetSimpleTables);
			// The same command, parameter included, then runs on the default online connection.
			if ((dtFieldsOnLine == null) || (dtFieldsOnLine.Rows.Count == 0))
			{
				errore = "Tabella: '" + NomeTabella + "' non presente nel databse di on line.";
				return false;
			}

			string strSimpleTablesFields = @"SELECT column_name,DATA_TYPE, CHARACTER_MAXIMUM_LENGTH,NUMERIC_PRECISION
				FROM INFORMATION_SCHEMA.columns " +
								 @" WHERE table_name =@NomeTabella ";
			SqlCommand sqlGetFields = new SqlCommand(strSimpleTablesFields);
			// INFORMATION_SCHEMA compares the bare name, so no brackets are added here.
			sqlGetFields.Parameters.Add(new SqlParameter("@NomeTabella", NomeTabella ?? string.Empty));
			dtFields = TnetSql.ExecuteReader(sqlGetFields, TnetSql._strConnBackUp);
			if ((dtFields == null)
				|| (dtFields.Rows.Count == 0))
			{
				errore = "Tabella: '" + NomeTabella + "' non creata nel database di backup. Controllare script creazione.";
				return false;
			}
			dtFieldsOnLine = TnetSql.ExecuteReader(sqlGetFields);
			if ((dtFieldsOnLine == null)
				|| (dtFieldsOnLine.Rows.Count == 0))
			{
				errore = "Tabella: '" + NomeTabella + "' non presente nel database di on line.";
				return false;
			}

			// Example: a table with 12 columns online and 14 in the backup fails here. With 14
			// online and 12 in the backup the check goes on, and the loop below adds the two extra
			// online columns.
			if (dtFieldsOnLine.Rows.Count < dtFields.Rows.Count)
			{
				errore = "Tabella: '" + NomeTabella + "' numero campi non concordi con la create table. Nel databse on line sono stati eliminati dei campi di sistema.";
				return false;
			}

			foreach (DataRow dtrow in dtFieldsOnLine.Rows)
			{
				// The backup column is found by name through DataTable.Select, which compares
				// case-insensitively by default.
				DataRow[] arrCampiTAbelle = dtFields.Select("column_name='" + dtrow["column_name"] + "'");
				if (arrCampiTAbelle == null || arrCampiTAbelle.Count() == 0)
				{
					//Qui dovremo fare un alter table per adeguarla
					try
					{
						string DATA_TYPE = "";
						// Only types with a character length get a size suffix. For example, an
						// online nvarchar column Note of length 80 gives ALTER TABLE T ADD Note
						// nvarchar (80) NULL, while numeric and date columns get no suffix.
						if (dtrow["CHARACTER_MAXIMUM_LENGTH"] != null && !string.IsNullOrEmpty(dtrow["CHARACTER_MAXIMUM_LENGTH"].ToString()))
						{
							DATA_TYPE = "(" + dtrow["CHARACTER_MAXIMUM_LENGTH"].ToString() + ")";
						}
						// The ALTER runs on the backup database through ExecuteScalarBackUp. The
						// new column is always nullable, so the existing backup rows stay valid.
						TnetSql.ExecuteScalarBackUp(
							new SqlCommand(
							string.Format("ALTER TABLE {0} ADD {1} {2} {3} NULL",
							NomeTabella
							, dtrow["column_name"].ToString()
							, dtrow["DATA_TYPE"].ToString().ToLower()
							, DATA_TYPE))
							);
						// An added column skips the type and length comparison below, because it
						// was just created from the online definition.
						continue;
					}
					catch (Exception ex)
					{
						errore = "Tabella: '" + NomeTabella + "' Colonna:'" + dtrow["column_name"] + "' non presente nbel database di backup."+
							Environment.NewLine;
						errore += "Errore mentre si cercava di creare la tabella: " + ex.Message;
						return false;
					}
				}
				// Type names are compared in lower case, so nvarchar against NVARCHAR matches,
				// while nvarchar against varchar fails.
				if (arrCampiTAbelle[0]["DATA_TYPE"].ToString().ToLower() != dtrow["DATA_TYPE"].ToString().ToLower())
				{
					errore = "Tabella: '" + NomeTabella + "' Colonna:'" + dtrow["column_name"] + "' tipi non concordi tra il database on line e il database di backup.";
					return false;
				}
				// Lengths are compared as text. Two NULL lengths, as for int columns, both become
				// empty strings and match.
				if (dtrow["CHARACTER_MAXIMUM_LENGTH"] != null && arrCampiTAbelle[0]["CHARACTER_MAXIMUM_LENGTH"].ToString().ToLower() != dtrow["CHARACTER_MAXIMUM_LENGTH"].ToString().ToLower())
				{
					errore = "Tabella: '" + NomeTabella + "' Colonna:'" + dtrow["column_name"] + "' lunghezze non concordi tra il database on line e il database di backup.";
					return false;
				}
			}
			return true;
		}

		/// <summary>
		/// Refreshes the backup copy of every user table in the backup database, in name order, by
		/// calling InsertInto for each. Names are lowered, then skipped if listed in
		/// tabelleDaEsculdere or prefixed p_ or t_, the prefixes of the tables built by
		/// CreaCategorie and CreaTabelleBase. The first failing table stops the run with its error.
		/// </summary>
		public static bool InsertIntoTabelle(List<string> tabelleDaEsculdere, out string err)
		{
			string nomeTabella = "";
			err = "";
			try
			{
				Dictionary<string, string> dictionaryRelazioni = new Dictionary<string, string>();
				// ConvertAll builds a new list, so the caller's list is not changed. A null list
				// or null entry throws and is reported through the catch.
				tabelleDaEsculdere = tabelleDaEsculdere.ConvertAll(d => d.ToLower());
				//Elenco delle tabelle System
				DataTable dtsource = TnetSql.ExecuteReader(new SqlCommand(@"SELECT distinct  name  FROM sysobjects WHERE xtype = 'U' order by name"), TnetSql._strConnBackUp);

				if (dtsource != null)
				{
					foreach (DataRow dr in dtsource.Rows)
					{
						string tableName = dr["name"].ToString().ToLower();
						nomeTabella = tableName;
						if (tabelleDaEsculdere.Contains(tableName))
						{
							continue;
						}
						// A table name shorter than two characters makes Substring throw, which
						// ends the whole run through the catch.
						if ((tableName.Substring(0, 2) == "p_") || (tableName.Substring(0, 2) == "t_"))
						{
							continue;
						}
						string err1 = "";
						Dictionary<string, string> dictionaryRelazioniLocali = new Dictionary<string, string>();
						if (!InsertInto(tableName, out dictionaryRelazioniLocali, out err1))
						{
							err += err1;
							return false;
						}
						foreach (KeyValuePair<string, string> keyvalue in dictionaryRelazioniLocali)
						{
							// Adding a key already collected from an earlier table throws
							// ArgumentException, which is caught and returns false.
							dictionaryRelazioni.Add(keyvalue.Key, keyvalue.Value);
						}
					}
				}

				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Tabella in elaborazione: '" + nomeTabella + "' Err:" + ex.Message;
				return false;
			}
		}


		/// <summary>
		/// Replaces the backup rows of one table with the online rows. After the structure check,
		/// it drops every backup foreign key that references this table, so the DELETE that follows
		/// cannot be blocked by child rows. The dropped keys are reported in
		/// RelazioniEliminatePerTabella and are not recreated here.
		/// </summary>
		public static bool InsertInto(string nomeTabella, out Dictionary<string, string> RelazioniEliminatePerTabella, out string err)
		{

			err = "";
			RelazioniEliminatePerTabella = new Dictionary<string, string>();
			try
			{
				//Controllo le strutture
				if (!CompareStrutturaTabelle(nomeTabella, out err))
				{
					return false;
				}

				// Lists, from the backup database, the referencing table and constraint name of
				// each foreign key pointing at nomeTabella; distinct collapses a multi-column key
				// to one row.
				SqlCommand cmdFKReferences = new SqlCommand(

					@" SELECT   
						distinct
						[NomeTable] = OBJECT_NAME(pt.parent_object_id), 
						FKTable = OBJECT_NAME(pt.constraint_object_id)
						FROM sys.foreign_key_columns AS pt
						INNER JOIN sys.columns AS pc
						ON pt.parent_object_id = pc.[object_id]
						AND pt.parent_column_id = pc.column_id
						INNER JOIN sys.columns AS rc
						ON pt.referenced_column_id = rc.column_id
						AND pt.referenced_object_id = rc.[object_id]
						WHERE pt.referenced_object_id = OBJECT_ID(@NomeTabella)");
				cmdFKReferences.Parameters.Add(new SqlParameter("@NomeTabella", "[" + nomeTabella + "]"));
				DataTable dtFKREferences = TnetSql.ExecuteReader(cmdFKReferences, TnetSql._strConnBackUp);
				if (dtFKREferences != null)
				{
					foreach (DataRow dtrowFK in dtFKREferences.Rows)
					{
						TnetSql.ExecuteScalarBackUp(new SqlCommand(" ALTER TABLE " + dtrowFK["NomeTable"].ToString() + " DROP CONSTRAINT " + dtrowFK["FKTable"].ToString()));
						// The key joins the referencing table and the constraint with '#', for
						// example Ordini#FK_Ordini_Clienti, and the value is the constraint name.
						RelazioniEliminatePerTabella.Add(dtrowFK["NomeTable"].ToString() + "#" + dtrowFK["FKTable"].ToString(), dtrowFK["FKTable"].ToString());
					}
				}
				// All backup rows are removed before the copy, so rows deleted online do not
				// survive in the backup.
				TnetSql.ExecuteScalarBackUp(
					new SqlCommand(@"delete    FROM  " + nomeTabella)
					);
				// The online read uses the default connection and holds the whole table in memory
				// before the bulk copy.
				DataTable dtOut = TnetSql.ExecuteReader(@"select *   FROM  " + nomeTabella);
				copy_data(TnetSql._strConnBackUp, nomeTabella, dtOut);
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert della tabella: '" + nomeTabella + "'. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// For each base table defined online in Tabelle, creates its T_ table in the backup and,
		/// when bCopiaDati is set, copies its rows. Tables whose Generale flag is not 'S' are
		/// filtered by CodiceDitta, so only that company's rows go across; general tables are
		/// copied whole. The first failure stops the loop and returns false with err filled.
		/// </summary>
		public static bool CreaTabelleBase(bool bCopiaDati, string codDitta, out string err)
		{
			err = "";
			try
			{
				Tabelle_Collection tabelleCollection = Tabelle.GetAllCollection();
				if (tabelleCollection != null)
				{
					foreach (Tabelle recordtabella in tabelleCollection)
					{
						// Field definitions are loaded for each table by its Codice and passed to
						// the create step.
						CampiTabella_Collection dictionaryCampiDB = CampiTabella.GetByCodice(recordtabella.Codice);
						//Richiamo metodo che crea efettivamente la tabella
						if (!CreaNuovaTabellaBaseBackUp(recordtabella, dictionaryCampiDB, out err))
						{
							return false;
						}
						if (bCopiaDati)
						{
							string nomeTabella = "[T_" + recordtabella.Descrizione + "]";
							string sql = @"select *   FROM  " + nomeTabella;
							SqlCommand cmdOut = new SqlCommand();
							// Generale is compared trimmed and in lower case, so "S", "s" and " S
							// " all count as general; a null Generale throws and ends in the
							// catch.
							if (recordtabella.Generale.Trim().ToLower() != "S".ToLower())
							{
								sql += "Where CodiceDitta=@CodiceDitta";
								cmdOut.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
							}
							cmdOut.CommandText = sql;
							DataTable dtOut = TnetSql.ExecuteReader(cmdOut);
							// The destination name keeps its brackets, which SqlBulkCopy accepts
							// as a quoted table name.
							copy_data(TnetSql._strConnBackUp, nomeTabella, dtOut);
						}
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Creates one T_ table from its header record and field list. The field collection is
		/// copied into a List for EntityDinamica.CreaScriptNuovaTabellaBase, and the script runs
		/// through TnetSql.ExecuteTransaction as a one-command batch. Any exception becomes the
		/// errore text and a false result.
		/// </summary>
		private static bool CreaNuovaTabellaBaseBackUp(Tabelle recordTestataTabella, CampiTabella_Collection collCampiDB, out string errore)
		{
			errore = string.Empty;
			bool bEsito = true;
			try
			{
				List<CampiTabella> listaCampi = new List<CampiTabella>();
				foreach (CampiTabella campo in collCampiDB)
				{
					listaCampi.Add(campo);
				}
				TnetSqlCommandCollection bulkCmd = new TnetSqlCommandCollection();
				SqlCommand cmdCreaTabella = EntityDinamica.CreaScriptNuovaTabellaBase(recordTestataTabella, listaCampi);
				bulkCmd.AddCommand(cmdCreaTabella);
				TnetSql.ExecuteTransaction(bulkCmd, false, true);
				bEsito = true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				bEsito = false;
			}
			return bEsito;
		}

		/// <summary>
		/// Category version of CreaNuovaTabellaBaseBackUp. It builds the P_ table script from the
		/// StrutturaProspettive rows with EntityDinamica.CreaScriptNuovaCategoria, runs it as a
		/// one-command batch, and returns false with the exception message on failure.
		/// </summary>
		private static bool CreaNuovaCategoriaBackUp(string NomeTabella, StrutturaProspettive_Collection collStrutturaProspettiva, out string errore)
		{
			errore = string.Empty;
			bool bEsito = true;
			try
			{
				List<StrutturaProspettive> listaCampi = new List<StrutturaProspettive>();
				foreach (StrutturaProspettive campo in collStrutturaProspettiva)
				{
					listaCampi.Add(campo);
				}
				TnetSqlCommandCollection bulkCmd = new TnetSqlCommandCollection();
				SqlCommand cmdCreaCategoria = EntityDinamica.CreaScriptNuovaCategoria(NomeTabella, listaCampi, false);
				bulkCmd.AddCommand(cmdCreaCategoria);
				TnetSql.ExecuteTransaction(bulkCmd, false, true);
				bEsito = true;
			}
			catch (Exception ex)
			{
				errore = ex.Message;
				bEsito = false;
			}
			return bEsito;
		}

		/// <summary>
		/// Creates one backup category table for each TestataProspettiva record read online, named
		/// from the record's Descrizione, and stops at the first table that cannot be created. No
		/// data is copied here; category rows reach the backup through StoricizzaRecord.
		/// </summary>
		public static bool CreaCategorie(out string err)
		{
			err = "";
			try
			{
				TestataProspettiva_Collection collCategorie = TestataProspettiva.GetAllCollection();
				if (collCategorie != null)
				{
					foreach (TestataProspettiva recordCategoria in collCategorie)
					{
						StrutturaProspettive_Collection collCampiCategoria = StrutturaProspettive.GetByCodice(recordCategoria.Codice);
						CampiTabella_Collection dictionaryCampiDB = CampiTabella.GetByCodice(recordCategoria.Codice);
						if (!CreaNuovaCategoriaBackUp(recordCategoria.Descrizione, collCampiCategoria, out err))
						{
							return false;
						}
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Runs CompareStrutturaTabelle on nine fixed tables in turn and stops at the first that
		/// fails. Because the comparison adds missing columns to the backup, this also brings those
		/// backup tables in line with the online structure. copy_data maps every column by name, so
		/// later copies into these tables depend on it.
		/// </summary>
		public static bool BackUpVerificaTabelleFisse(out string err)
		{
			err = "";
			try
			{
				if (!CompareStrutturaTabelle("BUS_SalvataggioDoc", out err))
				{
					return false;
				}

				//TABELLE DELLE NOTIFICHE

				if (!CompareStrutturaTabelle("FE_Consolle", out err))
				{
					return false;
				}
				if (!CompareStrutturaTabelle("FE_Consolle_Notifiche", out err))
				{
					return false;
				}
				if (!CompareStrutturaTabelle("MultiFile_Associazione", out err))
				{
					return false;
				}

				//TABELLE DEI FASCICOLI
				if (!CompareStrutturaTabelle("Fascicoli_Corpo", out err))
				{
					return false;
				}
				if (!CompareStrutturaTabelle("Fascicoli_Testa", out err))
				{
					return false;
				}

				//TABELLE DEI LOTTI
				if (!CompareStrutturaTabelle("AS_Lotti_Corpo", out err))
				{
					return false;
				}
				if (!CompareStrutturaTabelle("AS_Lotti_Testata", out err))
				{
					return false;
				}

				//TABELLE DEI VARI
				if (!CompareStrutturaTabelle("BUS_FascicoliAutomatici", out err))
				{
					return false;
				}


				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di controllo delle tabelle create. Err:" + ex.Message;
				return false;
			}
		}
		/// <summary>
		/// Faccio il BackUp dei fascicoli
		/// </summary>
		public static bool BackFascicoli(
		string codDitta
		, DateTime par_DataInizio, DateTime par_DataFine
		, bool FascicoliStoricizzaManuali
		, bool FascicoliStoricizzaAutomatici
		, bool FascicoliFiltroDataApertura
		, bool FascicoloCancellaNonVuoto
		, out string err)
		{
			// Copies to the backup the company's folder headers in the date window, then each
			// folder's body rows. When FascicoloCancellaNonVuoto is set, it also deletes both from
			// the online database, folder by folder. A failure midway returns false, with the
			// earlier folders already processed.
			err = "";
			try
			{
				SqlCommand sqlSelectFascicoli = new SqlCommand();
				string strSelect = "Select *    FROM Fascicoli_Testa  WHERE    CodiceDitta=@CodiceDitta";
				//R005
				if (FascicoliFiltroDataApertura)
				{
					// The window is inclusive at both ends. It applies to the opening date when
					// FascicoliFiltroDataApertura is set, and to the closing date otherwise.
					strSelect += " AND  DATAAPERTURA >=@dtInizio AND DATAAPERTURA<=@dtFine";
				}
				else
				{
					strSelect += " AND  DATACHIUSURA >=@dtInizio AND DATACHIUSURA<=@dtFine";
				}

				//R006
				if (!((FascicoliStoricizzaManuali) && (FascicoliStoricizzaAutomatici)))
				{
					//Entro se ho un filtro su uno delle due
					if (FascicoliStoricizzaManuali)
					{
						// Both manual and automatic flags set, or both clear, add no filter; only
						// manual adds Automatico='N'; only automatic adds Automatico='S'. For
						// example, manual true and automatic false keeps manual folders only.
						strSelect += " AND  Automatico ='N'";
					}
					if (FascicoliStoricizzaAutomatici)
					{
						strSelect += " AND  Automatico='S'";
					}
				}
				// Both dates are compared as given, so an end date with a zero time part excludes
				// later times on that day.
				SqlParameter parDatainizio = new SqlParameter("@dtInizio", par_DataInizio);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				sqlSelectFascicoli.Parameters.Add(parDatainizio);

				SqlParameter parDataFine = new SqlParameter("@dtFine", par_DataFine);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				sqlSelectFascicoli.Parameters.Add(parDataFine);


				sqlSelectFascicoli.CommandText = strSelect;
				sqlSelectFascicoli.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				DataTable dtElencoFascicoli = TnetSql.ExecuteReader(sqlSelectFascicoli);

				// All headers are bulk-copied before any body row, so each folder's header is
				// already in the backup when its body rows arrive.
				copy_data(TnetSql._strConnBackUp, "Fascicoli_Testa", dtElencoFascicoli);

				//Mi prendo i documenti di corpo
				foreach (DataRow dr in dtElencoFascicoli.Rows)
				{

					// Body rows are matched by the folder's codice value, written directly into
					// the SQL text.
					string selectCorpo = "select *	" +
						" from Fascicoli_Corpo" +
						" where [CodFascicolo]=" + dr["codice"].ToString();

					DataTable dtFascicolo_Corpo = TnetSql.ExecuteReader(new SqlCommand() { CommandText = selectCorpo });
					copy_data(TnetSql._strConnBackUp, "Fascicoli_Corpo", dtFascicolo_Corpo);

					if (FascicoloCancellaNonVuoto)
					{
						//Qui devo cancellare Fascicoli_Corpo e Fascicoli_Testa
						string deleteCorpo = "delete	" +
						" from Fascicoli_Corpo" +
						" where [CodFascicolo]=" + dr["codice"].ToString();

						// Each folder's body rows are deleted before its header, the reverse of
						// the order in which they were copied.
						TnetSql.ExecuteScalar(deleteCorpo);

						string deleteTesta = "delete	" +
							" from Fascicoli_Testa" +
							" where [Codice]=" + dr["codice"].ToString();

						TnetSql.ExecuteScalar(deleteTesta);
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Faccio il BackUp dei lotti
		/// </summary>
		public static bool BackUpLotti(
			string codDitta
			, string CartellaBackupIndicizzati
			, DateTime par_DataInizio, DateTime par_DataFine
			, bool bCancellaLotto
			, bool bCancellaDocumenti
			, string CodiceBackUp

			, ref List<Documento> listaNotifiche
			, ref List<Documento> listaDocumentiToDelete
			, out string err
			, ref string LogBackUpLotti
			)
		{
			// Archives the closed lots of one company in the date window. For each lot, it copies
			// the body rows, moves the lot folder, then runs StoricizzaCategoriaInLotto twice:
			// first to move files, then to copy records. Only if both passes succeed does it
			// commit the backup transaction, fill the caller's lists, optionally delete online
			// rows and remove local files; otherwise it rolls back and undoes that lot's partial
			// backup state.
			err = "";
			try
			{
				// Lot folders land in a LOTTI subfolder of the indexed-backup folder, one
				// Lotto_<CodDescrittivo> folder per lot.
				string Destinazione = CartellaBackupIndicizzati + @"\LOTTI";

				//R009
				SqlCommand sqlSelectLotti = new SqlCommand();
				// Selects lots not yet marked Storicizzato='S' and not in state 'A', that are
				// either in state 'F' or carry a StatoDocEasy or ID_LavorazioneFenberia value,
				// closed within the inclusive window.
				string strSelectLotti = @" Select   * from AS_Lotti_Testata 
									   where   ([Storicizzato]is null or storicizzato<>'S') and  Stato<>'A' and (Stato='F' or StatoDocEasy is not null or ID_LavorazioneFenberia is not null)   and    CodiceDitta=@CodiceDitta AND DataChiusura>=@dtInizio AND DataChiusura<=@dtFine";
				SqlParameter parDatainizio = new SqlParameter("@dtInizio", par_DataInizio);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				sqlSelectLotti.Parameters.Add(parDatainizio);

				SqlParameter parDataFine = new SqlParameter("@dtFine", par_DataFine);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				sqlSelectLotti.Parameters.Add(parDataFine);

				SqlParameter parCodiceDitta = new SqlParameter("@CodiceDitta", codDitta ?? string.Empty);
				sqlSelectLotti.Parameters.Add(parCodiceDitta);


				sqlSelectLotti.CommandText = strSelectLotti;

				DataTable dtElencoLotti = TnetSql.ExecuteReader(sqlSelectLotti);
				// All selected headers are copied before the per-lot transactions begin. The
				// failure branch below therefore deletes a failed lot's header from the backup
				// explicitly.
				copy_data(TnetSql._strConnBackUp, "AS_Lotti_Testata", dtElencoLotti);
				int numeroElencoLotti;
				//Cartella di partenza lotti
				LogBackUpLotti += "Storicizzati numero lotti:" + (numeroElencoLotti = dtElencoLotti.Rows.Count).ToString() + " in AS_Lotti_Testata.  " + Environment.NewLine;
				// The source base folder and the security switch are read once for the whole run.
				string CartellaPartenza = ASFD_Parametri.GetPathBaseLottiFirmati();
				bool bSicurezzaAbilitata = Parametri.GetSicurezzaAbilitata();
				//Mi prendo i documenti di corpo
				foreach (DataRow drLotto in dtElencoLotti.Rows)
				{

					//Apro la transazione prima di caricare i dati di corpo
					//e quindi prima di spostarmi nelle vari categorie
					TnetSql.BeginTransaction(TnetSql._strConnBackUp);

					//Read the dynamic Category
					LogBackUpLotti += "Elaborazione lotto: " + drLotto["codice"].ToString() + ".  " + Environment.NewLine;
					// Reads the body rows of this lot only, from the online database.
					string selectCorpo = @" select * from AS_Lotti_Corpo where codLotto=" + drLotto["codice"].ToString();

					DataTable dtLotto_Corpo = TnetSql.ExecuteReader(new SqlCommand() { CommandText = selectCorpo });
					// This copy runs after BeginTransaction. If a shared backup connection is in
					// place, copy_data enlists the copy in TnetSql.TrConnBackUp, so a rollback of
					// the lot undoes it.
					copy_data(TnetSql._strConnBackUp, "AS_Lotti_Corpo", dtLotto_Corpo);
					LogBackUpLotti += "Storicizzati numero campi lotto:" + (numeroElencoLotti = dtLotto_Corpo.Rows.Count).ToString() + " in AS_Lotti_Corpo.  " + Environment.NewLine;
					// Distinct category codes of the lot's body rows; each becomes one round of
					// StoricizzaCategoriaInLotto.
					DataTable dtCategorie = dtLotto_Corpo.DefaultView.ToTable(true, "CodCategoria");
					// Example: with base path P and CodDescrittivo 42, the source folder is
					// P\Lotto_42 and the destination is
					// <CartellaBackupIndicizzati>\LOTTI\Lotto_42.
					string CartellaPartenzaLotto = CartellaPartenza + "\\Lotto_" + drLotto["CodDescrittivo"].ToString();
					//Sposto la cartella del lotto su online
					WindowsImpersonationContext impersonationContext = null;

					//Dati per fare l'imperso
					if (bSicurezzaAbilitata)
					{
						// With security enabled, the folder work runs as the configured user. A
						// failed login ends the whole run with false, after undoing any context
						// that was returned.
						if (!Lanveren.BusinessObject.Utilities.Utility.ClsUtilityImpesonate.ImpersonateValidUser(Parametri.GetSicurezzaUtente(), Parametri.GetSicurezzaDominio()
						       , Parametri.GetSicurezzaPassword(), ref impersonationContext))
						{
							err += "Errore in fase di login utente impersoninificato.";
							if (impersonationContext != null)
							{
								impersonationContext.Undo();
							}
							return false;
						}
					}
					// A missing lot folder is only logged; the lot still goes on to its
					// categories.
					if (System.IO.Directory.Exists(CartellaPartenzaLotto))
					{
						try
						{
							string pathDest = Destinazione + "\\Lotto_" + drLotto["CodDescrittivo"].ToString();
							//Qui faccio la copy
							DirectoryCopy(CartellaPartenzaLotto, pathDest, true);
							// DirectoryCopy does not overwrite existing files, so a destination
							// folder left by an earlier run makes the copy fail. The source folder
							// is deleted only after the whole copy has succeeded.
							LogBackUpLotti += "Storicizzati  lotto. Copiato Path: '" + CartellaPartenzaLotto + "' in  Path: '" + pathDest + "'" + Environment.NewLine;
							//A che punto cancello la cartella di partenza

							System.IO.Directory.Delete(CartellaPartenzaLotto, true);
							LogBackUpLotti += "Storicizzati  lotto. Cancellato Path: '" + CartellaPartenzaLotto + "'." + Environment.NewLine;

						}
						catch
						{
							// Any error while copying or deleting the folder ends the whole run
							// with false.
							err += "Errore in fase di copia cartella di lotto. Back Lotti sopeso. ";
							return false;
						}
					}
					else
					{
						LogBackUpLotti += "Storicizzati  lotto.  Path: '" + CartellaPartenzaLotto + "' non trovato." + Environment.NewLine;
					}
					// Impersonation is undone before the category work, so the file copies made by
					// SpostaFile run without the impersonated identity.
					if (impersonationContext != null)
					{
						impersonationContext.Undo();
					}

					// bDocumentiInLottoArchiviati starts true for each lot and is cleared together
					// with the pass result when a category fails.
					bool bSpostamentoRecordCategoriaInStoricoOk = true;
					//R017
					bool bDocumentiInLottoArchiviati = true;

					//Creo una lista di documenti per ogni categoria
					List<Documento> documentCategoria = new List<Documento>();
					//Creo una lista di notifiche document
					List<Documento> documentNotifiche = new List<Documento>();
					//Creo una lista dei file da spostare sul online ed eliminare in locale
					List<Documento> documentiElaborati = new List<Documento>();
					// Questo giro serve per analizzare tutti i campi di tutte le categorie
					// prima di elaborarle singolarmente in base alla categoria
					// Questo serve perché magari nella prima metto l'obbligatorietà del doc nell'altra no
					// e quindi so già che il doc è firmato
					if (StoricizzaCategoriaInLotto(
						codDitta
						, CartellaBackupIndicizzati
						, bCancellaLotto
						, CodiceBackUp
						, true, false
						, ref documentNotifiche
						, ref documentCategoria
						, ref documentiElaborati
						, ref err
						, ref LogBackUpLotti
						, sqlSelectLotti, drLotto, dtLotto_Corpo, dtCategorie, ref bDocumentiInLottoArchiviati))
					{
						// The first pass copies files only (bSpostaFile true, bSpostaRecord
						// false); the second copies records only. Records therefore reach the
						// backup only after every file of every category in the lot was found. The
						// two lists are reset before the second pass; documentiElaborati is kept,
						// and only the record pass adds to it.
						documentCategoria = new List<Documento>();
						documentNotifiche = new List<Documento>();
						bSpostamentoRecordCategoriaInStoricoOk = StoricizzaCategoriaInLotto(
							codDitta
							, CartellaBackupIndicizzati
							, bCancellaLotto
							, CodiceBackUp
							, false, true
							, ref documentNotifiche
							, ref documentCategoria
							, ref documentiElaborati
							, ref err
							, ref LogBackUpLotti
							, sqlSelectLotti, drLotto, dtLotto_Corpo, dtCategorie, ref bDocumentiInLottoArchiviati);
					}
					else
					{
						// A failed file pass skips the record pass and sends the lot to the
						// rollback branch.
						bSpostamentoRecordCategoriaInStoricoOk = false;
					}
					//Mi creo una variabile che mi dice se ha elaborato tutte le variabili delle varie categorie
					//Se ne manca anche una non vado a fare le cancellazioni o commitTransaction
					if (bSpostamentoRecordCategoriaInStoricoOk)
					{
						// The commit comes first, and the online deletions and file removals that
						// follow run outside the backup transaction, only for a lot whose backup
						// copy is already committed.
						TnetSql.CommitTransactionBackUp();
						listaDocumentiToDelete.AddRange(documentCategoria);
						//R016
						listaNotifiche.AddRange(documentNotifiche);
						//Cancello i record della categoria su on line					
						//R015
						foreach (DataRow dr in dtCategorie.Rows)
						{
							// Body rows are deleted for each category only when bCancellaLotto is
							// set; a CodCategoria that does not parse as int is skipped.
							int codCategoria = 0;
							if (int.TryParse(dr["CodCategoria"].ToString(), out codCategoria))
							{
								//R014
								if (bCancellaLotto)
								{
									//cancello i corpi lotto che hanno codcategoria
									TnetSql.ExecuteNonQuery("delete  FROM   AS_Lotti_Corpo " +
									" Where codLotto=" + drLotto["codice"].ToString() + " And CodCategoria=" + codCategoria);
									LogBackUpLotti += "Storicizzati  lotto. Cancellati record in AS_Lotti_Corpo ." + Environment.NewLine;
								}
							}
						}

						//R017
						if (bDocumentiInLottoArchiviati)
						{
							//Cancello la testata del lotto su on line
							string cmdAggiornaRecordstorico = @" update  AS_Lotti_Testata set Storicizzato='S' where codice=" + drLotto["codice"].ToString();
							// The header is marked archived online even when bCancellaLotto is not
							// set, so the next run's selection skips this lot.
							TnetSql.ExecuteNonQuery(new SqlCommand() { CommandText = cmdAggiornaRecordstorico });
							if (bCancellaLotto)
							{
								TnetSql.ExecuteNonQuery("delete  FROM   AS_Lotti_Testata " +
								" Where codice=" + drLotto["codice"].ToString());
								LogBackUpLotti += "Storicizzati  lotto. Cancellato lotto  in AS_Lotti_Testata ." + Environment.NewLine;
							}
						}
						//ELIMINO I FILE FISICi
						//R018
						CancellaFileFisici(documentiElaborati);
					}
					else
					{
						// The rollback undoes the work that joined the lot's transaction. The
						// deletes below remove from the backup the header, which was copied before
						// the transaction, and the lot's body rows.
						TnetSql.RollbackTransactionBackUp(TnetSql.TrConnBackUp);

						//Qui bisogna eliminare quello che ha trasferito
						//Ha copiato ma in modo non corretto
						//R019
						TnetSql.ExecuteScalarBacKUp(" delete AS_Lotti_Corpo where codLotto=" + drLotto["codice"].ToString(), TnetSql._strConnBackUp);
						TnetSql.ExecuteScalarBacKUp("delete AS_Lotti_Testata where codice=" + drLotto["codice"].ToString(), TnetSql._strConnBackUp);
						// For each category among the processed documents, sets the online rows
						// back to Storicizzato='N' and removes their backup copies, reversing
						// StoricizzaRecord. After a failed file pass this list is empty, since
						// only the record pass fills it, so nothing runs here.
						var distinctIdCategoria = documentiElaborati.Select(x => x.idCategoria.ToString()).Distinct();
						foreach (string stridcat in distinctIdCategoria)
						{
							//R020
							int idCat = Convert.ToInt32(stridcat);
							// Joins the ids with commas, for example 10,11,15, for the IN lists
							// below.
							List<string> idCampicategoriaSelezionate = documentiElaborati.Where(x => x.idCategoria == idCat).Select(y => y.idDocumento.ToString()).ToList();
							string StrIdCampicategoriaSelezionate = string.Join(",", idCampicategoriaSelezionate.ToArray());
							TestataProspettiva recordCategoriaTo = TestataProspettiva.GetByPk(idCat);
							string nomeTabellaA = "[P_" + recordCategoriaTo.Descrizione + "]";
							// The online update also writes CodiceBackUp into [Codice backup], so
							// the rows set back to 'N' still carry this run's code.
							TnetSql.ExecuteScalar("update  " + nomeTabellaA + "SET [Storicizzato]= 'N', [Codice backup]='" + CodiceBackUp + "'  WHERE idcampo in  (" + StrIdCampicategoriaSelezionate + ")");
							TnetSql.ExecuteScalarBacKUp("delete   from " + nomeTabellaA + "  WHERE idcampo in  (" + StrIdCampicategoriaSelezionate + ")", TnetSql._strConnBackUp);
						}
					}
				}
				// Returns true even when some lots were rolled back; their failures appear only in
				// LogBackUpLotti and in the err text filled by StoricizzaRecord.
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}
		/// <summary>
		/// Deletes the local files of archived documents: the indexed file under the indexed base
		/// path and, for documents whose signature flag is "S", the .p7m and .tsd files under the
		/// signed base path. Missing files are skipped; a delete error propagates to the caller.
		/// </summary>
		private static void CancellaFileFisici(List<Documento> listaDocumentiElaborati)
		{
			//QUI VADO A CANCELLARE I FILE FISICI
			//1-Cancello il file indicizzato
			//2-Se firmato cancello i file sulla cartella firmati.
			string cartellaIndicizzati = Parametri.GetPathBaseFileIndicizzati();
			string cartellaFirmati = ASFD_Parametri.GetPathBaseFileFirmati();
			foreach (Documento documento in listaDocumentiElaborati)
			{
				// nomeFile holds the PathFile value read from the category row, a path relative to
				// the base folder.
				string nomeFileIndicizzato = cartellaIndicizzati + @"\" + documento.nomeFile;
				if (File.Exists(nomeFileIndicizzato))
				{
					File.Delete(nomeFileIndicizzato);
				}
				//R018
				if (documento.nomeFileFirmato.Trim() == "S")
				{

					//Estraggo il vero nome del file firmato
					string nomeFIleFirmati = documento.nomeFile.Replace("Cartella Indicizzati", "Cartella Firmati");
					// The signed file keeps the indexed relative path, with "Cartella Indicizzati"
					// replaced by "Cartella Firmati" and the extension added; for example,
					// Cartella Indicizzati\a.pdf becomes Cartella Firmati\a.pdf.p7m.
					if (File.Exists(cartellaFirmati + @"\" + nomeFIleFirmati + ".p7m"))
					{
						File.Delete(cartellaFirmati + @"\" + nomeFIleFirmati + ".p7m");
					}
					if (File.Exists(cartellaFirmati + @"\" + nomeFIleFirmati + ".tsd"))
					{
						File.Delete(cartellaFirmati + @"\" + nomeFIleFirmati + ".tsd");
					}
				}
			}
		}

		/// <summary>
		/// Runs StoricizzaRecord for every category of one lot, limited to the lot's document ids.
		/// A failing category clears both the return value and bDocumentiInLottoArchiviati, but the
		/// loop goes on, so every category is tried and logged before the caller decides whether to
		/// commit or roll back.
		/// </summary>
		private static bool StoricizzaCategoriaInLotto(
			string codDitta
			, string CartellaBackupIndicizzati
			, bool bCancellaLotto
			, string CodiceBackUp
			, bool bSpostaFile
			, bool bSpostaRecord
			, ref List<Documento> listaNotifiche
			, ref List<Documento> listaDocumentiToDelete
			, ref List<Documento> listaDocumentiElaborati
			, ref string err
			, ref string LogBackUpLotti
			, System.Data.SqlClient.SqlCommand cmdsqlSelect, DataRow drLotto, DataTable dtElencoLottiCampi, DataTable dtCatgeorie, ref bool bDocumentiInLottoArchiviati)
		{
			bool bStandardOutcome = true;
			foreach (DataRow dr in dtCatgeorie.Rows)
			{
				int codcategoria = 0;
				// A category code that does not parse as int is skipped without counting as a
				// failure.
				if (int.TryParse(dr["CodCategoria"].ToString(), out codcategoria))
				{
					TestataProspettiva recordCategoria = TestataProspettiva.GetByPk(codcategoria);
					string nomeTabella = "[P_" + recordCategoria.Descrizione + "]";
					// Collects the CodCampo values of the lot's body rows in this category,
					// compared as text. The list cannot be empty, since the category code came
					// from those same rows.
					List<string> idCampicategoriaSelezionate = (from y in
																	   dtElencoLottiCampi.AsEnumerable().Where(
																		   r => r.Field<int>("CodCategoria").ToString() == codcategoria.ToString())
																   select y.Field<int>("CodCampo").ToString()
											   ).ToList();
					string sqlElencoDocumenti = "select IdCampo,[Padre Revisione] as rev    FROM  " + nomeTabella + "  WHERE idcampo in  (" + string.Join(", ", idCampicategoriaSelezionate.ToArray()) + ")";
					// The lot selection command is reused only as a carrier: its text is replaced,
					// and the parameters it already holds are not referenced by the new text.
					cmdsqlSelect.CommandText = sqlElencoDocumenti;
					DataTable dt = TnetSql.ExecuteReader(cmdsqlSelect);
					if (bSpostaFile)
					{
						LogBackUpLotti = LogBackUpLotti + @"Storicizzazione   lotto.  Storicizzazione file  della  categoria: '" + codcategoria.ToString() + "'." + Environment.NewLine;
					}
					else
					{
						LogBackUpLotti = LogBackUpLotti + @"Storicizzazione   lotto.  Storicizzazione record della categoria: '" + codcategoria.ToString() + "'." + Environment.NewLine;
					}

					bool bDeleteElencoDocAfterStore = (bCancellaLotto && bCancellaLotto);
					// StoricizzaRecord is told to stop at the first missing file, so the lot fails
					// as a whole rather than being partly archived.
					if (!StoricizzaRecord(codcategoria
						, codDitta, ref listaNotifiche, nomeTabella, dt
						, CartellaBackupIndicizzati, bDeleteElencoDocAfterStore, CodiceBackUp
						, bSpostaFile, bSpostaRecord, true
						, ref listaDocumentiToDelete, ref listaDocumentiElaborati, ref err, ref LogBackUpLotti))
					{
						bDocumentiInLottoArchiviati = false;
						bStandardOutcome = false;
					}
				}
			}
			return bStandardOutcome;
		}


		/// <summary>
		/// Storicizzo le categorie
		/// </summary>
		/// <param name="listaNotifiche">Lista documenti di tipo notifica</param>
		public static bool BackUpCategorie(int codcategoria
			, string codDitta
			, DateTime par_DataInizio, DateTime par_DataFine, bool bDataCreazione
			, ref List<Documento> listaNotifiche
			, string PathDestinazione
			, bool bcancellaDocumenti
			, string CodiceBackUp
			, ref List<Documento> listaDocumentiToDelete
			, out string err, ref string LogBackUpCategorie)
		{
			// Archives the documents of one category that are archivable, not yet archived, of the
			// given company, last revision, not checked out and not in any lot, filtered on
			// creation or last-modification date within the inclusive window. Files and records go
			// through one StoricizzaRecord call that does not stop at missing files; documents
			// with missing files are skipped and logged. Local files are removed only when that
			// call returns true.
			err = "";
			try
			{
				SqlCommand cmdsqlSelect = new SqlCommand();
				TestataProspettiva recordCategoria = TestataProspettiva.GetByPk(codcategoria);
				// Category tables are named P_ followed by the category's Descrizione, in square
				// brackets.
				string nomeTabella = "[P_" + recordCategoria.Descrizione + "]";
				LogBackUpCategorie = LogBackUpCategorie + "Storicciazione categoria : '" + recordCategoria.Descrizione + "'." + Environment.NewLine;
				// The right outer join keeps every category row and leaves the lot columns NULL
				// for rows that are in no lot; the filter on AS_Lotti_Testata.Codice is null below
				// keeps only those rows.
				string sqlElencoDocumenti = "select IdCampo,[Padre Revisione] as rev       from AS_Lotti_Testata INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto  RIGHT OUTER JOIN " + nomeTabella + " ON AS_Lotti_Corpo.CodCampo =" + nomeTabella + ".IdCampo";
				//R008
				sqlElencoDocumenti = sqlElencoDocumenti + " WHERE " + nomeTabella + ".[Storicizzabile]='S'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[Storicizzato]='N'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[CodiceDitta]=@CodiceDitta";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[Ultima Revisione]='S'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[UtenteFileEstratto]='' ";
				sqlElencoDocumenti += " AND AS_Lotti_Testata.Codice is null ";
				// bDataCreazione chooses DataCreazione, otherwise DataUltimaModifica, for both
				// bounds.
				string TestoCampoDataFiltro = nomeTabella + ".[DataCreazione]";
				if (!bDataCreazione)
				{
					TestoCampoDataFiltro = nomeTabella + ".[DataUltimaModifica]";
				}
				sqlElencoDocumenti = sqlElencoDocumenti + " AND " + TestoCampoDataFiltro + ">=@dtInizio";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND " + TestoCampoDataFiltro + "<=@dtFine";

				SqlParameter parDatainizio = new SqlParameter("@dtInizio", par_DataInizio);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				cmdsqlSelect.Parameters.Add(parDatainizio);

				SqlParameter parDataFine = new SqlParameter("@dtFine", par_DataFine);
				parDatainizio.SqlDbType = System.Data.SqlDbType.DateTime;
				cmdsqlSelect.Parameters.Add(parDataFine);
				cmdsqlSelect.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				cmdsqlSelect.CommandText = sqlElencoDocumenti;
				DataTable dt = TnetSql.ExecuteReader(cmdsqlSelect);
				LogBackUpCategorie = LogBackUpCategorie + "Storicciazione categoria : '" + recordCategoria.Descrizione + " Numero record da storicizzare: " + dt.Rows.Count.ToString() + "." + Environment.NewLine;
				List<Documento> docElaborati = new List<Documento>();
				if (StoricizzaRecord(codcategoria
					, codDitta, ref listaNotifiche, nomeTabella, dt
					, PathDestinazione, bcancellaDocumenti, CodiceBackUp
					, true, true, false
					, ref listaDocumentiToDelete, ref docElaborati, ref err, ref LogBackUpCategorie))
				{
					// Only documents whose records were copied are in docElaborati, so the files
					// of skipped documents stay in place.
					CancellaFileFisici(docElaborati);
					return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Storicizzo le notifiche
		/// </summary>
		/// <param name="listaNotifiche">Lista documenti di tipo notifica</param>
		public static bool BackUpNotifiche(int codcategoria
			, string codDitta
			, string listaNotifiche
			, string PathDestinazione
			, bool bcancellaDocumenti
			, string CodiceBackUp

			, ref List<Documento> listaDocumentiToDelete
			, out string err, ref string LogBackUpNotifiche)
		{
			// Archives notification documents of one category whose ids the caller passes as
			// comma-separated text, such as 5,9,12. It applies the same eligibility filters as
			// BackUpCategorie but no date window. Notifications found while archiving are gathered
			// into a local list that is not returned.
			err = "";
			try
			{
				SqlCommand cmdsqlSelect = new SqlCommand();
				TestataProspettiva recordCategoria = TestataProspettiva.GetByPk(codcategoria);
				string nomeTabella = "[P_" + recordCategoria.Descrizione + "]";
				LogBackUpNotifiche = LogBackUpNotifiche + "Storicciazione notifiche : '" + recordCategoria.Descrizione + "'." + Environment.NewLine;
				string sqlElencoDocumenti = "select IdCampo,[Padre Revisione] as rev       from AS_Lotti_Testata INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto  RIGHT OUTER JOIN " + nomeTabella + " ON AS_Lotti_Corpo.CodCampo =" + nomeTabella + ".IdCampo";
				sqlElencoDocumenti = sqlElencoDocumenti + " WHERE " + nomeTabella + ".[Storicizzabile]='S'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[Storicizzato]='N'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[CodiceDitta]=@CodiceDitta";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[Ultima Revisione]='S'";
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[UtenteFileEstratto]='' ";
				// listaNotifiche is written into the IN list as text, so it must hold integers
				// separated by commas; an empty value makes the query fail and the method return
				// false.
				sqlElencoDocumenti = sqlElencoDocumenti + " AND  " + nomeTabella + ".[IdCampo] in (" + listaNotifiche + ")";
				cmdsqlSelect.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				cmdsqlSelect.CommandText = sqlElencoDocumenti;
				DataTable dt = TnetSql.ExecuteReader(cmdsqlSelect);
				LogBackUpNotifiche = LogBackUpNotifiche + "Storicciazione categoria : '" + recordCategoria.Descrizione + " Numero record da storicizzare: " + dt.Rows.Count.ToString() + "." + Environment.NewLine;
				List<Documento> documentNotifiche = new List<Documento>();
				List<Documento> documentiElaborati = new List<Documento>();
				if (StoricizzaRecord(codcategoria
					, codDitta, ref documentNotifiche, nomeTabella, dt
					, PathDestinazione, bcancellaDocumenti, CodiceBackUp
					, true, true, false
					, ref listaDocumentiToDelete, ref documentiElaborati, ref err, ref LogBackUpNotifiche))
				{
					CancellaFileFisici(documentiElaborati);
					return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di storicizzazione delle notifiche. Err:" + ex.Message;
				return false;
			}
		}


		/// <summary>
		/// Generico per storicizzare qualsisasi cosa
		/// </summary>
		private static bool StoricizzaRecord(
			int codcategoria
			, string codDitta
			, ref List<Documento> listaNotifiche
			, string nomeTabella, DataTable dtElencoDocumenti
			, string PathDestinazione
			, bool bCancella
			, string CodiceBackUp
			, bool bSpostaFile
			, bool bSpostaRecord
			, bool bStopElaborazioneSeErrore
			, ref List<Documento> listaDocumentiToDelete
			, ref List<Documento> listaDocumentiElaborati
			, ref string err
			, ref string LogStorico)
		{
			// Archives each document listed in dtElencoDocumenti, whose rows carry IdCampo and
			// rev. For each, it reads the document and its revision rows, optionally copies their
			// files with SpostaFile, and optionally copies the rows with their saved-document,
			// attachment and notification rows to the backup, then marks them archived. Processed
			// documents go to listaDocumentiElaborati, and also to listaDocumentiToDelete when
			// bCancella is set. Any exception returns false with the full exception text in err.
			try
			{
				if (dtElencoDocumenti != null)
				{
					foreach (DataRow dr in dtElencoDocumenti.Rows)
					{
						SqlCommand cmdsqlSelectCategoria = new SqlCommand();
						// Selects the document row itself plus every row whose Padre Revisione
						// equals this row's rev. With rev NULL only the IdCampo match remains,
						// because a comparison with NULL is never true.
						string sqlCategoria = "select   *  FROM  " + nomeTabella;
						sqlCategoria += " WHERE (CodiceDitta=@CodiceDitta";
						sqlCategoria += " AND IdCampo=@idCampo ) ";
						sqlCategoria += " OR (CodiceDitta=@CodiceDitta";
						sqlCategoria += " AND [Padre Revisione]=@idRevisione ) ";
						SqlParameter parIdCampo = new SqlParameter("@idCampo", dr["IdCampo"]);
						parIdCampo.SqlDbType = System.Data.SqlDbType.Int;
						cmdsqlSelectCategoria.Parameters.Add(parIdCampo);

						SqlParameter parIdRevisione = new SqlParameter("@idRevisione", dr["rev"]);
						parIdRevisione.SqlDbType = System.Data.SqlDbType.Int;
						cmdsqlSelectCategoria.Parameters.Add(parIdRevisione);

						cmdsqlSelectCategoria.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));


						cmdsqlSelectCategoria.CommandText = sqlCategoria;
						DataTable dtP_Categoria = TnetSql.ExecuteReader(cmdsqlSelectCategoria);
						if ((dtP_Categoria != null)
							&&
							(dtP_Categoria.Rows.Count > 0)
							)
						{

							string PathArchivio = Parametri.GetPathBaseFileIndicizzati();
							string PathFirmati = ASFD_Parametri.GetPathBaseFileFirmati();
							// Holds the result of SpostaFile, true meaning every file was found.
							// It stays true when bSpostaFile is off, so the record step can run.
							bool bErroreSpostamento = true;
							//Sposto il file nel PathDestinazione
							if (bSpostaFile)
							{
								// R007
								bErroreSpostamento = SpostaFile(nomeTabella, PathDestinazione, ref LogStorico, dtP_Categoria, PathArchivio, PathFirmati);
							}
							// With bStopElaborazioneSeErrore set, the first document with a
							// missing file ends the whole call with false. Otherwise that document
							// skips the record step and the loop goes on.
							if (!bErroreSpostamento)
							{
								if (bStopElaborazioneSeErrore)
								{
									LogStorico = LogStorico + "Elaborazione sospesa." + Environment.NewLine;
									return false;
								}
							}
							//R011 fine
							//S008
							//Storico i record in categoria
							if ((bErroreSpostamento)
								&&
								(bSpostaRecord)
								)
							{
								// The rows go into the backup table of the same name, so that
								// table must already exist with matching columns.
								copy_data(TnetSql._strConnBackUp, nomeTabella, dtP_Categoria);
								//R012
								List<int> idCampi = dtP_Categoria.Rows.OfType<DataRow>().Select(dr0 => dr0.Field<int>("IdCampo")).ToList();

								// Related rows are selected by category code and the ids just
								// copied: saved documents here, then attachment links, console
								// records and their notifications, each bulk-copied to the backup
								// table of the same name.
								SqlCommand cmdsqlSelectNotifiche = new SqlCommand();
								string sqlBUS_SalvataggioDoc = "select   *  FROM  BUS_SalvataggioDoc";
								sqlBUS_SalvataggioDoc += " WHERE CodiceCategoria =" + codcategoria.ToString();
								var idCampotoDelete = string.Join(",", idCampi.Select(x => x.ToString()).ToArray());
								sqlBUS_SalvataggioDoc = sqlBUS_SalvataggioDoc + " AND ChiaveRecordCategoria IN (" + idCampotoDelete + ")";
								cmdsqlSelectNotifiche.CommandText = sqlBUS_SalvataggioDoc;
								DataTable dtElencBUS_SalvataggioDoc = TnetSql.ExecuteReader(cmdsqlSelectNotifiche);
								copy_data(TnetSql._strConnBackUp, "BUS_SalvataggioDoc", dtElencBUS_SalvataggioDoc);
								//TABELLE DELLE NOTIFICHE
								SqlCommand cmdsqlSelectMultiFileAssociazione = new SqlCommand();
								string MultiFile_Associazione = "select   *  FROM  MultiFile_Associazione ";
								MultiFile_Associazione += " WHERE CodiceCategoria =" + codcategoria.ToString();
								MultiFile_Associazione += " AND CodiceDittaCategoria =@CodiceDitta";
								MultiFile_Associazione += " AND CodCampoCategoria IN (" + idCampotoDelete + ")";
								cmdsqlSelectMultiFileAssociazione.CommandText = MultiFile_Associazione;
								cmdsqlSelectMultiFileAssociazione.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
								DataTable dtElencoMultiFileAssociazione = TnetSql.ExecuteReader(cmdsqlSelectMultiFileAssociazione);
								copy_data(TnetSql._strConnBackUp, "MultiFile_Associazione", dtElencoMultiFileAssociazione);

								SqlCommand cmdsqlSelectFE_Consolle = new SqlCommand();
								string FE_Consolle = "select   *  FROM  FE_Consolle ";
								FE_Consolle += " WHERE CodiceCategoria =" + codcategoria.ToString();
								FE_Consolle += " AND CodiceDitta =@CodiceDitta";
								FE_Consolle += " AND ChiaveRecordCategoria IN (" + idCampotoDelete + ")";
								cmdsqlSelectFE_Consolle.CommandText = FE_Consolle;
								cmdsqlSelectFE_Consolle.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
								DataTable dtElencoFE_Consolle = TnetSql.ExecuteReader(cmdsqlSelectFE_Consolle);
								copy_data(TnetSql._strConnBackUp, "FE_Consolle", dtElencoFE_Consolle);

								SqlCommand cmdsqlSelectFE_Consolle_Notifiche = new SqlCommand();
								// Notifications are joined to FE_Consolle only to require a
								// matching console record; the filter itself uses the
								// notification's own category and record key.
								string FE_Consolle_Notifiche = @"select    FE_Consolle_Notifiche.*  FROM  FE_Consolle_Notifiche " +
									" INNER JOIN                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record";
								FE_Consolle_Notifiche += " WHERE FE_Consolle_Notifiche.CodiceCategoria =" + codcategoria.ToString();
								FE_Consolle_Notifiche += " AND FE_Consolle_Notifiche.CodCampoCategoria IN (" + idCampotoDelete + ")";
								cmdsqlSelectFE_Consolle_Notifiche.CommandText = FE_Consolle_Notifiche;
								DataTable dtElencoFE_Consolle_Notifiche = TnetSql.ExecuteReader(cmdsqlSelectFE_Consolle_Notifiche);
								copy_data(TnetSql._strConnBackUp, "FE_Consolle_Notifiche", dtElencoFE_Consolle_Notifiche);
								//R016
								//Mi riempo la lista dei doc di tipo notifiche
								if (dtElencoFE_Consolle_Notifiche != null)
								{
									// Each notification becomes a Documento with its category and
									// record key; a value that does not parse as int stays 0.
									foreach (DataRow drNotifiche in dtElencoFE_Consolle_Notifiche.Rows)
									{
										int codCategoriaNotifiche = 0;
										int codChiave = 0;
										int.TryParse(drNotifiche["CodiceCategoria"].ToString(), out codCategoriaNotifiche);
										int.TryParse(drNotifiche["ChiaveRecordCategoria"].ToString(), out codChiave);
										Documento documento = new Documento();
										documento.idCategoria = codCategoriaNotifiche;
										documento.idDocumento = codChiave;
										listaNotifiche.Add(documento);
									}
								}

								//Aggiorna le Stato della tabella di backup
								string cmdAggiornaRecordstorico = "update  " + nomeTabella + " set Storicizzato = 'S' , [Codice backup]=@CodiceBackUp";
								// Marks the document and its revision rows archived under
								// CodiceBackUp, using the same filter as the read above.
								// BackUpLotti's failure branch sets Storicizzato back to 'N' for
								// these rows.
								cmdAggiornaRecordstorico += " WHERE (CodiceDitta=@CodiceDitta";
								cmdAggiornaRecordstorico += " AND IdCampo=@idCampo ) ";
								cmdAggiornaRecordstorico += " OR (CodiceDitta=@CodiceDitta";
								cmdAggiornaRecordstorico += " AND [Padre Revisione]=@idRevisione ) ";

								SqlCommand cmdsqlSelectUpdateByKey = new SqlCommand();
								SqlParameter pidCampo = new SqlParameter("@idCampo", dr["IdCampo"]);
								pidCampo.SqlDbType = System.Data.SqlDbType.Int;
								cmdsqlSelectUpdateByKey.Parameters.Add(pidCampo);

								SqlParameter pidRevisione = new SqlParameter("@idRevisione", dr["rev"]);
								pidRevisione.SqlDbType = System.Data.SqlDbType.Int;
								cmdsqlSelectUpdateByKey.Parameters.Add(pidRevisione);
								cmdsqlSelectUpdateByKey.Parameters.Add(new SqlParameter("@CodiceBackUp", CodiceBackUp ?? string.Empty));
								cmdsqlSelectUpdateByKey.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
								cmdsqlSelectUpdateByKey.CommandText = cmdAggiornaRecordstorico;
								TnetSql.ExecuteNonQuery(cmdsqlSelectUpdateByKey);
								//R017

								//Passo il documento all'elenco DaCancellare sui vari dati
								//R009
								//Alla fine di tutto se va tutto bene cancello i file dalla cartella indicizzati
								foreach (DataRow drDocTrattati in dtP_Categoria.Rows)
								{
									// Every row read, revisions included, becomes a Documento
									// carrying its PathFile and FirmaDigitale values, which
									// CancellaFileFisici later uses to find the local files.
									int idCampoDaInserireInLista = Convert.ToInt32(drDocTrattati["IdCampo"]);
									string nomeFile = drDocTrattati["PathFile"].ToString();
									string nomeFileFirmato = drDocTrattati["FirmaDigitale"].ToString();
									Documento documento = new Documento(codcategoria, idCampoDaInserireInLista, nomeFile, nomeFileFirmato);
									// listaDocumentiElaborati always receives the document;
									// listaDocumentiToDelete receives it only when bCancella is
									// set.
									if (bCancella)
									{
										listaDocumentiToDelete.Add(documento);
									}
									//R018
									listaDocumentiElaborati.Add(documento);
								}
							}
						}
					}
				}

				// An empty or null document list returns true without doing anything.
				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di storicizzazione dei record. Err: " + ex.ToString();
				return false;
			}
		}


		/// <summary>
		/// Funzione che si occupa di spostare i file in
		/// </summary>
		private static bool SpostaFile(string nomeTabella, string PathDestinazione, ref string LogStorico, DataTable dtP_Categoria, string PathArchivio, string PathFirmati)
		{
			// For every row of one document, copies the indexed file from PathArchivio to
			// PathDestinazione under the same relative PathFile, plus the signed .p7m or .tsd file
			// when FirmaDigitale is "S". Destination folders are created as needed, and existing
			// files are overwritten. A missing file is logged and remembered but the loop goes on;
			// the result is true only if nothing was missing, and false on any exception.
			try
			{
				bool bErroreSpostamento = false;
				foreach (DataRow drDocumenti in dtP_Categoria.Rows)
				{
					string pathFile = drDocumenti["PathFile"].ToString();
					string nomeFileFirmato = "";
					// Example: PathDestinazione D and PathFile Cartella Indicizzati\x.pdf give
					// D\Cartella Indicizzati\x.pdf, read from PathArchivio\Cartella
					// Indicizzati\x.pdf.
					string pathDest = PathDestinazione + @"\" + drDocumenti["PathFile"].ToString();
					string fileSource = PathArchivio + @"\" + drDocumenti["PathFile"].ToString();
					string pathDir = System.IO.Path.GetDirectoryName(pathDest);
					//Creo la cartella di destinazione
					if (!System.IO.Directory.Exists(pathDir))
					{
						System.IO.Directory.CreateDirectory(pathDir);
					}
					string isFirmati = drDocumenti["FirmaDigitale"].ToString();
					string pathsrcFirmati = "";
					if (isFirmati == "S")
					{
						// The signed destination replaces the folder name within the full
						// destination path, giving D\Cartella Firmati\x.pdf before the extension
						// is added.
						pathsrcFirmati = pathDest.Replace("Cartella Indicizzati", "Cartella Firmati");
						string pathFileFirmato = pathFile.Replace("Cartella Indicizzati", "Cartella Firmati");
						if (System.IO.File.Exists(PathFirmati + @"\" + pathFileFirmato + ".p7m"))
						{
							nomeFileFirmato = PathFirmati + @"\" + pathFileFirmato + ".p7m";
							pathsrcFirmati += ".p7m";
						}
						// .p7m is checked first and .tsd second, so when both exist the .tsd file
						// is the one copied.
						if (System.IO.File.Exists(PathFirmati + @"\" + pathFileFirmato + ".tsd"))
						{
							nomeFileFirmato = PathFirmati + @"\" + pathFileFirmato + ".tsd";
							pathsrcFirmati += ".tsd";
						}

						// A signed document with neither file counts as missing, but its indexed
						// file is still copied below.
						if (string.IsNullOrEmpty(nomeFileFirmato))
						{
							bErroreSpostamento = true;
							LogStorico = LogStorico + "Dalla categoria : '" + nomeTabella + "' il file firmato " + PathFirmati + @"\" + pathFileFirmato + @" non è stato trovato." + Environment.NewLine;
						}
						string pathDirFirmati = System.IO.Path.GetDirectoryName(pathsrcFirmati);
						//Creo la cartella per il file firmato
						if (!System.IO.Directory.Exists(pathDirFirmati))
						{
							System.IO.Directory.CreateDirectory(pathDirFirmati);
						}
					}
					if (System.IO.File.Exists(fileSource))
					{
						System.IO.File.Copy(fileSource, pathDest, true);
					}
					else
					{
						bErroreSpostamento = true;
						LogStorico = LogStorico + "Dalla categoria : '" + nomeTabella + "' il file " + fileSource + " non è stato trovato." + Environment.NewLine;
					}
					// The signed file is copied only when one was found, and its existence is
					// checked again just before copying.
					if ((isFirmati == "S")
						&
						(nomeFileFirmato != string.Empty))
					{
						if (System.IO.File.Exists(nomeFileFirmato))
						{
							System.IO.File.Copy(nomeFileFirmato, pathsrcFirmati, true);
						}
					}

				}
				// Returns true only when no file was missing for any row.
				return !bErroreSpostamento;
			}

			catch (Exception ex)
			{
				LogStorico = LogStorico + "Errore in sposta file.  ERR :" + ex.ToString()
						+ Environment.NewLine;
				return false;
			}
		}

		/// <summary>
		/// Reads from the backup database the code of the row flagged DBCorrente='S'. If several
		/// rows are flagged, the first returned wins; if none is, the result is an empty string.
		/// </summary>
		public static string GetCodiceBAckUpCorrente()
		{
			string codiceBackUp = "";
			DataTable dt = TnetSql.ExecuteReader(new SqlCommand(@"SELECT    [CodiceBackUp] FROM [BackUpStorico]  where DBCorrente='S'"), TnetSql._strConnBackUp);
			if ((dt != null)
				&&
				(dt.Rows.Count > 0))
			{
				codiceBackUp = dt.Rows[0][0].ToString();
			}
			return codiceBackUp;
		}


		/// <summary>
		/// Restituisco le categorie DV che sono presenti nelle tabelle di notifiche
		/// </summary>
		public static List<int> GetCategorieNotifiche()
		{
			// Returns the distinct category codes in the backup's notification table; an empty
			// table gives an empty list.
			List<int> lstRtn = new List<int>();
			DataTable dt = TnetSql.ExecuteReader(new SqlCommand(@"SELECT        distinct [CodiceCategoria]  FROM [FE_Consolle_Notifiche]"), TnetSql._strConnBackUp);
			if ((dt != null)
				&&
				(dt.Rows.Count > 0))
			{
				lstRtn = dt.AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList<int>();
			}
			return lstRtn;
		}

		/// <summary>
		/// Restituisco le categorie DV che sono presenti nei corpi dei lotti
		/// </summary>
		public static List<int> GetCategorieLotti()
		{
			// Same as GetCategorieNotifiche, but over the category codes of the backup's lot body
			// rows.
			List<int> lstRtn = new List<int>();
			DataTable dt = TnetSql.ExecuteReader(new SqlCommand(@"SELECT     distinct [CodCategoria]  FROM [AS_Lotti_Corpo]"), TnetSql._strConnBackUp);
			if ((dt != null)
				&&
				(dt.Rows.Count > 0))
			{
				lstRtn = dt.AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList<int>();
			}
			return lstRtn;
		}


		/// <summary>
		/// Faccio la restore dei lotti
		/// </summary>
		public static bool RestoreLotti(out string err)
		{
			// Restores every lot from the backup into the online tables. Each table is staged in
			// tmpBackUpRestore by GetDatiInTableTmp; rows missing online are then inserted, and
			// rows already present are overwritten column by column. Headers are matched on
			// Codice, and body rows on CodLotto, CodCategoria and CodCampo together. Nothing is
			// deleted online.
			err = "";
			try
			{
				string nomeTabellatmp = "tmpBackUpRestore";
				// Drops the staging table only if it exists, so a restore on a database without it
				// does not fail here.
				string sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + nomeTabellatmp +
							"') ) DROP TABLE [dbo]." + nomeTabellatmp;
				//Testata dei Documenti
				List<string> CampiTmp = GetDatiInTableTmp("select  *  FROM   AS_Lotti_Testata "
					, nomeTabellatmp, sqlDeleteTMP);
				//tmpRecordDoc
				TnetSql.ExecuteNonQuery(
					" insert into AS_Lotti_Testata (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Testata  ON tmpBackUpRestore.Codice = AS_Lotti_Testata.Codice where  AS_Lotti_Testata.Codice is null");
				// The INSERT above relies on tmpBackUpRestore.* listing the columns in the same
				// order as CampiTmp, which holds because both come from the same DataTable. Each
				// column also becomes an assignment such as [Codice]=tmpBackUpRestore.[Codice] for
				// the UPDATE.
				var dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				// The UPDATE sets every staged column, the key included, on rows matched by
				// Codice, so rows inserted just above are rewritten with the same values.
				TnetSql.ExecuteNonQuery(
					" UPDATE  AS_Lotti_Testata SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select " + nomeTabellatmp + ".* FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".Codice = AS_Lotti_Testata.Codice "
				);

				//Corpo dei Documenti
				CampiTmp = GetDatiInTableTmp("select  *  FROM   AS_Lotti_Corpo "
					, nomeTabellatmp, sqlDeleteTMP);
				// A body row counts as missing when no online row matches it on all three keys.
				TnetSql.ExecuteNonQuery(
					" insert into AS_Lotti_Corpo (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Corpo  ON tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  where  AS_Lotti_Corpo.CodLotto is null");
				dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				TnetSql.ExecuteNonQuery(
					" UPDATE  AS_Lotti_Corpo SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select " + nomeTabellatmp + ".* FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".CodLotto = AS_Lotti_Corpo.CodLotto and   " + nomeTabellatmp + ".CodCategoria = AS_Lotti_Corpo.CodCategoria  and " + nomeTabellatmp + ".CodCampo = AS_Lotti_Corpo.CodCampo  "
				);

				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Company-scoped version of RestoreLotti. Headers are limited to codDitta, and body rows
		/// to those whose header belongs to codDitta, through a join in the backup query; insert
		/// and update follow the same rules and keys.
		/// </summary>
		public static bool restoreLotti(string codDitta, out string err)
		{
			err = "";
			try
			{
				// The bracketed name refers to the same staging table that GetDatiInTableTmp
				// creates as tmpBackUpRestore.
				string nomeTabellatmp = "[tmpBackUpRestore]";
				string sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + nomeTabellatmp +
							"') ) DROP TABLE [dbo]." + nomeTabellatmp;
				//Testata dei Documenti
				List<string> CampiTmp = GetDatiInTableTmp("select  *  FROM   AS_Lotti_Testata  WHERE CodiceDitta = @CodiceDitta"
					, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				//tmpRecordDoc
				TnetSql.ExecuteNonQuery(
					" insert into AS_Lotti_Testata (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Testata  ON tmpBackUpRestore.codice = AS_Lotti_Testata.codice   where  AS_Lotti_Testata.codice is null");
				var dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				TnetSql.ExecuteNonQuery(
					" UPDATE  AS_Lotti_Testata SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".codice = AS_Lotti_Testata.codice "
				);

				//Corpo dei Documenti
				CampiTmp = GetDatiInTableTmp("select  distinct AS_Lotti_Corpo.*  FROM    AS_Lotti_Testata INNER JOIN   AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto  WHERE AS_Lotti_Testata.CodiceDitta = @CodiceDitta"
					, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				TnetSql.ExecuteNonQuery(
					" insert into AS_Lotti_Corpo (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Corpo  ON tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  where  AS_Lotti_Corpo.CodLotto is null");
				dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				TnetSql.ExecuteNonQuery(
					" UPDATE  AS_Lotti_Corpo SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".CodLotto = AS_Lotti_Corpo.CodLotto and   " + nomeTabellatmp + ".CodCategoria = AS_Lotti_Corpo.CodCategoria  and " + nomeTabellatmp + ".CodCampo = AS_Lotti_Corpo.CodCampo  "
				);

				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert dei lotti. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Restores the company's folders from the backup, inserting missing rows and overwriting
		/// existing ones online. Headers are matched on Codice, and body rows on CodFascicolo,
		/// CodProspettiva and ChiaveProspettiva.
		/// </summary>
		public static bool restoreFascicoli(string codDitta, out string err)
		{
			err = "";
			try
			{
				string nomeTabellatmp = "[tmpBackUpRestore]";
				string sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + nomeTabellatmp +
							"') ) DROP TABLE [dbo]." + nomeTabellatmp;
				//Testata dei Documenti
				List<string> CampiTmp = GetDatiInTableTmp("select  *  FROM   Fascicoli_Testa  WHERE CodiceDitta = @CodiceDitta"
					, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				//tmpRecordDoc
				TnetSql.ExecuteNonQuery(
					" insert into Fascicoli_Testa (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN Fascicoli_Testa  ON tmpBackUpRestore.Codice = Fascicoli_Testa.Codice   where  Fascicoli_Testa.codice is null");
				var dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				TnetSql.ExecuteNonQuery(
					" UPDATE  Fascicoli_Testa SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".codice = Fascicoli_Testa.codice "
				);

				//Corpo dei Documenti
				CampiTmp = GetDatiInTableTmp("select  *  FROM    Fascicoli_Corpo  WHERE CodiceDitta = @CodiceDitta"
					, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				TnetSql.ExecuteNonQuery(
					" insert into Fascicoli_Corpo (" + string.Join(",", CampiTmp.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN Fascicoli_Corpo  ON tmpBackUpRestore.CodFascicolo = Fascicoli_Corpo.CodFascicolo   and   tmpBackUpRestore.CodProspettiva = Fascicoli_Corpo.CodProspettiva  and tmpBackUpRestore.ChiaveProspettiva = Fascicoli_Corpo.ChiaveProspettiva  where  Fascicoli_Corpo.CodFascicolo is null");
				dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
					x.ToString(), nomeTabellatmp)).ToList();
				TnetSql.ExecuteNonQuery(
					" UPDATE  Fascicoli_Corpo SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
					"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
					" where  " + nomeTabellatmp + ".CodFascicolo = Fascicoli_Corpo.CodFascicolo  and   " + nomeTabellatmp + ".CodProspettiva = Fascicoli_Corpo.CodProspettiva  and " + nomeTabellatmp + ".ChiaveProspettiva = Fascicoli_Corpo.ChiaveProspettiva  "
				);

				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}




		/// <summary>
		/// Faccio la restore delle categorie
		/// </summary>
		public static bool RestoreCategorie(int codcategoria, string codDitta, out string err, ref string LogBackUpCategorie)
		{
			// Restores one category's records and related rows for a company. It maps the online
			// field structure onto the backup's by NumCampo, reads the backup rows under the
			// backup's own table name, and stages them in tmpBackUpRestore. It then inserts
			// missing rows and updates existing ones in the online category table, and does the
			// same for BUS_SalvataggioDoc, MultiFile_Associazione, FE_Consolle and
			// FE_Consolle_Notifiche.
			err = "";
			try
			{
				string selectstrutturaProspetive = "Select * from StrutturaProspettive  where CodScheda= " + codcategoria.ToString();

				//Recupero la categoria per Il nome
				TestataProspettiva recordCategoria = TestataProspettiva.GetByPk(codcategoria);
				string nomeTabella = "[P_" + recordCategoria.Descrizione + "]";

				DataTable dtSource = TnetSql.ExecuteReader(selectstrutturaProspetive);

				// The same structure query runs on both databases, so each online field can be
				// compared with the backup field that has the same NumCampo.
				DataTable dtDestinazione = TnetSql.ExecuteReader(new SqlCommand(selectstrutturaProspetive), TnetSql._strConnBackUp);

				// The backup table name is taken from the backup's TestataProspettiva, while
				// nomeTabella uses the online Descrizione; a category missing in the backup ends
				// with false.
				DataTable dt = TnetSql.ExecuteReader(new SqlCommand("Select * from TestataProspettiva  where Codice= " + codcategoria.ToString()), TnetSql._strConnBackUp);
				string nomeTabellaDestinazione = "";
				if ((dt != null) && (dt.Rows.Count > 0))
				{
					nomeTabellaDestinazione = "[P_" + dt.Rows[0]["Descrizione"]?.ToString() + "]";
				}
				else
				{
					err += " Non è stata trovata la categoria con codice: '" + codcategoria.ToString() + "' nel DB di back up ";
					return false;
				}
				string nomeTabellatmp = "[tmpBackUpRestore]";
				string arrayCampi = "";
				string arrayCampiAlias = "";
				foreach (DataRow drtabellaFrom in dtSource.Rows)
				{
					// The Codice backup field is never read from the backup.
					if (drtabellaFrom["Nome"].ToString() == "Codice backup")
					{
						continue;
					}
					int NumeroCampo = Convert.ToInt32(drtabellaFrom["NumCampo"].ToString());
					// An online field with no backup field of the same NumCampo is left out
					// entirely; Field<int> requires NumCampo to be an int column.
					DataRow drTabellaPerConfronto = dtDestinazione.AsEnumerable().Where(x => x.Field<int>("NumCampo") == NumeroCampo).FirstOrDefault();
					if (drTabellaPerConfronto != null)
					{
						// A field is copied as it is when its name and type both match, compared
						// trimmed and case-insensitively.
						if ((drtabellaFrom["Nome"].ToString().Trim().ToLower() == drTabellaPerConfronto["Nome"].ToString().Trim().ToLower()
							& (drtabellaFrom["Tipo"].ToString().Trim().ToLower() == drTabellaPerConfronto["Tipo"].ToString().Trim().ToLower()
							& (Convert.ToInt32(drtabellaFrom["Lunghezza"].ToString()) >= Convert.ToInt32(drtabellaFrom["Lunghezza"].ToString())))))
						{
							arrayCampi += "[" + drtabellaFrom["Nome"].ToString() + "],";
							arrayCampiAlias += nomeTabellatmp + ".[" + drtabellaFrom["Nome"].ToString() + "],";
						}
						else
						{
							// When the backup field differs, the online default is selected in its
							// place under the online name: type A as a quoted string, type D
							// converted with style 103 (dd/mm/yyyy), and any other type as raw
							// text. A field with no default is skipped.
							if (drtabellaFrom["ValDefault"] != null && !string.IsNullOrEmpty(drtabellaFrom["ValDefault"].ToString()))
							{
								arrayCampiAlias += nomeTabellatmp + ".[" + drtabellaFrom["Nome"].ToString() + "],";
								//JIRA:R030
								if (Convert.ToString(drtabellaFrom["Tipo"]) == "A")
								{
									arrayCampi += "'" + drtabellaFrom["ValDefault"].ToString() + "' as [" + drtabellaFrom["Nome"].ToString() + "],";
								}
								else if (Convert.ToString(drtabellaFrom["Tipo"]) == "D")
								{
									arrayCampi += " convert(datetime,'" + drtabellaFrom["ValDefault"].ToString() + "', 103) as [" + drtabellaFrom["Nome"].ToString() + "],";
								}
								else
								{
									arrayCampi += drtabellaFrom["ValDefault"].ToString() + " as [" + drtabellaFrom["Nome"].ToString() + "],";
								}
							}
						}
					}
				}
				// If no field is usable, the method returns false and appends the message to the
				// log.
				if (string.IsNullOrEmpty(arrayCampi))
				{
					err = "Nessun numero campo della categoria on line è coerente con la categoria archiviata. Categoria non restorata: '" + recordCategoria.Descrizione + "'";
					LogBackUpCategorie += err;
					return false;
				}
				// Trims the trailing comma left by the loop, so "[A],[B]," becomes "[A],[B]".
				if (arrayCampi.LastIndexOf(",") > 0)
				{
					arrayCampi = arrayCampi.Substring(0, arrayCampi.LastIndexOf(","));
				}
				if (arrayCampiAlias.LastIndexOf(",") > 0)
				{
					arrayCampiAlias = arrayCampiAlias.Substring(0, arrayCampiAlias.LastIndexOf(","));
				}


				// The read runs on the backup, under the backup table name, limited to codDitta.
				string sqlCategoria = "select   " + arrayCampi + "  FROM  " + nomeTabellaDestinazione;
				sqlCategoria = sqlCategoria + " WHERE CodiceDitta=@CodiceDitta";
				SqlCommand cmdsqlSelectCategoria = new SqlCommand(sqlCategoria);
				cmdsqlSelectCategoria.Parameters.Add(new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
				DataTable dtP_Categoria = TnetSql.ExecuteReader(cmdsqlSelectCategoria, TnetSql._strConnBackUp);
				string sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + nomeTabellatmp +
							"') ) DROP TABLE [dbo]." + nomeTabellatmp;
				// With no backup rows for the company, nothing further is restored, related tables
				// included, and the method still returns true.
				if (dtP_Categoria != null && dtP_Categoria.Rows.Count > 0)
				{
					TnetSql.ExecuteNonQuery(new SqlCommand(sqlDeleteTMP));
					//creo la tabella
					TnetSql.ExecuteNonQuery(new SqlCommand(GetCreateFromDataTableSQL("tmpBackUpRestore", dtP_Categoria)));
					//deply data to target table
					copy_data(TnetSql.ConnectionString, nomeTabellatmp, dtP_Categoria);
					//tmpRecordDoc
					string cmdinsert = " insert into " + nomeTabella + " (" + arrayCampi + ")"
						 + " SELECT   " + arrayCampiAlias + " FROM            tmpBackUpRestore"
						 + " LEFT OUTER JOIN " + nomeTabella + "  ON tmpBackUpRestore.CodiceDitta = " + nomeTabella + ".[CodiceDitta]"
						 + " AND tmpBackUpRestore.IdCampo = " + nomeTabella + ".IdCampo where  " + nomeTabella + ".IdCampo is null";
					// Inserts the backup rows whose CodiceDitta and IdCampo pair is absent from
					// the online table.
					TnetSql.ExecuteNonQuery(cmdinsert);
					// Assignments are built from the selected fields, for example
					// [Nome]=[tmpBackUpRestore].[Nome], and applied to rows matched on CodiceDitta
					// and IdCampo.
					var dstArrayCampiTmpAggiornamento = arrayCampi.Split(',').ToList().Select(x => string.Format("{0}={1}.{0}",
						x.ToString(), nomeTabellatmp)).ToList();

					TnetSql.ExecuteNonQuery(
						" UPDATE  " + nomeTabella + " SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
						"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
						" where " + nomeTabellatmp + ".CodiceDitta=" + nomeTabella + ".[CodiceDitta]"
						+ " AND " + nomeTabellatmp + ".IdCampo = " + nomeTabella + ".IdCampo"
					);
					// Saved-document rows of the category are restored for all companies, because
					// this query has no CodiceDitta filter. A row is inserted when no online row
					// has the same category and Id.
					List<string> CampiTmp = GetDatiInTableTmp("select  *  FROM   BUS_SalvataggioDoc  WHERE CodiceCategoria = " + codcategoria.ToString()
						, nomeTabellatmp, sqlDeleteTMP);
					cmdinsert = " insert into BUS_SalvataggioDoc (" + string.Join(",", CampiTmp.ToArray()) + ")"
					+ " SELECT   " + nomeTabellatmp + ".*  FROM            " + nomeTabellatmp
					+ " LEFT OUTER JOIN BUS_SalvataggioDoc  ON " + nomeTabellatmp + ".CodiceCategoria = BUS_SalvataggioDoc.CodiceCategoria " +
					" and BUS_SalvataggioDoc.[Id]=" + nomeTabellatmp + ".[Id] "
					+ " where  BUS_SalvataggioDoc.CodiceCategoria is null";
					TnetSql.ExecuteNonQuery(cmdinsert);
					dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
						x.ToString(), nomeTabellatmp)).ToList();
					TnetSql.ExecuteNonQuery(
						" UPDATE  BUS_SalvataggioDoc SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
						"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
						" where  " + nomeTabellatmp + ".CodiceCategoria = BUS_SalvataggioDoc.CodiceCategoria  " +
						"and " + nomeTabellatmp + ".ChiaveRecordCategoria = BUS_SalvataggioDoc.ChiaveRecordCategoria " +
					   " and BUS_SalvataggioDoc.[Id]=" + nomeTabellatmp + ".[Id] "
					);

					//TABELLE DELLE NOTIFICHE
					CampiTmp = GetDatiInTableTmp("select   *  FROM  MultiFile_Associazione "
							+ " WHERE CodiceCategoria =" + codcategoria.ToString()
							+ " AND CodiceDittaCategoria =@CodiceDitta"
						, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));
					// Attachment links are inserted when no online row has the same category,
					// company and IdAssociazione, and updated by IdAssociazione alone.
					cmdinsert = " insert into MultiFile_Associazione (" + string.Join(",", CampiTmp.ToArray()) + ")" +
						" SELECT   " + nomeTabellatmp + ".*  FROM            " + nomeTabellatmp +
						" LEFT OUTER JOIN MultiFile_Associazione  ON " + nomeTabellatmp + ".CodiceCategoria = MultiFile_Associazione.CodiceCategoria " +
						"AND " + nomeTabellatmp + ".CodiceDittaCategoria = MultiFile_Associazione.CodiceDittaCategoria " +
						"AND " + nomeTabellatmp + ".IdAssociazione = MultiFile_Associazione.IdAssociazione " +
						" where  MultiFile_Associazione.CodiceCategoria is null";
					TnetSql.ExecuteNonQuery(cmdinsert);
					dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
						x.ToString(), nomeTabellatmp)).ToList();
					TnetSql.ExecuteNonQuery(
						" UPDATE  MultiFile_Associazione SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
						"FROM ( select * FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
						" where  " + nomeTabellatmp + ".IdAssociazione = MultiFile_Associazione.IdAssociazione  "
					);

					CampiTmp = GetDatiInTableTmp("select   *  FROM  FE_Consolle "
							+ " WHERE CodiceCategoria =" + codcategoria.ToString()
							+ " AND CodiceDitta =@CodiceDitta"
						, nomeTabellatmp, sqlDeleteTMP, new SqlParameter("@CodiceDitta", codDitta ?? string.Empty));

					// Console records are inserted when category, company and ID_Record have no
					// online match, and updated by category and ID_Record.
					cmdinsert = " insert into FE_Consolle (" + string.Join(",", CampiTmp.ToArray()) + ")"
					+ " SELECT   " + nomeTabellatmp + ".*  FROM            " + nomeTabellatmp
					+ " LEFT OUTER JOIN FE_Consolle  ON " + nomeTabellatmp + ".CodiceCategoria = FE_Consolle.CodiceCategoria "

					+ " AND " + nomeTabellatmp + ".CodiceDitta = FE_Consolle.CodiceDitta "
					+ " AND " + nomeTabellatmp + ".ID_Record = FE_Consolle.ID_Record"
					+
					" where  FE_Consolle.CodiceCategoria is null";
					TnetSql.ExecuteNonQuery(cmdinsert);

					dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
						x.ToString(), nomeTabellatmp)).ToList();
					TnetSql.ExecuteNonQuery(
						" UPDATE  FE_Consolle SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
						"FROM ( select " + nomeTabellatmp + ".* FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
						" where " + nomeTabellatmp + ".CodiceCategoria = FE_Consolle.CodiceCategoria "
						+ "  AND " + nomeTabellatmp + ".ID_Record = FE_Consolle.ID_Record "

					);

					CampiTmp = GetDatiInTableTmp(" SELECT * fROM  FE_Consolle_Notifiche WHERE CodiceCategoria=" + codcategoria.ToString()
							, nomeTabellatmp, sqlDeleteTMP);

					// IDENTITY_INSERT is switched on only around the insert, so the backup
					// Id_Notifica values are kept. The insert matches on category and Id_Notifica.
					cmdinsert = " set identity_insert FE_Consolle_Notifiche on" + Environment.NewLine;
					cmdinsert = cmdinsert + " insert into FE_Consolle_Notifiche (" + string.Join(",", CampiTmp.ToArray()) +
									 ")  SELECT   " + nomeTabellatmp +
									 ".*  FROM            " + nomeTabellatmp + " " +
									 "LEFT OUTER JOIN FE_Consolle_Notifiche  " +
									 "ON " + nomeTabellatmp + ".CodiceCategoria = FE_Consolle_Notifiche.CodiceCategoria ANd " +
									 nomeTabellatmp + ".Id_Notifica = FE_Consolle_Notifiche.Id_Notifica " +
									 " where  FE_Consolle_Notifiche.CodiceCategoria is null" + Environment.NewLine;
					cmdinsert = cmdinsert + " set identity_insert FE_Consolle_Notifiche off" + Environment.NewLine;
					TnetSql.ExecuteNonQuery(cmdinsert);

					//La colonna identity non si può aggiornare
					if (CampiTmp.Contains("[Id_Notifica]"))
					{
						CampiTmp.Remove("[Id_Notifica]");
					}
					dstArrayCampiTmpAggiornamento = CampiTmp.Select(x => string.Format("{0}={1}.{0}",
						x.ToString(), nomeTabellatmp)).ToList();
					TnetSql.ExecuteNonQuery(
						" UPDATE  FE_Consolle_Notifiche SET " + string.Join(",", dstArrayCampiTmpAggiornamento.ToArray()) +
						"FROM ( select " + nomeTabellatmp + ".* FROM " + nomeTabellatmp + " )  " + nomeTabellatmp + " " +
						" where    " + nomeTabellatmp + ".Id_Notifica = FE_Consolle_Notifiche.Id_Notifica   "
					);
				}

				return true;
			}
			catch (Exception ex)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + ex.Message;
				return false;
			}
		}

		/// <summary>
		/// Reads the result of strsql from the backup database, with the given parameters, into the
		/// staging table. It drops any previous tmpBackUpRestore, creates it from the DataTable's
		/// columns, and bulk-copies the rows through TnetSql.ConnectionString. Returns the
		/// bracketed column names in DataTable order, which callers use both as INSERT lists and
		/// for UPDATE assignments.
		/// </summary>
		private static List<string> GetDatiInTableTmp(string strsql, string tmpBackUpRestore, string sqlDeleteTMP, params SqlParameter[] parametri)
		{
			SqlCommand cmdSelect = new SqlCommand(strsql);
			if (parametri != null)
			{
				cmdSelect.Parameters.AddRange(parametri);
			}
			DataTable dt = TnetSql.ExecuteReader(cmdSelect, TnetSql._strConnBackUp);
			// The table created here is always named tmpBackUpRestore, whatever the
			// tmpBackUpRestore argument holds; that argument only names the bulk copy target, and
			// callers pass this same table, bracketed or not.
			TnetSql.ExecuteNonQuery(new SqlCommand(sqlDeleteTMP));
			//creo la tabella
			TnetSql.ExecuteNonQuery(new SqlCommand(GetCreateFromDataTableSQL("tmpBackUpRestore", dt)));
			//deply data to target table
			copy_data(TnetSql.ConnectionString, tmpBackUpRestore, dt);
			// Column names keep the spelling returned by the backup query, wrapped in brackets,
			// such as [Id_Notifica]; RestoreCategorie removes that exact string.
			var lstCampi = new List<string>();
			foreach (DataColumn campitmp in dt.Columns)
			{
				lstCampi.Add("[" + campitmp.ColumnName + "]");
			}
			return lstCampi;
		}

		/// <summary>
		/// Funzione che ritorn lo script di una tabella da un datatable
		/// </summary>
		public static string GetCreateFromDataTableSQL(string tableName, DataTable table)
		{
			// Builds a CREATE TABLE script in which every column is nullable and typed by
			// SQLGetType(DataColumn). Example: a string column Nome with MaxLength -1, an Int32
			// column Id and no primary key give CREATE TABLE [t] (\n[Nome] VARCHAR(Max) NULL
			// ,\n[Id] INT NULL \n). A column type SQLGetType does not handle throws.
			string sql = "CREATE TABLE [" + tableName + "] (\n";
			foreach (DataColumn column in table.Columns)
			{
				sql += "[" + column.ColumnName + "] " + SQLGetType(column) + " NULL ,\n";
			}
			// Remove ,\n
			sql = sql.TrimEnd(new char[] { ',', '\n' }) + "\n";

			// A primary key declared on the DataTable becomes a clustered PK constraint named
			// PK_<tableName> over those columns.
			if (table.PrimaryKey.Length > 0)
			{
				sql += "CONSTRAINT [PK_" + tableName + "] PRIMARY KEY CLUSTERED (";
				foreach (DataColumn column in table.PrimaryKey)
				{
					sql += "[" + column.ColumnName + "],";
				}
				// Remove ,
				sql = sql.TrimEnd(new char[] { ',' }) + "))\n";
			}
			else
			{
				// Close without Primary Key
				sql += ")";
			}
			return sql;
		}

		/// <summary>
		/// Runs the script from GetCreateFromDataTableSQL through TnetSql.ExecuteNonQuery and
		/// returns its result; this method takes the table first and the name second.
		/// </summary>
		public object CreateFromDataTable(DataTable table, string _tableName)
		{
			return TnetSql.ExecuteNonQuery(GetCreateFromDataTableSQL(_tableName, table));
		}

		/// <summary>
		/// Maps a .NET type name to a SQL type. Strings become VARCHAR of the given size, or
		/// VARCHAR(Max) for -1; Int16 and Int32 become INT, Int64 becomes BIGINT, Double and Single
		/// become REAL, and DateTime becomes DATETIME. Any other type, such as Boolean or Guid,
		/// throws.
		/// </summary>
		public static string SQLGetType(object type, int columnSize, int numericPrecision, int numericScale)
		{
			switch (type.ToString())
			{
				case "System.String":
					return "VARCHAR(" + (columnSize == -1 ? "Max" : columnSize.ToString()) + ")";

				case "System.Decimal":
					// For Decimal, any positive scale gives REAL; otherwise a precision above 10
					// gives BIGINT and up to 10 gives INT. For example, precision 18 with scale 0
					// gives BIGINT, and precision 10 with scale 2 gives REAL.
					if (numericScale > 0)
						return "REAL";
					if (numericPrecision > 10)
						return "BIGINT";
					return "INT";

				case "System.Double":
				case "System.Single":
					return "REAL";

				case "System.Int64":
					return "BIGINT";

				case "System.Int16":
				case "System.Int32":
					return "INT";
				case "System.DateTime":
					return "DATETIME";
				default:
					throw new Exception(type.ToString() + " not implemented.");
			}
		}

		/// <summary>
		/// Variant for one row of a reader's schema table, reading DataType, ColumnSize,
		/// NumericPrecision and NumericScale. A DBNull in any of the three numbers makes int.Parse
		/// throw.
		/// </summary>
		public static string SQLGetType(DataRow schemaRow)
		{
			return SQLGetType(schemaRow["DataType"], int.Parse(schemaRow["ColumnSize"].ToString()),
				int.Parse(schemaRow["NumericPrecision"].ToString()), int.Parse(schemaRow["NumericScale"].ToString()));
		}

		/// <summary>
		/// A DataColumn carries no precision or scale, so the fixed values 10 and 2 are passed;
		/// every decimal column therefore maps to REAL.
		/// </summary>
		public static string SQLGetType(DataColumn column)
		{
			return SQLGetType(column.DataType, column.MaxLength, 10, 2);
		}

		/// <summary>
		/// Copies a folder tree recursively. Files are copied with overwrite turned off, so an
		/// existing file at the destination throws IOException. Subfolders are copied only when
		/// copySubDirs is true, and the flag is passed down unchanged.
		/// </summary>
		private static void DirectoryCopy(string sourceDirName, string destDirName, bool copySubDirs)
		{
			// Get the subdirectories for the specified directory.
			DirectoryInfo dir = new DirectoryInfo(sourceDirName);
			DirectoryInfo[] dirs = dir.GetDirectories();

			if (!dir.Exists)
			{
				throw new DirectoryNotFoundException(
					"Source directory does not exist or could not be found: "
					+ sourceDirName);
			}
			// If the destination directory doesn't exist, create it.
			if (!Directory.Exists(destDirName))
			{
				Directory.CreateDirectory(destDirName);
			}
			// Get the files in the directory and copy them to the new location.
			FileInfo[] files = dir.GetFiles();
			foreach (FileInfo file in files)
			{
				string temppath = Path.Combine(destDirName, file.Name);
				// Path.Combine keeps the original file name, so the copy mirrors the source tree
				// under destDirName.
				file.CopyTo(temppath, false);
			}

			// If copying subdirectories, copy them and their contents to new location.
			if (copySubDirs)
			{
				foreach (DirectoryInfo subdir in dirs)
				{
					string temppath = Path.Combine(destDirName, subdir.Name);
					DirectoryCopy(subdir.FullName, temppath, copySubDirs);
				}
			}
		}

	}
}
