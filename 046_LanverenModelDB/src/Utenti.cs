/*
 * Maps one row of the Utenti table to an object and builds the SQL that reads, inserts, updates
 * and deletes it. Reads through GetByDataReader open their own connection and turn each reader row
 * into an object via GetByReaderRow, which marks it as not new. GetByPk instead goes through
 * Utenti_Query. Writes check string lengths in Verifica, fill parameters from the private fields
 * in AddParameters, and either execute through TnetSql or return the command for the caller to
 * batch. IsNew is true after the constructor and false after loading, and it decides whether Save
 * inserts or updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Text.RegularExpressions;


namespace Lanveren.Model.DB
{
	/// <summary>
	/// Represents a row of the 'Utenti' table.
	///<table>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Column Name</th>
	///    <th align=left bgcolor=#AAAAAA colspan='1'>ActiveRecord Property</th>
	///    <th align=left bgcolor=#AAAAAA colspan='1'>SqlDbType</th>
	///    <th align=left bgcolor=#AAAAAA colspan='1'>Default</th>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Login</th>
	///    <td>Login</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Password</th>
	///    <td>Password</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>CartellaSorgente</th>
	///    <td>CartellaSorgente</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>CartellaScollegati</th>
	///    <td>CartellaScollegati</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>CartellaReindicizzati</th>
	///    <td>CartellaReindicizzati</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>CartellaModificati</th>
	///    <td>CartellaModificati</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>AttivoWeb</th>
	///    <td>AttivoWeb</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Barcode_CartellaBase</th>
	///    <td>Barcode_CartellaBase</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Barcode_CartellaInputSpezzamento</th>
	///    <td>Barcode_CartellaInputSpezzamento</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Barcode_CartellaInputArchDiretta</th>
	///    <td>Barcode_CartellaInputArchDiretta</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>CartellaEstratti</th>
	///    <td>CartellaEstratti</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>WindowsUser</th>
	///    <td>WindowsUser</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>idDittaOutlookAddin</th>
	///    <td>idDittaOutlookAddin</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>note</th>
	///    <td>note</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>email</th>
	///    <td>email</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Converita</th>
	///    <td>Converita</td>
	///    <td>Int</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>DataModificaPassword</th>
	///    <td>DataModificaPassword</td>
	///    <td>DateTime</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>DataUltimoLogin</th>
	///    <td>DataUltimoLogin</td>
	///    <td>DateTime</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>Disattivo</th>
	///    <td>Disattivo</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>ObbligoCambioPwd</th>
	///    <td>ObbligoCambioPwd</td>
	///    <td>NVarChar</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>idTema</th>
	///    <td>idTema</td>
	///    <td>Int</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>isWinUserToOutlook</th>
	///    <td>isWinUserToOutlook</td>
	///    <td>Bit</td>
	///    <td align=left></td>
	///  </tr>
	///  <tr>
	///    <th align=left bgcolor=#AAAAAA colspan='2'>isWinUserToBFlive</th>
	///    <td>isWinUserToBFlive</td>
	///    <td>Bit</td>
	///    <td align=left></td>
	///  </tr>
	///</table>
	///</summary>
	public partial class Utenti : EntityGeneric
	{

		#region Columns Struct
		public partial struct Columns
		{
			/// <summary>
			/// Column name constants that match the SQL column names exactly. GetByPk passes
			/// Columns.Login to the query builder.
			/// </summary>
			public const string Login = @"Login";
			public const string Password = @"Password";
			public const string CartellaSorgente = @"CartellaSorgente";
			public const string CartellaScollegati = @"CartellaScollegati";
			public const string CartellaReindicizzati = @"CartellaReindicizzati";
			public const string CartellaModificati = @"CartellaModificati";
			public const string AttivoWeb = @"AttivoWeb";
			public const string Barcode_CartellaBase = @"Barcode_CartellaBase";
			public const string Barcode_CartellaInputSpezzamento = @"Barcode_CartellaInputSpezzamento";
			public const string Barcode_CartellaInputArchDiretta = @"Barcode_CartellaInputArchDiretta";
			public const string CartellaEstratti = @"CartellaEstratti";
			public const string WindowsUser = @"WindowsUser";
			public const string idDittaOutlookAddin = @"idDittaOutlookAddin";
			public const string note = @"note";
			public const string email = @"email";
			public const string Converita = @"Converita";
			public const string DataModificaPassword = @"DataModificaPassword";
			public const string DataUltimoLogin = @"DataUltimoLogin";
			public const string Disattivo = @"Disattivo";
			public const string ObbligoCambioPwd = @"ObbligoCambioPwd";
			public const string idTema = @"idTema";
			public const string isWinUserToOutlook = @"isWinUserToOutlook";
			public const string isWinUserToBFlive = @"isWinUserToBFlive";

		}
		#endregion
		#region ColumnsFix Struct
		public partial struct ColumnsFix
		{
			/// <summary>
			/// Names of the string-formatted date properties, which have no column of their own in
			/// the table.
			/// </summary>
			public const string DataModificaPassword_Str = @"DataModificaPassword_Str";
			public const string DataUltimoLogin_Str = @"DataUltimoLogin_Str";

		}
		#endregion

		#region Private Members

		/// <summary>
		/// Set to true by the constructor and to false by GetByReaderRow. Save and GetSaveCommand
		/// read it to choose between INSERT and UPDATE.
		/// </summary>
		bool _IsNew;

		/// <summary>
		/// _Login has no default, so it stays null until set, and AddParameters then sends DBNull
		/// for it.
		/// </summary>
		string _Login;
		/// <summary>
		/// Most string columns start as empty strings, so a new row is inserted with "" rather than
		/// NULL unless a caller clears them.
		/// </summary>
		string _Password = "";
		string _CartellaSorgente = "";
		string _CartellaScollegati = "";
		string _CartellaReindicizzati = "";
		string _CartellaModificati = "";
		/// <summary>
		/// AttivoWeb starts as "N". GetByReaderRow keeps this value when the stored column is NULL.
		/// </summary>
		string _AttivoWeb = "N";
		string _Barcode_CartellaBase = "";
		string _Barcode_CartellaInputSpezzamento = "";
		string _Barcode_CartellaInputArchDiretta = "";
		string _CartellaEstratti = "";
		/// <summary>
		/// These four strings default to null and are written as DBNull when left unset.
		/// </summary>
		string _WindowsUser;
		string _idDittaOutlookAddin;
		string _note;
		string _email;
		int? _Converita = null;
		/// <summary>
		/// The default is a fixed date parsed with the it-IT culture, so a new row is inserted with
		/// a date rather than NULL.
		/// </summary>
		DateTime? _DataModificaPassword = DateTime.Parse("1-1-2000", new CultureInfo("it-IT", false));
		/// <summary>
		/// DataUltimoLogin stays null until a caller sets it or Update(ref string) stamps it.
		/// </summary>
		DateTime? _DataUltimoLogin = null;
		/// <summary>
		/// Disattivo "N" and ObbligoCambioPwd "S" are the starting flags. Update(ref string)
		/// compares Disattivo with the stored value.
		/// </summary>
		string _Disattivo = "N";
		string _ObbligoCambioPwd = "S";
		/// <summary>
		/// idTema starts at 2, and the two bit flags start as false rather than null.
		/// </summary>
		int? _idTema = 2;
		bool? _isWinUserToOutlook = false;
		bool? _isWinUserToBFlive = false;



		#endregion



		#region Public Properties


		/// <summary>
		/// Login is the primary key used in every WHERE clause of the update and delete commands.
		/// </summary>
		public string Login
		{
			get { return _Login; }
			set { _Login = value; }
		}


		/// <summary>
		/// Password
		/// </summary>
		public string Password
		{
			get { return _Password; }
			set {  _Password = value;  }
		}

		/// <summary>
		/// CartellaSorgente
		/// </summary>
		public string CartellaSorgente
		{
			get { return _CartellaSorgente; }
			set {  _CartellaSorgente = value;  }
		}

		/// <summary>
		/// CartellaScollegati
		/// </summary>
		public string CartellaScollegati
		{
			get { return _CartellaScollegati; }
			set {  _CartellaScollegati = value;  }
		}

		/// <summary>
		/// CartellaReindicizzati
		/// </summary>
		public string CartellaReindicizzati
		{
			get { return _CartellaReindicizzati; }
			set {  _CartellaReindicizzati = value;  }
		}

		/// <summary>
		/// CartellaModificati
		/// </summary>
		public string CartellaModificati
		{
			get { return _CartellaModificati; }
			set {  _CartellaModificati = value;  }
		}

		/// <summary>
		/// AttivoWeb
		/// </summary>
		public string AttivoWeb
		{
			get { return _AttivoWeb; }
			set {  _AttivoWeb = value;  }
		}

		/// <summary>
		/// Barcode_CartellaBase
		/// </summary>
		public string Barcode_CartellaBase
		{
			get { return _Barcode_CartellaBase; }
			set {  _Barcode_CartellaBase = value;  }
		}

		/// <summary>
		/// Barcode_CartellaInputSpezzamento
		/// </summary>
		public string Barcode_CartellaInputSpezzamento
		{
			get { return _Barcode_CartellaInputSpezzamento; }
			set {  _Barcode_CartellaInputSpezzamento = value;  }
		}

		/// <summary>
		/// Barcode_CartellaInputArchDiretta
		/// </summary>
		public string Barcode_CartellaInputArchDiretta
		{
			get { return _Barcode_CartellaInputArchDiretta; }
			set {  _Barcode_CartellaInputArchDiretta = value;  }
		}

		/// <summary>
		/// CartellaEstratti
		/// </summary>
		public string CartellaEstratti
		{
			get { return _CartellaEstratti; }
			set {  _CartellaEstratti = value;  }
		}

		/// <summary>
		/// WindowsUser
		/// </summary>
		public string WindowsUser
		{
			get { return _WindowsUser; }
			set {  _WindowsUser = value;  }
		}

		/// <summary>
		/// idDittaOutlookAddin
		/// </summary>
		public string idDittaOutlookAddin
		{
			get { return _idDittaOutlookAddin; }
			set {  _idDittaOutlookAddin = value;  }
		}

		/// <summary>
		/// note
		/// </summary>
		public string note
		{
			get { return _note; }
			set {  _note = value;  }
		}

		/// <summary>
		/// email
		/// </summary>
		public string email
		{
			get { return _email; }
			set {  _email = value;  }
		}

		/// <summary>
		/// Converita
		/// </summary>
		public int? Converita
		{
			get { return _Converita; }
			set {  _Converita = value;  }
		}


		/// <summary>
		/// DataModificaPassword
		/// </summary>
		public DateTime? DataModificaPassword
		{
			get { return _DataModificaPassword; }
			set {  _DataModificaPassword = value;  }
		}

		/// <summary>
		/// DataModificaPassword_Str
		/// </summary>
		public string DataModificaPassword_Str
		{
			// The getter formats through TnetConvert. The setter parses through
			// TnetConvert.ToDatetimeOrNull, which can leave the field null.
			get { return TnetConvert.ToDataString(_DataModificaPassword); }
			set { _DataModificaPassword = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// DataUltimoLogin
		/// </summary>
		public DateTime? DataUltimoLogin
		{
			get { return _DataUltimoLogin; }
			set {  _DataUltimoLogin = value;  }
		}

		/// <summary>
		/// DataUltimoLogin_Str
		/// </summary>
		public string DataUltimoLogin_Str
		{
			// Works the same way as DataModificaPassword_Str but on DataUltimoLogin.
			get { return TnetConvert.ToDataString(_DataUltimoLogin); }
			set { _DataUltimoLogin = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Disattivo
		/// </summary>
		public string Disattivo
		{
			get { return _Disattivo; }
			set {  _Disattivo = value;  }
		}

		/// <summary>
		/// ObbligoCambioPwd
		/// </summary>
		public string ObbligoCambioPwd
		{
			get { return _ObbligoCambioPwd; }
			set {  _ObbligoCambioPwd = value;  }
		}

		/// <summary>
		/// idTema
		/// </summary>
		public int? idTema
		{
			get { return _idTema; }
			set {  _idTema = value;  }
		}

		/// <summary>
		/// isWinUserToOutlook
		/// </summary>
		public bool? isWinUserToOutlook
		{
			get { return _isWinUserToOutlook; }
			set {  _isWinUserToOutlook = value;  }
		}

		/// <summary>
		/// isWinUserToBFlive
		/// </summary>
		public bool? isWinUserToBFlive
		{
			get { return _isWinUserToBFlive; }
			set {  _isWinUserToBFlive = value;  }
		}
		/// <summary>
		/// Convert.ToInt32 turns a null int? into 0. The catch returns 0 only if the conversion
		/// throws.
		/// </summary>
		public int NN_Converita { get { try { return Convert.ToInt32(_Converita); } catch { return 0; } } }

		/// <summary>
		/// Convert.ToDateTime turns a null value into DateTime.MinValue. The 1900 date comes back
		/// only when the conversion throws.
		/// </summary>
		public DateTime NN_DataModificaPassword { get { try { return Convert.ToDateTime(_DataModificaPassword); } catch { return new DateTime(1900, 1, 1); } } }

		/// <summary>
		/// A null DataUltimoLogin yields DateTime.MinValue here, not the 1900 date in the catch.
		/// </summary>
		public DateTime NN_DataUltimoLogin { get { try { return Convert.ToDateTime(_DataUltimoLogin); } catch { return new DateTime(1900, 1, 1); } } }

		/// <summary>
		/// A null idTema gives 0. With the default field value this returns 2.
		/// </summary>
		public int NN_idTema { get { try { return Convert.ToInt32(_idTema); } catch { return 0; } } }

		/// <summary>
		/// Convert.ToBoolean turns a null bool? into false, so both bit flags read as false when
		/// unset.
		/// </summary>
		public bool NN_isWinUserToOutlook { get { try { return Convert.ToBoolean(_isWinUserToOutlook); } catch { return false; } } }

		public bool NN_isWinUserToBFlive { get { try { return Convert.ToBoolean(_isWinUserToBFlive); } catch { return false; } } }


		/// <summary>
		/// Setting this by hand changes whether Save and GetSaveCommand produce an INSERT or an
		/// UPDATE.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}


		#endregion



		/// <summary>
		/// Default constructor.
		/// </summary>
		public Utenti()
		{
			// A freshly constructed object counts as new, so Save inserts it.
			this._IsNew = true;
		}



		/// <summary>
		///  Returns an Utenti ActiveRecord object based on current row 
		///  from the passed-in SqlDataReader.
		/// </summary>
		/// <param name="rd">Current SqlDataReader in loop</param>
		/// <returns>Filled Utenti object</returns>
		static Utenti GetByReaderRow(SqlDataReader rd)
		{
			// Each column is read only when it is not DBNull. Otherwise the field keeps its
			// constructor default: for example a NULL Password leaves "" and a NULL AttivoWeb
			// leaves "N". The columns before idTema are indexed directly, so the reader must
			// contain all of them or the lookup throws.
			Utenti o = new Utenti();
            
			if( rd["Login"] != DBNull.Value )
				o.Login = Convert.ToString( rd["Login"] );

			if( rd["Password"] != DBNull.Value )
				o.Password = Convert.ToString( rd["Password"] );
			
			if( rd["CartellaSorgente"] != DBNull.Value )
				o.CartellaSorgente = Convert.ToString( rd["CartellaSorgente"] );
			
			if( rd["CartellaScollegati"] != DBNull.Value )
				o.CartellaScollegati = Convert.ToString( rd["CartellaScollegati"] );
			
			if( rd["CartellaReindicizzati"] != DBNull.Value )
				o.CartellaReindicizzati = Convert.ToString( rd["CartellaReindicizzati"] );
			
			if( rd["CartellaModificati"] != DBNull.Value )
				o.CartellaModificati = Convert.ToString( rd["CartellaModificati"] );
			
			if( rd["AttivoWeb"] != DBNull.Value )
				o.AttivoWeb = Convert.ToString( rd["AttivoWeb"] );
			
			if( rd["Barcode_CartellaBase"] != DBNull.Value )
				o.Barcode_CartellaBase = Convert.ToString( rd["Barcode_CartellaBase"] );
			
			if( rd["Barcode_CartellaInputSpezzamento"] != DBNull.Value )
				o.Barcode_CartellaInputSpezzamento = Convert.ToString( rd["Barcode_CartellaInputSpezzamento"] );
			
			if( rd["Barcode_CartellaInputArchDiretta"] != DBNull.Value )
				o.Barcode_CartellaInputArchDiretta = Convert.ToString( rd["Barcode_CartellaInputArchDiretta"] );
			
			if( rd["CartellaEstratti"] != DBNull.Value )
				o.CartellaEstratti = Convert.ToString( rd["CartellaEstratti"] );
			
			if( rd["WindowsUser"] != DBNull.Value )
				o.WindowsUser = Convert.ToString( rd["WindowsUser"] );
			
			if( rd["idDittaOutlookAddin"] != DBNull.Value )
				o.idDittaOutlookAddin = Convert.ToString( rd["idDittaOutlookAddin"] );
			
			if( rd["note"] != DBNull.Value )
				o.note = Convert.ToString( rd["note"] );
			
			if( rd["email"] != DBNull.Value )
				o.email = Convert.ToString( rd["email"] );
			
			if( rd["Converita"] != DBNull.Value )
				o.Converita = Convert.ToInt32( rd["Converita"] );
			
			if( rd["DataModificaPassword"] != DBNull.Value )
				o.DataModificaPassword = Convert.ToDateTime( rd["DataModificaPassword"] );
			
			if( rd["DataUltimoLogin"] != DBNull.Value )
				o.DataUltimoLogin = Convert.ToDateTime( rd["DataUltimoLogin"] );
			
			if( rd["Disattivo"] != DBNull.Value )
				o.Disattivo = Convert.ToString( rd["Disattivo"] );
			
			if( rd["ObbligoCambioPwd"] != DBNull.Value )
				o.ObbligoCambioPwd = Convert.ToString( rd["ObbligoCambioPwd"] );
			
			// The last three columns are read only when the reader contains them, so a SELECT that
			// lacks these columns still maps without error.
			if (EntityGeneric.SqlDataReaderHasColumn(rd, "idTema") )
			{
				if( rd["idTema"] != DBNull.Value )
					o.idTema = Convert.ToInt32( rd["idTema"] );
			}
			
			if (EntityGeneric.SqlDataReaderHasColumn(rd, "isWinUserToOutlook") )
			{
				if( rd["isWinUserToOutlook"] != DBNull.Value )
					o.isWinUserToOutlook = Convert.ToBoolean( rd["isWinUserToOutlook"] );
			}
			
			if (EntityGeneric.SqlDataReaderHasColumn(rd, "isWinUserToBFlive") )
			{
				if( rd["isWinUserToBFlive"] != DBNull.Value )
					o.isWinUserToBFlive = Convert.ToBoolean( rd["isWinUserToBFlive"] );
			}
			
            // Loaded rows are marked not new, so a later Save issues an UPDATE keyed by Login.
            o.IsNew = false;

			return o ;
		}



		/// <summary>
		/// Returns all rows from the Utenti table.
		/// </summary>
		public static Utenti_Collection GetAllCollection()
		{
			// Returns every row, mapped through GetByDataReader. An empty table gives an empty
			// collection.
			return GetByDataReader( new SqlCommand( "SELECT * FROM Utenti " ) );
		}

		/// <summary>
		/// Returns all rows from the Utenti table.
		/// </summary>
		public static Utenti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is concatenated into the SQL only after VerificaOrdinamento accepts it. A
			// rejected value throws ArgumentException before any query runs.
			return GetByDataReader(new SqlCommand("SELECT * FROM Utenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns all rows from the Utenti table.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			// Returns the raw rows as a DataTable, without any mapping into Utenti objects.
			return TnetSql.ExecuteReader("SELECT * FROM Utenti");
		}

		/// <summary>
		/// Returns all rows from the Utenti table.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Uses the same ORDER BY check as GetAllCollection_Ord, but returns a DataTable.
			return TnetSql.ExecuteReader("SELECT * FROM Utenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Accepts only a list of column names, each optionally followed by ASC or DESC.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null or empty input is returned unchanged. Otherwise the whole string must be a
			// comma-separated list of names, each optionally bracketed, optionally prefixed with
			// one dotted part, and optionally followed by ASC or DESC, in any case. For example
			// "Login DESC, [email]" and "Utenti.Login asc" pass, while "Login DESC email" and
			// "LEN(Login)" throw.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, @"^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido");
			}
			return ColsOrder;
		}








		/// <summary>
		/// Returns a Utenti_Collection struct filled by a SqlCommand.
		/// </summary>
		public static Utenti_Collection GetByDataReader(  SqlCommand cmd )
		{
			// The command is bound to a new connection built from TnetSql.ConnectionString,
			// replacing any connection it already had. That connection is opened before the try,
			// so a failure to open is not wrapped.
			Utenti_Collection coll = new Utenti_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
		
			cn.Open();
			// Only the first row is probed for a totaleRigheQuery column carrying a total row
			// count. If the column is missing or not an int, the cast throws, the empty catch
			// ignores it, and TotaleRighePerPaginazione keeps its previous value.
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();

				while(rd.Read())
				{
					if (first)
					{
						first = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { }
					}							
					// Every row, the first included, is mapped and added in reader order.
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both handlers rethrow as a plain Exception with the same message and keep the
				// original as the inner exception.
				throw new Exception( ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception( ex.Message, ex );
			}
			finally
			{
				// Runs on success and on failure: the reader is closed if it was opened, then the
				// connection is closed and disposed.
				if( rd != null && ! rd.IsClosed )
					rd.Close();
				cn.Close();
				cn.Dispose();
			}

			// A query with no rows returns an empty collection, never null.
			return coll;
		} 


		#region GetByPks





		/// <summary>
		/// Returns an Utenti by primary key.
		/// </summary>
		public static Utenti GetByPk(object par_Login)
		{

			// Filters on the Login column through Utenti_Query. The result is the first match, or
			// null when nothing matches.
			Utenti_Query q = new Utenti_Query();
			q.AddWhereUguale(Columns.Login, par_Login);
			Utenti_Collection coll = q.GetCollection();

			if( coll.Count > 0 )
			{
				return coll[0];
			}
			return null;
		}





		#endregion


		/// <summary>
		/// Adds the parameters of all the columns to the command.
		/// </summary>
		void AddParameters(SqlCommand cmd)
		{
			// Adds a parameter for each of the 23 columns, in table order, to whatever command is
			// passed in. A null field becomes DBNull.Value because ADO.NET treats a parameter with
			// a null value as not supplied. Every parameter gets an explicit SqlDbType, so the
			// type does not depend on the value.
			SqlParameter param;

			if (this._Login == null)
			{
				param = new SqlParameter( "@Login", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Login", this._Login );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._Password == null)
			{
				param = new SqlParameter( "@Password", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Password", this._Password );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._CartellaSorgente == null)
			{
				param = new SqlParameter( "@CartellaSorgente", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@CartellaSorgente", this._CartellaSorgente );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._CartellaScollegati == null)
			{
				param = new SqlParameter( "@CartellaScollegati", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@CartellaScollegati", this._CartellaScollegati );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._CartellaReindicizzati == null)
			{
				param = new SqlParameter( "@CartellaReindicizzati", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@CartellaReindicizzati", this._CartellaReindicizzati );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._CartellaModificati == null)
			{
				param = new SqlParameter( "@CartellaModificati", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@CartellaModificati", this._CartellaModificati );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._AttivoWeb == null)
			{
				param = new SqlParameter( "@AttivoWeb", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@AttivoWeb", this._AttivoWeb );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._Barcode_CartellaBase == null)
			{
				param = new SqlParameter( "@Barcode_CartellaBase", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Barcode_CartellaBase", this._Barcode_CartellaBase );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._Barcode_CartellaInputSpezzamento == null)
			{
				param = new SqlParameter( "@Barcode_CartellaInputSpezzamento", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Barcode_CartellaInputSpezzamento", this._Barcode_CartellaInputSpezzamento );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._Barcode_CartellaInputArchDiretta == null)
			{
				param = new SqlParameter( "@Barcode_CartellaInputArchDiretta", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Barcode_CartellaInputArchDiretta", this._Barcode_CartellaInputArchDiretta );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._CartellaEstratti == null)
			{
				param = new SqlParameter( "@CartellaEstratti", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@CartellaEstratti", this._CartellaEstratti );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._WindowsUser == null)
			{
				param = new SqlParameter( "@WindowsUser", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@WindowsUser", this._WindowsUser );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._idDittaOutlookAddin == null)
			{
				param = new SqlParameter( "@idDittaOutlookAddin", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@idDittaOutlookAddin", this._idDittaOutlookAddin );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._note == null)
			{
				param = new SqlParameter( "@note", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@note", this._note );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._email == null)
			{
				param = new SqlParameter( "@email", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@email", this._email );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			// Nullable value types follow the same null-to-DBNull rule and are typed Int, DateTime
			// and Bit to match the columns.
			if (this._Converita == null)
			{
				param = new SqlParameter( "@Converita", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Converita", this._Converita );
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (this._DataModificaPassword == null)
			{
				param = new SqlParameter( "@DataModificaPassword", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@DataModificaPassword", this._DataModificaPassword );
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);

			if (this._DataUltimoLogin == null)
			{
				param = new SqlParameter( "@DataUltimoLogin", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@DataUltimoLogin", this._DataUltimoLogin );
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);

			if (this._Disattivo == null)
			{
				param = new SqlParameter( "@Disattivo", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Disattivo", this._Disattivo );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._ObbligoCambioPwd == null)
			{
				param = new SqlParameter( "@ObbligoCambioPwd", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@ObbligoCambioPwd", this._ObbligoCambioPwd );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._idTema == null)
			{
				param = new SqlParameter( "@idTema", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@idTema", this._idTema );
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (this._isWinUserToOutlook == null)
			{
				param = new SqlParameter( "@isWinUserToOutlook", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@isWinUserToOutlook", this._isWinUserToOutlook );
			}
			param.SqlDbType = SqlDbType.Bit;
			cmd.Parameters.Add(param);

			if (this._isWinUserToBFlive == null)
			{
				param = new SqlParameter( "@isWinUserToBFlive", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@isWinUserToBFlive", this._isWinUserToBFlive );
			}
			param.SqlDbType = SqlDbType.Bit;
			cmd.Parameters.Add(param);
		}

		/// <summary>
		/// Verifica runs first, so an oversized string throws before any command exists. The column
		/// list and the VALUES list must stay in the same order, and each name must match a
		/// parameter from AddParameters.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO Utenti(Login, Password, CartellaSorgente, CartellaScollegati, CartellaReindicizzati, CartellaModificati, AttivoWeb, Barcode_CartellaBase, Barcode_CartellaInputSpezzamento, Barcode_CartellaInputArchDiretta, CartellaEstratti, WindowsUser, idDittaOutlookAddin, note, email, Converita, DataModificaPassword, DataUltimoLogin, Disattivo, ObbligoCambioPwd, idTema, isWinUserToOutlook, isWinUserToBFlive) VALUES (@Login, @Password, @CartellaSorgente, @CartellaScollegati, @CartellaReindicizzati, @CartellaModificati, @AttivoWeb, @Barcode_CartellaBase, @Barcode_CartellaInputSpezzamento, @Barcode_CartellaInputArchDiretta, @CartellaEstratti, @WindowsUser, @idDittaOutlookAddin, @note, @email, @Converita, @DataModificaPassword, @DataUltimoLogin, @Disattivo, @ObbligoCambioPwd, @idTema, @isWinUserToOutlook, @isWinUserToBFlive)";

			return cmd;
		}

		/// <summary>
		/// Inserts a record into the Utenti table.
		/// </summary>
		public int Insert()
		{
			// Returns whatever TnetSql.ExecuteNonQuery returns for the insert command.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Updates a record in the Utenti table.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			// Uses the same length check and parameter set as the insert. Login appears only in
			// the WHERE clause, so this command cannot change the key: it updates the row whose
			// Login equals the current field.
			Verifica();
			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			// Every non-key column is overwritten, so fields left at their defaults on a partially
			// filled object replace the stored values.
			cmd.CommandText = "UPDATE Utenti SET Password = @Password,CartellaSorgente = @CartellaSorgente,CartellaScollegati = @CartellaScollegati,CartellaReindicizzati = @CartellaReindicizzati,CartellaModificati = @CartellaModificati,AttivoWeb = @AttivoWeb,Barcode_CartellaBase = @Barcode_CartellaBase,Barcode_CartellaInputSpezzamento = @Barcode_CartellaInputSpezzamento,Barcode_CartellaInputArchDiretta = @Barcode_CartellaInputArchDiretta,CartellaEstratti = @CartellaEstratti,WindowsUser = @WindowsUser,idDittaOutlookAddin = @idDittaOutlookAddin,note = @note,email = @email,Converita = @Converita,DataModificaPassword = @DataModificaPassword,DataUltimoLogin = @DataUltimoLogin,Disattivo = @Disattivo,ObbligoCambioPwd = @ObbligoCambioPwd,idTema = @idTema,isWinUserToOutlook = @isWinUserToOutlook,isWinUserToBFlive = @isWinUserToBFlive WHERE Login = @Login";

			return cmd;
		}
		/// <summary>
		/// Updates a record in the Utenti table.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		/// <summary>
		/// Deletes a record from the Utenti table by its primary key.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			// Only Login is needed, and no length check runs before a delete.
			SqlCommand cmd = new SqlCommand();

			SqlParameter param;

			if (this._Login == null)
			{
				param = new SqlParameter( "@Login", DBNull.Value );
			}
			else
			{
				param = new SqlParameter( "@Login", this._Login );
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);



			// The statement is keyed by Login alone.
			cmd.CommandText = "DELETE Utenti WHERE Login = @Login";

			return cmd;
		}
		/// <summary>
		/// Deletes a record from the Utenti table by its primary key.
		/// </summary>
		public int Delete()
		{
			// Runs the single-row delete only. Related rows are handled by DeleteAll in the custom
			// part of this class.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

        /// <summary>
        /// Inserts the record if it is new, otherwise updates it.
        /// </summary>
        public void Save()
        {
            // IsNew picks the path, and the row count from Insert or Update is discarded.
            if (this.IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }

		/// <summary>
		/// Objects "SaveCommand", return it, not ExecuteNonQuery
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Makes the same choice as Save but returns the command unexecuted, so a caller can
			// add it to a batch or a transaction.
			if (this.IsNew)
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
		}

		/// <summary>
		/// Only non-empty strings are checked, so null and "" always pass. A value longer than its
		/// column limit throws. For example, a 51-character Login throws, while a 50-character one
		/// passes. Numeric, date and bit fields are not checked.
		/// </summary>
		private void Verifica()
		{
			if( ! string.IsNullOrEmpty(_Login))
			{
				if(_Login.Length > 50)
				{
					throw new Exception( "Campo Login: la lunghezza eccede i 50 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_Password))
			{
				if(_Password.Length > 500)
				{
					throw new Exception( "Campo Password: la lunghezza eccede i 500 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_CartellaSorgente))
			{
				if(_CartellaSorgente.Length > 255)
				{
					throw new Exception( "Campo CartellaSorgente: la lunghezza eccede i 255 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_CartellaScollegati))
			{
				if(_CartellaScollegati.Length > 220)
				{
					throw new Exception( "Campo CartellaScollegati: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_CartellaReindicizzati))
			{
				if(_CartellaReindicizzati.Length > 220)
				{
					throw new Exception( "Campo CartellaReindicizzati: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_CartellaModificati))
			{
				if(_CartellaModificati.Length > 220)
				{
					throw new Exception( "Campo CartellaModificati: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_AttivoWeb))
			{
				if(_AttivoWeb.Length > 1)
				{
					throw new Exception( "Campo AttivoWeb: la lunghezza eccede i 1 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_Barcode_CartellaBase))
			{
				if(_Barcode_CartellaBase.Length > 220)
				{
					throw new Exception( "Campo Barcode_CartellaBase: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_Barcode_CartellaInputSpezzamento))
			{
				if(_Barcode_CartellaInputSpezzamento.Length > 220)
				{
					throw new Exception( "Campo Barcode_CartellaInputSpezzamento: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_Barcode_CartellaInputArchDiretta))
			{
				if(_Barcode_CartellaInputArchDiretta.Length > 220)
				{
					throw new Exception( "Campo Barcode_CartellaInputArchDiretta: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_CartellaEstratti))
			{
				if(_CartellaEstratti.Length > 220)
				{
					throw new Exception( "Campo CartellaEstratti: la lunghezza eccede i 220 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_WindowsUser))
			{
				if(_WindowsUser.Length > 100)
				{
					throw new Exception( "Campo WindowsUser: la lunghezza eccede i 100 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_idDittaOutlookAddin))
			{
				if(_idDittaOutlookAddin.Length > 15)
				{
					throw new Exception( "Campo idDittaOutlookAddin: la lunghezza eccede i 15 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_note))
			{
				if(_note.Length > 500)
				{
					throw new Exception( "Campo note: la lunghezza eccede i 500 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_email))
			{
				if(_email.Length > 250)
				{
					throw new Exception( "Campo email: la lunghezza eccede i 250 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_Disattivo))
			{
				if(_Disattivo.Length > 1)
				{
					throw new Exception( "Campo Disattivo: la lunghezza eccede i 1 caratteri consentiti" ); 
				}
			}
			if( ! string.IsNullOrEmpty(_ObbligoCambioPwd))
			{
				if(_ObbligoCambioPwd.Length > 1)
				{
					throw new Exception( "Campo ObbligoCambioPwd: la lunghezza eccede i 1 caratteri consentiti" ); 
				}
			}
		}


		/// <summary>
		/// Returns the same length limits that Verifica enforces, matched by exact, case-sensitive
		/// column name. Any other name returns -1, for example "login", or "Converita", which is
		/// not a string column.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo == "Login")
			{
				return 50;
			}
			if(campo == "Password")
			{
				return 500;
			}
			if(campo == "CartellaSorgente")
			{
				return 255;
			}
			if(campo == "CartellaScollegati")
			{
				return 220;
			}
			if(campo == "CartellaReindicizzati")
			{
				return 220;
			}
			if(campo == "CartellaModificati")
			{
				return 220;
			}
			if(campo == "AttivoWeb")
			{
				return 1;
			}
			if(campo == "Barcode_CartellaBase")
			{
				return 220;
			}
			if(campo == "Barcode_CartellaInputSpezzamento")
			{
				return 220;
			}
			if(campo == "Barcode_CartellaInputArchDiretta")
			{
				return 220;
			}
			if(campo == "CartellaEstratti")
			{
				return 220;
			}
			if(campo == "WindowsUser")
			{
				return 100;
			}
			if(campo == "idDittaOutlookAddin")
			{
				return 15;
			}
			if(campo == "note")
			{
				return 500;
			}
			if(campo == "email")
			{
				return 250;
			}
			if(campo == "Disattivo")
			{
				return 1;
			}
			if(campo == "ObbligoCambioPwd")
			{
				return 1;
			}
			return -1;
		}



	}
}
