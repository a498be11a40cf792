/*
 * Maps rows of the BUS_Connessioni table to objects and back, and offers static helpers that test
 * SQL Server connections, read path settings from other databases and run XML-driven update
 * scripts. Reads go through GetByDataReader and GetByReaderRow, or through the query builder for
 * key and type lookups. Writes build parameterized commands from the private fields via
 * AddParameters, after Verifica has checked field lengths. IsNew is true on construction and false
 * after a load, and it decides whether Save inserts or updates. The update helpers read scripts
 * with clsFile.ReadXml and run them through QueryCustom; for an AggBusiness path they also copy FE
 * code mappings in one transaction.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using System.IO;

namespace Lanveren.Model.DB{
	/// <summary>
	/// One instance holds one row, keyed by AziendaBusiness. That key is the WHERE value for
	/// update, delete and GetByPk.
	/// </summary>
	public class BUS_Connessioni : EntityGeneric
	{
		private string _AziendaBusiness;
		private string _Descrizione;
		private string _Server;
		private string _Login;
		private string _Password;
		private string _Db;
		private string _TipoArcProc;
		private string _DbBusiness;
		private string _TipoDatabase;
		/// <summary>
		/// Nullable so that a NULL Converita column round-trips: AddParameters sends DBNull when it
		/// has no value.
		/// </summary>
		private Int32? _Converita;
		private string _PathRpt;
		private string _PathAgg;
		private string _PosMenuFeBus;
		private string _IsSBC;
		/// <summary>
		/// True means Save and GetSaveCommand build an INSERT; false means an UPDATE keyed on
		/// AziendaBusiness.
		/// </summary>
		private bool _IsNew;

		public string AziendaBusiness
		{
			get { return _AziendaBusiness; }
			set { _AziendaBusiness = value; }
		}
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
		public string Server
		{
			get { return _Server; }
			set { _Server = value; }
		}
		public string Login
		{
			get { return _Login; }
			set { _Login = value; }
		}
		public string Password
		{
			get { return _Password; }
			set { _Password = value; }
		}
		public string DB
		{
			get { return _Db; }
			set { _Db = value; }
		}
		public string TipoArcProc
		{
			get { return _TipoArcProc; }
			set { _TipoArcProc = value; }
		}
		public string DbBusiness
		{
			get { return _DbBusiness; }
			set { _DbBusiness = value; }
		}
		public string TipoDatabase
		{
			get { return _TipoDatabase; }
			set { _TipoDatabase = value; }
		}
		public Int32? Converita
		{
			get { return _Converita; }
			set { _Converita = value; }
		}
		public string PathRpt
		{
			get { return _PathRpt; }
			set { _PathRpt = value; }
		}
		public string PathAgg
		{
			get { return _PathAgg; }
			set { _PathAgg = value; }
		}
		public string PosMenuFeBus
		{
			get { return _PosMenuFeBus; }
			set { _PosMenuFeBus = value; }
		}
		
		public string IsSBC
		{
			get { return _IsSBC; }
			set { _IsSBC = value; }
		}

		/// <summary>
		/// Read-only int view of Converita. A null Converita boxes to null, and Convert.ToInt32
		/// returns 0 for null, so callers get 0 instead of null.
		/// </summary>
		public int NN_Converita
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Converita);
				}
				catch
				{
					return 0;
				}
			}
		}
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		//Costruttore
		public BUS_Connessioni()
		{
			// Defaults are empty strings for the text fields, 'N' for TipoArcProc and IsSBC, and
			// 'S' for DbBusiness. AziendaBusiness, TipoDatabase, Converita, PathRpt, PathAgg and
			// PosMenuFeBus stay null, which AddParameters sends as DBNull.
			_IsNew = true;
			_Descrizione = "";
			_Server = "";
			_Login = "";
			_Password = "";
			_Db = "";
			_TipoArcProc = "N";
			_DbBusiness = "S";
			_IsSBC = "N";
		}
		/// <summary>
		/// Builds one object from the reader's current row. Every one of the 14 columns is read by
		/// name, so each must be present in the result set. A DBNull column is skipped and the
		/// constructor default stays: a NULL Descrizione yields "" and a NULL TipoArcProc yields
		/// "N".
		/// </summary>
		private static BUS_Connessioni GetByReaderRow(SqlDataReader rd)
		{
			BUS_Connessioni t=new BUS_Connessioni();
			if (rd["AziendaBusiness"]!=System.DBNull.Value)
			{
				t.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
			}
			if (rd["Descrizione"]!=System.DBNull.Value)
			{
				t.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			if (rd["Server"]!=System.DBNull.Value)
			{
				t.Server = Convert.ToString(rd["Server"]);
			}
			if (rd["Login"]!=System.DBNull.Value)
			{
				t.Login = Convert.ToString(rd["Login"]);
			}
			if (rd["Password"]!=System.DBNull.Value)
			{
				t.Password = Convert.ToString(rd["Password"]);
			}
			if (rd["DB"]!=System.DBNull.Value)
			{
				t.DB = Convert.ToString(rd["DB"]);
			}
			if (rd["TipoArcProc"]!=System.DBNull.Value)
			{
				t.TipoArcProc = Convert.ToString(rd["TipoArcProc"]);
			}
			if (rd["DbBusiness"]!=System.DBNull.Value)
			{
				t.DbBusiness = Convert.ToString(rd["DbBusiness"]);
			}
			if (rd["TipoDatabase"]!=System.DBNull.Value)
			{
				t.TipoDatabase = Convert.ToString(rd["TipoDatabase"]);
			}
			if (rd["Converita"]!=System.DBNull.Value)
			{
				t.Converita = Convert.ToInt32(rd["Converita"]);
			}
			if (rd["PathRpt"]!=System.DBNull.Value)
			{
				t.PathRpt = Convert.ToString(rd["PathRpt"]);
			}
			if (rd["PathAgg"]!=System.DBNull.Value)
			{
				t.PathAgg = Convert.ToString(rd["PathAgg"]);
			}
			if (rd["PosMenuFeBus"]!=System.DBNull.Value)
			{
				t.PosMenuFeBus = Convert.ToString(rd["PosMenuFeBus"]);
			}
			if (rd["IsSBC"]!=System.DBNull.Value)
			{
				t.IsSBC = Convert.ToString(rd["IsSBC"]);
			}
            // Marks the object as loaded, so a later Save issues an UPDATE rather than an INSERT.
            t.IsNew = false;
			return t;
		}
		public static BUS_Connessioni_Collection GetAllCollection()
		{
			// SELECT * keeps every column that GetByReaderRow reads by name.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Connessioni " ));
		}

		
		public static BUS_Connessioni_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder goes through CheckColsOrder before it is appended to the ORDER BY clause.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Connessioni ORDER BY " + CheckColsOrder(ColsOrder) + " " ));
		}
		
		/// <summary>
		/// Returns raw rows without mapping them to objects, so NULL columns stay DBNull instead of
		/// taking constructor defaults.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Connessioni");
		}

		
		/// <summary>
		/// Same ordering check as GetAllCollection_Ord, but the result is a DataTable.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Connessioni ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}

		private static string CheckColsOrder(string ColsOrder)
		{
			// Only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, is accepted, such as "[Server], DB DESC". Anything else throws
			// before the text reaches ORDER BY. A null or empty value is returned as is.
			if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
			}
			return ColsOrder;
		}

		/// <summary>
		/// Runs cmd on a new connection built from TnetSql.ConnectionString, replacing any
		/// connection already set on cmd. Each row becomes an object via GetByReaderRow. The reader
		/// and the connection are closed in finally, whether reading succeeds or throws.
		/// </summary>
		public static BUS_Connessioni_Collection GetByDataReader(SqlCommand cmd)
		{
			BUS_Connessioni_Collection t=new BUS_Connessioni_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection = conn;
			conn.Open();
			bool primo=true;
			try
			{	
				
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{   
					// primo makes the paging-total reset happen once, on the first row. With no
					// rows the collection's total is not touched.
					if (primo)
					{
						primo = false;
						// Errors from setting TotaleRighePerPaginazione are swallowed, so loading
						// rows continues.
						try
						{
							t.TotaleRighePerPaginazione = 0;

						}
						catch
						{
						}


					}
					t.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both catches rethrow a plain Exception with the same message and the original as
				// InnerException. Callers therefore see Exception rather than SqlException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// rd is still null if ExecuteReader threw, hence the null check before closing.
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return t;
		}
		/// <summary>
		/// Column-name constants. They match the names read in GetByReaderRow and the names
		/// accepted by GetLength.
		/// </summary>
		public struct Columns
		{
			public const string AziendaBusiness = "AziendaBusiness";
			public const string Descrizione = "Descrizione";
			public const string Server = "Server";
			public const string Login = "Login";
			public const string Password = "Password";
			public const string DB = "DB";
			public const string TipoArcProc = "TipoArcProc";
			public const string DbBusiness = "DbBusiness";
			public const string TipoDatabase = "TipoDatabase";
			public const string Converita = "Converita";
			public const string PathRpt = "PathRpt";
			public const string PathAgg = "PathAgg";
			public const string PosMenuFeBus = "PosMenuFeBus";
			public const string IsSBC = "IsSBC";
		}
		/// <summary>
		/// Restituisce un oggetto valorizzato con i valori della PK
		/// </summary>
		public static  BUS_Connessioni GetByPk(object par_AziendaBusiness)
		{
			
			// Filters on key equality through the query builder. If several rows matched, only the
			// first is returned; no match gives null.
			BUS_Connessioni_Query t=new BUS_Connessioni_Query();
			t.AddWhereUguale ("AziendaBusiness", par_AziendaBusiness);
			 BUS_Connessioni_Collection tColl= t.GetCollection();
			if (tColl.Count>0)
			{
				return tColl[0];
			}
			else 
				return null;
		}
		/// <summary>
		/// Adds one parameter per column, all 14, so the same set serves INSERT and UPDATE. A null
		/// field becomes DBNull; strings are typed NVarChar and Converita is typed Int.
		/// AziendaBusiness is included because the UPDATE uses it in its WHERE clause.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter AziendaBusinessParam;
			if (_AziendaBusiness==null)
			{
				AziendaBusinessParam = new SqlParameter("@AziendaBusiness", System.DBNull.Value);
			}
			else
			{
				AziendaBusinessParam = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			}
			AziendaBusinessParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(AziendaBusinessParam);
			SqlParameter DescrizioneParam;
			if (_Descrizione==null)
			{
				DescrizioneParam = new SqlParameter("@Descrizione", System.DBNull.Value);
			}
			else
			{
				DescrizioneParam = new SqlParameter("@Descrizione", _Descrizione);
			}
			DescrizioneParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(DescrizioneParam);
			SqlParameter ServerParam;
			if (_Server==null)
			{
				ServerParam = new SqlParameter("@Server", System.DBNull.Value);
			}
			else
			{
				ServerParam = new SqlParameter("@Server", _Server);
			}
			ServerParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(ServerParam);
			SqlParameter LoginParam;
			if (_Login==null)
			{
				LoginParam = new SqlParameter("@Login", System.DBNull.Value);
			}
			else
			{
				LoginParam = new SqlParameter("@Login", _Login);
			}
			LoginParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(LoginParam);
			SqlParameter PasswordParam;
			if (_Password==null)
			{
				PasswordParam = new SqlParameter("@Password", System.DBNull.Value);
			}
			else
			{
				PasswordParam = new SqlParameter("@Password", _Password);
			}
			PasswordParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(PasswordParam);
			SqlParameter DBParam;
			if (_Db==null)
			{
				DBParam = new SqlParameter("@DB", System.DBNull.Value);
			}
			else
			{
				DBParam = new SqlParameter("@DB", _Db);
			}
			DBParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(DBParam);
			SqlParameter TipoArcProcParam;
			if (_TipoArcProc==null)
			{
				TipoArcProcParam = new SqlParameter("@TipoArcProc", System.DBNull.Value);
			}
			else
			{
				TipoArcProcParam = new SqlParameter("@TipoArcProc", _TipoArcProc);
			}
			TipoArcProcParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(TipoArcProcParam);
			SqlParameter DbBusinessParam;
			if (_DbBusiness==null)
			{
				DbBusinessParam = new SqlParameter("@DbBusiness", System.DBNull.Value);
			}
			else
			{
				DbBusinessParam = new SqlParameter("@DbBusiness", _DbBusiness);
			}
			DbBusinessParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(DbBusinessParam);
			SqlParameter TipoDatabaseParam;
			if (_TipoDatabase==null)
			{
				TipoDatabaseParam = new SqlParameter("@TipoDatabase", System.DBNull.Value);
			}
			else
			{
				TipoDatabaseParam = new SqlParameter("@TipoDatabase", _TipoDatabase);
			}
			TipoDatabaseParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(TipoDatabaseParam);
			SqlParameter ConveritaParam;
			if (_Converita==null)
			{
				ConveritaParam = new SqlParameter("@Converita", System.DBNull.Value);
			}
			else
			{
				// Only reached when _Converita has a value, since the null case is handled above.
				ConveritaParam = new SqlParameter("@Converita", _Converita);
			}
			ConveritaParam.SqlDbType=System.Data.SqlDbType.Int;
			cmd.Parameters.Add(ConveritaParam);
			SqlParameter PathRptParam;
			if (_PathRpt==null)
			{
				PathRptParam = new SqlParameter("@PathRpt", System.DBNull.Value);
			}
			else
			{
				PathRptParam = new SqlParameter("@PathRpt", _PathRpt);
			}
			PathRptParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(PathRptParam);
			SqlParameter PathAggParam;
			if (_PathAgg==null)
			{
				PathAggParam = new SqlParameter("@PathAgg", System.DBNull.Value);
			}
			else
			{
				PathAggParam = new SqlParameter("@PathAgg", _PathAgg);
			}
			PathAggParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(PathAggParam);
			SqlParameter PosMenuFeBusParam;
			if (_PosMenuFeBus==null)
			{
				PosMenuFeBusParam = new SqlParameter("@PosMenuFeBus", System.DBNull.Value);
			}
			else
			{
				PosMenuFeBusParam = new SqlParameter("@PosMenuFeBus", _PosMenuFeBus);
			}
			PosMenuFeBusParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(PosMenuFeBusParam);
			SqlParameter IsSBCParam;
			if (_IsSBC==null)
			{
				IsSBCParam = new SqlParameter("@IsSBC", System.DBNull.Value);
			}
			else
			{
				IsSBCParam = new SqlParameter("@IsSBC", _IsSBC);
			}
			IsSBCParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(IsSBCParam);
			
		}
		//inserimento
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before any parameter is built, so an over-long field throws and no
			// command is returned.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_Connessioni(AziendaBusiness, Descrizione, Server, Login, Password, DB, TipoArcProc, DbBusiness, TipoDatabase, Converita, PathRpt, PathAgg, PosMenuFeBus, IsSBC) VALUES (@AziendaBusiness, @Descrizione, @Server, @Login, @Password, @DB, @TipoArcProc, @DbBusiness, @TipoDatabase, @Converita, @PathRpt, @PathAgg, @PosMenuFeBus, @IsSBC)";
			return cmd;
		}
		public int Insert()
		{
			// Returns the count from TnetSql.ExecuteNonQuery. IsNew is not changed here.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		//fine inserimento
		//aggiorna
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Every column except the key is overwritten from the fields, so values filled in at
			// load time are written back. Example: a NULL Descrizione loads as "" and is then
			// stored as an empty string. The key itself cannot be changed this way.
			cmd.CommandText = "UPDATE BUS_Connessioni SET Descrizione = @Descrizione,Server = @Server,Login = @Login,Password = @Password, DB = @DB,TipoArcProc = @TipoArcProc,DbBusiness = @DbBusiness,TipoDatabase = @TipoDatabase,Converita = @Converita,PathRpt = @PathRpt,PathAgg = @PathAgg,PosMenuFeBus = @PosMenuFeBus,IsSBC = @IsSBC WHERE AziendaBusiness = @AziendaBusiness";
			return cmd;
		}
		public int Update()
		{
			// Returns the affected row count; 0 means no row has this AziendaBusiness.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		//Fine Aggiorna
		//cancella per chiave primaria
		public SqlCommand GetDeleteCommand()
		{
			// Only the key parameter is built, and no length check runs before a delete.
			SqlCommand cmd = new SqlCommand();
			SqlParameter AziendaBusinessParam;
			
			if (_AziendaBusiness==null)
			{
				AziendaBusinessParam = new SqlParameter("@AziendaBusiness", System.DBNull.Value);
			}
			else
			{
				AziendaBusinessParam = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			}
			AziendaBusinessParam.SqlDbType=System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(AziendaBusinessParam);
			cmd.CommandText = "DELETE BUS_Connessioni WHERE AziendaBusiness = @AziendaBusiness";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		//fine cancella
		public void Save()
		{
			// The branch depends only on IsNew, which the caller or GetByReaderRow sets. Save does
			// not update IsNew afterwards.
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
		/// Makes the same choice as Save, but returns the command unexecuted so the caller decides
		/// how to run it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			//Inserimento
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else //aggiornamento
			{
				return GetUpdateCommand();
			}
		}		
		/// <summary>
		/// Length limits per column, the same numbers GetLength returns; null or empty values are
		/// not checked. The first over-long field throws. Example: a 101-character Server fails,
		/// while a 500-character Password passes.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_AziendaBusiness))
			{
				if(_AziendaBusiness.Length > 100)
				{
					throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Descrizione))
			{
				if(_Descrizione.Length > 100)
				{
					throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Server))
			{
				if(_Server.Length > 100)
				{
					throw new Exception("Campo Server: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Login))
			{
				if(_Login.Length > 100)
				{
					throw new Exception("Campo Login: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Password))
			{
				if(_Password.Length > 500)
				{
					throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Db))
			{
				if(_Db.Length > 100)
				{
					throw new Exception("Campo DB: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_TipoArcProc))
			{
				if(_TipoArcProc.Length > 1)
				{
					throw new Exception("Campo TipoArcProc: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_DbBusiness))
			{
				if(_DbBusiness.Length > 1)
				{
					throw new Exception("Campo DbBusiness: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_TipoDatabase))
			{
				if(_TipoDatabase.Length > 100)
				{
					throw new Exception("Campo TipoDatabase: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_PathRpt))
			{
				if(_PathRpt.Length > 550)
				{
					throw new Exception("Campo PathRpt: la lunghezza eccede i 550 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_PathAgg))
			{
				if(_PathAgg.Length > 550)
				{
					throw new Exception("Campo PathAgg: la lunghezza eccede i 550 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_PosMenuFeBus))
			{
				if(_PosMenuFeBus.Length > 2)
				{
					throw new Exception("Campo PosMenuFeBus: la lunghezza eccede i 2 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_IsSBC))
			{
				if(_IsSBC.Length > 1)
				{
					throw new Exception("Campo IsSBC: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}
		/// <summary>
		/// Returns the maximum length for a column name, matching Verifica. The comparison is exact
		/// and case-sensitive, so an unknown name such as "server" gives -1. Converita is not
		/// listed, so it also gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "AziendaBusiness")
			{
				return 100;
			}
			if (campo == "Descrizione")
			{
				return 100;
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
			if (campo == "TipoArcProc")
			{
				return 1;
			}
			if (campo == "DbBusiness")
			{
				return 1;
			}
			if (campo == "TipoDatabase")
			{
				return 100;
			}
			if (campo == "PathRpt")
			{
				return 550;
			}
			if (campo == "PathAgg")
			{
				return 550;
			}
			if (campo == "PosMenuFeBus")
			{
				return 2;
			}
			if (campo == "IsSBC")
			{
				return 1;
			}
			return -1;
		}
        public static DataTable GetBUS_AllConnessioniDettagliate()
        {
            // TIPO maps TipoArcProc 'S' to 'ARC' and 'N' to 'AZI'. Any other value, NULL included,
            // gives NULL because the CASE has no ELSE. Rows are ordered by TipoDatabase, then by
            // AziendaBusiness.
            SqlCommand cmd = new SqlCommand("SELECT " +
                " CASE TipoArcProc" +
                "        WHEN 'S' THEN 'ARC'" +
                "        WHEN 'N' THEN 'AZI'" +
                "    END as TIPO , " +
                 " BUS_Connessioni.*  " +
                 "  from " +
                 "  [BUS_Connessioni] order by TipoDatabase,[AziendaBusiness] "
                );

            return TnetSql.ExecuteReader(cmd);
        }
        /// <summary>
        /// Returns true only when at least one row has TipoArcProc 'N', at least one has 'S', and
        /// every 'S' row has both PathRpt and PathAgg non-null. Any query failure gives false.
        /// </summary>
        public static bool chekDB_Configurati()
        {
            DataTable dt;
            try
            {
                dt = TnetSql.ExecuteReader(
                        " SELECT count (*) from " +
                        "  [BUS_Connessioni] " +
                        " where TipoArcProc='N'"
                    );
                // A missing or empty result is treated like a zero count.
                if (dt != null && dt.Rows.Count > 0)
                {
                    if (Convert.ToInt32(dt.Rows[0][0]) == 0)
                        return false;
                }
                else
                    return false;
                dt = TnetSql.ExecuteReader(
                        " SELECT count (*) from " +
                        "  [BUS_Connessioni] " +
                        " where TipoArcProc='S'"
                    );
                if (dt != null && dt.Rows.Count > 0)
                {
                    int tot = Convert.ToInt32(dt.Rows[0][0]);
                    if (tot == 0)
                        return false;
                    dt = TnetSql.ExecuteReader(
                               " SELECT count (*) from " +
                               "  [BUS_Connessioni] " +
                               " where TipoArcProc='S' and" +
                               "  [PathRpt] is not null" +
                               " and" +
                               "  PathAgg is not null "
                           );
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        int tot1 = Convert.ToInt32(dt.Rows[0][0]);
                        // Example: three 'S' rows where one has a null PathAgg give tot 3 and tot1
                        // 2, so the method falls through to false.
                        if (tot == tot1)
                            return true;
                    }
                }
                return false;
            }
            catch (Exception)
            {

                return false;
            }

        }

        /// <summary>
        /// Returns null rather than an empty collection when no row has that TipoArcProc, so
        /// callers must check for null.
        /// </summary>
        public static BUS_Connessioni_Collection GetByTipo(object par_TipoArcProc)
        {

            BUS_Connessioni_Query t = new BUS_Connessioni_Query();
            t.AddWhereUguale("TipoArcProc", par_TipoArcProc);
            BUS_Connessioni_Collection tColl = t.GetCollection();
            if (tColl.Count > 0)
            {
                return tColl;
            }
            else
                return null;
        }

        /// <summary>
        /// Reads the update scripts at path and returns the highest ordine among them. maxOrdine
        /// starts at 0, so an empty list, or one with only negative ordini, returns 0. A failure
        /// returns -1 with the message in strErrore.
        /// </summary>
        public static int GetIndexFileAggiornamentoBusiness(string path, out string strErrore)
        {
            try
            {
                System.Collections.Generic.List<BusinessObject.Utilities.Utility.queryXml> lsq = BusinessObject.Utilities.Utility.clsFile.ReadXml(path);
                strErrore = string.Empty;
                int maxOrdine = 0;
                foreach (BusinessObject.Utilities.Utility.queryXml qxml in lsq)
                {
                    if (qxml.ordine > maxOrdine)
                        maxOrdine = qxml.ordine;
                }
                return maxOrdine;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return -1;
            }
        }

        public static bool AggiornamentoBusiness(string idDbBusiness, bool bsimulazione, string path, out string strErrore)
        {
            // Passes an empty nomeFile on to ReadXml.
            return AggiornamentoBusiness(idDbBusiness, bsimulazione, path, "", out strErrore);
        }


        /// <summary>
        /// Runs the XML scripts through QueryCustom.ExcuteByXML with the simulation flag; a failure
        /// there returns false. The FE mapping step runs only when the last segment of path is
        /// exactly AggBusiness, and its result then decides the return. A path ending in a
        /// separator gives an empty file name, so the mapping step is skipped.
        /// </summary>
        public static bool AggiornamentoBusiness(string idDbBusiness, bool bsimulazione, string path, string nomeFile, out string strErrore)
        {
            try
            {
                System.Collections.Generic.List<BusinessObject.Utilities.Utility.queryXml> lsq = BusinessObject.Utilities.Utility.clsFile.ReadXml(path, nomeFile);
                // strErrore is an out parameter, so it must be assigned before it is passed by ref
                // to ExcuteByXML.
                strErrore = string.Empty;
                if (!QueryCustom.ExcuteByXML(lsq, bsimulazione, idDbBusiness, ref strErrore))
                    return false;
                if (Path.GetFileName(path) == "AggBusiness")
                {
                    if (!AggiornamentoMappaturaFE(idDbBusiness, bsimulazione, out strErrore))
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Errors from ReadXml or anything after it come back as false, with only the
                // exception message.
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Copies e-invoicing code mappings from the FE_* tables into the LANBERIA_FE_Map_* tables,
        /// adding only the codes not already present. It returns false with the message in
        /// strErrore on any exception.
        /// </summary>
        public static bool AggiornamentoMappaturaFE(string idDbBusiness, bool bsimulazione, out string strErrore)
        {
            try
            {
                // All inserts are queued in tnetCL and run together at the end. Nothing is written
                // unless all five sources were read without an exception.
                strErrore = string.Empty;
                DataTable dt,dt1;
                TnetSqlCommandCollection tnetCL = new TnetSqlCommandCollection();
                // OBJECT_ID returns NULL when the source table does not exist, so each block is
                // skipped for a missing table. These FE_* reads pass no idDbBusiness, while the
                // LANBERIA_FE_Map_* reads and the final transaction do.
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_ModalitaPagamento')");
                if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
                {
                    // Keeps only rows whose CodGestionale passes ISNUMERIC with 'e0' appended,
                    // then casts the code to smallint for the lookup and insert below.
                    dt1 = TnetSql.ExecuteReader("select distinct cast(CodGestionale as smallint) as CodGestionale, CodFE from FE_ModalitaPagamento where ISNUMERIC(CodGestionale + 'e0') = 1");
                    if (dt1 != null && dt1.Rows.Count > 0)
                    {
                        // The existing mappings are read once before the loop and not refreshed.
                        // Two source rows with the same code therefore both queue an insert.
                        DataTable dttTmp = TnetSql.ExecuteReader("select * from LANBERIA_FE_Map_ModalitaPagamento", idDbBusiness);
                        foreach (DataRow dr in dt1.Rows)
                        {
                            short codicePagamento = Convert.ToInt16(dr["CodGestionale"]);
                            // Numeric DataTable.Select filter; code 5 gives the filter
                            // "ID_CodicePagamento = 5".
                            if (dttTmp.Select("ID_CodicePagamento = " + codicePagamento + "").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                // The row is inserted from tabpaga where tb_codpaga matches. If
                                // tabpaga has no such code, the INSERT…SELECT adds nothing.
                                cmd.CommandText = "INSERT INTO LANBERIA_FE_Map_ModalitaPagamento(ID_TipoPagamento, ID_CodicePagamento, ModalitaPagamento) select tb_tippaga, tb_codpaga, @ModalitaPagamento from tabpaga where tb_codpaga = @codicePagamento";
                                cmd.Parameters.AddWithValue("@codicePagamento", codicePagamento);
                                cmd.Parameters.AddWithValue("@ModalitaPagamento", dr["CodFE"]);
                                tnetCL.AddCommand(cmd);
                            }
                        }
                    }
                }
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_TipoRitenuta')");
                if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
                {
                    dt1 = TnetSql.ExecuteReader("select * from FE_TipoRitenuta");
                    if (dt1 != null && dt1.Rows.Count > 0)
                    {
                        DataTable dttTmp = TnetSql.ExecuteReader("select * from LANBERIA_FE_Map_TipiRitenuta", idDbBusiness);
                        foreach (DataRow dr in dt1.Rows)
                        {
                            string ritCod = Convert.ToString(dr["CodGestionale"]);
                            // Codes are cut to 4 characters before lookup and insert; "ABCDE"
                            // becomes "ABCD". Distinct codes that share their first four
                            // characters therefore map to one Codice.
                            if (ritCod.Length > 4)
                                ritCod = ritCod.Substring(0, 4);
                            // Single quotes are doubled so the value stays a literal inside the
                            // Select filter; O'K becomes 'O''K'.
                            if (dttTmp.Select("Codice = '" + ritCod.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO LANBERIA_FE_Map_TipiRitenuta (Codice,TipoRitenuta) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", ritCod);
                                cmd.Parameters.AddWithValue("@valore", dr["CodFE"]);
                                tnetCL.AddCommand(cmd);
                            }
                        }
                    }
                }

                // Same pattern as the block above: truncate to 4 characters, look up in the
                // existing map, and queue an insert for a missing code.
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_TipoCassa')");
                if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
                {
                    dt1 = TnetSql.ExecuteReader("select * from FE_TipoCassa");
                    if (dt1 != null && dt1.Rows.Count > 0)
                    {
                        DataTable dttTmp = TnetSql.ExecuteReader("select * from LANBERIA_FE_Map_TipiCassa", idDbBusiness);
                        foreach (DataRow dr in dt1.Rows)
                        {
                            string ritCod = Convert.ToString(dr["CodGestionale"]);
                            if (ritCod.Length > 4)
                                ritCod = ritCod.Substring(0, 4);
                            if (dttTmp.Select("Codice = '" + ritCod.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO LANBERIA_FE_Map_TipiCassa (Codice,TipoCassa) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", ritCod);
                                cmd.Parameters.AddWithValue("@valore", dr["CodFE"]);
                                tnetCL.AddCommand(cmd);
                            }
                        }
                    }
                }

                // Same truncate, look-up and queue pattern, writing to CondizionePagamento.
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_CondizioniPagamento')");
                if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
                {
                    dt1 = TnetSql.ExecuteReader("select * from FE_CondizioniPagamento");
                    if (dt1 != null && dt1.Rows.Count > 0)
                    {
                        DataTable dttTmp = TnetSql.ExecuteReader("select * from LANBERIA_FE_Map_CondizioniPagamento", idDbBusiness);
                        foreach (DataRow dr in dt1.Rows)
                        {
                            string ritCod = Convert.ToString(dr["CodGestionale"]);
                            if (ritCod.Length > 4)
                                ritCod = ritCod.Substring(0, 4);
                            if (dttTmp.Select("Codice = '" + ritCod.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO LANBERIA_FE_Map_CondizioniPagamento (Codice,CondizionePagamento) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", ritCod);
                                cmd.Parameters.AddWithValue("@valore", dr["CodFE"]);
                                tnetCL.AddCommand(cmd);
                            }
                        }
                    }
                }

                // Same truncate, look-up and queue pattern, writing to CausalePagamento.
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_CausalePagamento')");
                if (dt != null && dt.Rows.Count > 0 && dt.Rows[0][0] != DBNull.Value)
                {
                    dt1 = TnetSql.ExecuteReader("select * from FE_CausalePagamento");
                    if (dt1 != null && dt1.Rows.Count > 0)
                    {
                        DataTable dttTmp = TnetSql.ExecuteReader("select * from LANBERIA_FE_Map_CausaliPagamento", idDbBusiness);
                        foreach (DataRow dr in dt1.Rows)
                        {
                            string ritCod = Convert.ToString(dr["CodGestionale"]);
                            if (ritCod.Length > 4)
                                ritCod = ritCod.Substring(0, 4);
                            if (dttTmp.Select("Codice = '" + ritCod.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO LANBERIA_FE_Map_CausaliPagamento (Codice,CausalePagamento) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", ritCod);
                                cmd.Parameters.AddWithValue("@valore", dr["CodFE"]);
                                tnetCL.AddCommand(cmd);
                            }
                        }
                    }
                }

                // The transaction runs only when something was queued; bsimulazione is handed to
                // ExecuteTransaction.
                if (tnetCL.Count > 0)
                {
                    TnetSql.ExecuteTransaction(tnetCL, bsimulazione, idDbBusiness);
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        public static bool CreaCollegamentiBusiness(string idDbBusiness, string path, out string strErrore)
        {
            // Delegates with an empty nomeFile.
            return AggiornaBusinessFilePerBusiness(idDbBusiness, path, "", out strErrore);
        }

        /// <summary>
        /// Reads the scripts and looks up the BUS_Connessioni row by idDbBusiness. It passes that
        /// row's AziendaBusiness to ExcuteByXML as parameter AziendaBusiness. When no row matches,
        /// the scripts run with an empty parameter list. The ExcuteByXML result is returned and
        /// strErrore stays empty on that path.
        /// </summary>
        public static bool AggiornaBusinessFilePerBusiness(string idDbBusiness, string path, string nomeFile, out string strErrore)
        {
            try
            {
                System.Collections.Generic.List<BusinessObject.Utilities.Utility.queryXml> lsq = BusinessObject.Utilities.Utility.clsFile.ReadXml(path, nomeFile);
                var lstParam = new System.Collections.Generic.List<parametriDb>();
                BUS_Connessioni conn = GetByPk(idDbBusiness);
                strErrore = string.Empty;
                if (conn != null)
                {
                    parametriDb p = new parametriDb();
                    p.Nome = "AziendaBusiness";
                    p.Valore=conn.AziendaBusiness;
                    lstParam.Add(p);
                }
                return QueryCustom.ExcuteByXML(lsq, null, false, lstParam);
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns the highest hh_prog in LANBERIA_FE_Release of the given database, or 0 on any
        /// failure.
        /// </summary>
        public static int GetMaxOrdineBusness(string idDbBusiness)
        {
            int MaxOrdine = 0;
            DataTable dt = new DataTable();
            try
            {
                // MAX over an empty table still returns one row holding NULL. Convert.ToInt32 on
                // DBNull throws InvalidCastException, which the catch turns into 0.
                dt = TnetSql.ExecuteReader("SELECT " +
                                               " max([hh_prog] ) as maxOrder from LANBERIA_FE_Release",idDbBusiness);

                if (dt != null && dt.Rows.Count > 0)
                {
                    MaxOrdine = Convert.ToInt32(dt.Rows[0][0]);
                }

                return MaxOrdine;
            }
            catch (Exception)
            {
                return MaxOrdine;
            }
        }
        /// <summary>
        /// Returns the OpNome column of OPERAT for idDbArcProc. On failure the empty DataTable
        /// created first is returned, so callers cannot tell an error from having no users.
        /// </summary>
        public static System.Data.DataTable GetUtentiArcProc(string idDbArcProc)
        {
            System.Data.DataTable dt = new System.Data.DataTable();
            try
            {
                dt = TnetSql.ExecuteReader("SELECT OpNome " +
                                              " FROM OPERAT", idDbArcProc);
                return dt;
            }
            catch (Exception)
            {
                return dt;
            }
          
        }

        /// <summary>
        /// Connects to the master database of NomeServer and lists sys.databases. True means the
        /// connection opened and both reads ran. The database names and the schema table are read
        /// but not returned.
        /// </summary>
        public static bool TestIstanzaConnessione(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out string err)
        {
            bool bRes = false;
            err = "";
            try
            {
                System.Collections.Generic.List<string> dbName = new System.Collections.Generic.List<string>();

                SqlConnectionStringBuilder csb = new SqlConnectionStringBuilder();
                csb.InitialCatalog = "master";
                csb.DataSource = NomeServer;
                csb.UserID = login;
                csb.Password = Password;
                csb.CurrentLanguage = "us_english";
                // Exact, case-sensitive match. For SQLSERVER_INTSEC the builder is replaced, so
                // login and Password are dropped and integrated security is used. A null
                // TipoConnessione throws here and the catch returns false.
                if (TipoConnessione.Equals("SQLSERVER_INTSEC"))
                {
                    csb = new SqlConnectionStringBuilder();
                    csb.IntegratedSecurity = true;
                    csb.PersistSecurityInfo = false;
                    csb.InitialCatalog = "master";
                    csb.DataSource = NomeServer;
                    csb.CurrentLanguage = "us_english";
                }
                string connectionString = csb.ConnectionString;

                using (SqlConnection con = new SqlConnection(connectionString))
                {
                    con.Open();
                    using (SqlCommand cmd = new SqlCommand("SELECT name from " +
                        "sys.databases", con))
                    using (System.Data.IDataReader rdr = cmd.ExecuteReader())
                    {
                        while (rdr.Read())
                            dbName.Add(rdr[0].ToString());
                    }
                    DataTable DBList = con.GetSchema("Databases");

                    con.Close();
                    bRes = true;
                }

                return bRes;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Looks for a table named REGEDIT through INFORMATION_SCHEMA on the given connection
        /// string. A failed query is treated as the table being absent.
        /// </summary>
        private static bool checkTableRegeditExists(string ParametriConnessione)
        {
            try
            {
                DataTable dt = TnetSql.ExecuteReader("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'REGEDIT'", string.Empty, ParametriConnessione);
                if (dt != null && dt.Rows.Count > 0)
                    return true;
                else
                    return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Passes Rpt = true, which selects the RptDir entries.
        /// </summary>
        public static bool GetElencoPathRpt(bool isArcProc,bool isBusiness,string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPathRpt, ref string Err)
        {
            return GetElencoPath(true,isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida, ref dtElencoPathRpt, ref Err);
        }

        /// <summary>
        /// Returns false without testing when isArcProc is false, and false when TestConnessione
        /// fails. When REGEDIT is missing the result is still true but dtElencoPath is set to null,
        /// so callers must check it. Rpt picks re_nomprop 'RptDir' or 'BusAggDir'.
        /// </summary>
        private static bool GetElencoPath(bool Rpt,bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPath, ref string Err)
        {
            bConnessioneValida = false;
            try
            {
                if (!isArcProc)
                    return false;
                if (!TestConnessione(isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida))
                    return false;
                // Built from the same arguments TestConnessione used just above.
                string ParametriConnessione = TnetSql.GetStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
                if (checkTableRegeditExists(ParametriConnessione))
                {
                    if (Rpt)
                        dtElencoPath = TnetSql.ExecuteReader("select distinct  re_valprop from [REGEDIT] where re_nomprop = 'RptDir'", string.Empty, ParametriConnessione);
                    else
                        dtElencoPath = TnetSql.ExecuteReader("select distinct  re_valprop from [REGEDIT] where re_nomprop = 'BusAggDir'", string.Empty, ParametriConnessione);
                }
                else
                {
                    dtElencoPath = null;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Err receives the full exception text, stack trace included, via ToString.
                Err = ex.ToString();
                return false;
            }
        }

        public static bool GetElencoPathAgg(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPathAgg, ref string Err)
        {
            // Passes Rpt = false, which selects the BusAggDir entries.
            return GetElencoPath(false, isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida, ref dtElencoPathAgg, ref Err);
        }

        /// <summary>
        /// bConnessioneValida reports only whether the connection string works; the return value
        /// also needs the probe query to succeed. isBusiness takes precedence and probes tabanaz.
        /// Otherwise isArcProc probes OPERAT, and with neither flag a valid connection alone
        /// returns true.
        /// </summary>
        public static bool TestConnessione(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida)
        {
            bConnessioneValida = false;
            bool bRet = false;
            try
            {
                string ParametriConnessione = TnetSql.GetStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
                bConnessioneValida = TnetSql.TestStringaConnessione(ParametriConnessione);
                bRet = bConnessioneValida;
                if (bConnessioneValida)
                {
                    if (isBusiness)
                    {
                        try
                        {
                            DataTable dt = TnetSql.ExecuteReader("SELECT *  FROM  tabanaz", string.Empty, ParametriConnessione);
                            bRet = true;
                        }
                        catch (Exception)
                        {
                            bRet = false;
                        }
                    }
                    else
                    {
                        if (isArcProc)
                        {
                            try
                            {
                                DataTable dt = TnetSql.ExecuteReader("SELECT *  FROM  OPERAT", string.Empty, ParametriConnessione);
                                bRet = true;
                            }
                            catch (Exception)
                            {
                                bRet = false;
                            }

                        }

                    }
                }
                return bRet;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Fills only Password and AziendaBusiness from each row; the other fields keep constructor
        /// defaults and IsNew stays true. DBNull.ToString() gives an empty string, so a NULL
        /// Password becomes "".
        /// </summary>
        public static BUS_Connessioni_Collection GetBUS_ConnessioniAggiornamento()
        {
            DataTable dt;
            BUS_Connessioni_Collection dtCol = new BUS_Connessioni_Collection();
            dt = TnetSql.ExecuteReader(new SqlCommand("select * from BUS_Connessioni"));
            BUS_Connessioni bus = null;
            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    bus = new BUS_Connessioni();
                    bus.Password = dt.Rows[i]["Password"].ToString();
                    bus.AziendaBusiness = dt.Rows[i]["AziendaBusiness"].ToString();
                    dtCol.Add(bus);
                }
            }
            return dtCol;
        }
        /// <summary>
        /// Parameters for GetUpdateCommandAggiornaPwd only. Descrizione, Server, Login, DB and
        /// Converita are left out. Most are typed VarChar, while PosMenuFeBus and IsSBC are typed
        /// NVarChar.
        /// </summary>
        private void AddParametersAgg(SqlCommand cmd)
        {
            SqlParameter AziendaBusinessParam;
            if (_AziendaBusiness == null)
            {
                AziendaBusinessParam = new SqlParameter("@AziendaBusiness", System.DBNull.Value);
            }
            else
            {
                AziendaBusinessParam = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            AziendaBusinessParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(AziendaBusinessParam);
            SqlParameter PasswordParam;
            if (_Password == null)
            {
                PasswordParam = new SqlParameter("@Password", System.DBNull.Value);
            }
            else
            {
                PasswordParam = new SqlParameter("@Password", _Password);
            }
            PasswordParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(PasswordParam);
            SqlParameter TipoArcProcParam;
            if (_TipoArcProc == null)
            {
                TipoArcProcParam = new SqlParameter("@TipoArcProc", System.DBNull.Value);
            }
            else
            {
                TipoArcProcParam = new SqlParameter("@TipoArcProc", _TipoArcProc);
            }
            TipoArcProcParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(TipoArcProcParam);
            SqlParameter DbBusinessParam;
            if (_DbBusiness == null)
            {
                DbBusinessParam = new SqlParameter("@DbBusiness", System.DBNull.Value);
            }
            else
            {
                DbBusinessParam = new SqlParameter("@DbBusiness", _DbBusiness);
            }
            DbBusinessParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(DbBusinessParam);
            SqlParameter TipoDatabaseParam;
            if (_TipoDatabase == null)
            {
                TipoDatabaseParam = new SqlParameter("@TipoDatabase", System.DBNull.Value);
            }
            else
            {
                TipoDatabaseParam = new SqlParameter("@TipoDatabase", _TipoDatabase);
            }
            TipoDatabaseParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(TipoDatabaseParam);
            SqlParameter PathRptParam;
            if (_PathRpt == null)
            {
                PathRptParam = new SqlParameter("@PathRpt", System.DBNull.Value);
            }
            else
            {
                PathRptParam = new SqlParameter("@PathRpt", _PathRpt);
            }
            PathRptParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(PathRptParam);
            SqlParameter PathAggParam;
            if (_PathAgg == null)
            {
                PathAggParam = new SqlParameter("@PathAgg", System.DBNull.Value);
            }
            else
            {
                PathAggParam = new SqlParameter("@PathAgg", _PathAgg);
            }
            PathAggParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(PathAggParam);
            SqlParameter PosMenuFeBusParam;
            if (_PosMenuFeBus == null)
            {
                PosMenuFeBusParam = new SqlParameter("@PosMenuFeBus", System.DBNull.Value);
            }
            else
            {
                PosMenuFeBusParam = new SqlParameter("@PosMenuFeBus", _PosMenuFeBus);
            }
            PosMenuFeBusParam.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(PosMenuFeBusParam);
            SqlParameter IsSBCParam;
            if (_IsSBC == null)
            {
                IsSBCParam = new SqlParameter("@IsSBC", System.DBNull.Value);
            }
            else
            {
                IsSBCParam = new SqlParameter("@IsSBC", _IsSBC);
            }
            IsSBCParam.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(IsSBCParam);
        }

        /// <summary>
        /// Updates the listed columns by key without calling Verifica, so lengths are not checked
        /// here. Descrizione, Server, Login, DB and Converita keep their stored values.
        /// </summary>
        public SqlCommand GetUpdateCommandAggiornaPwd()
        {
            SqlCommand cmd = new SqlCommand();
            AddParametersAgg(cmd);
            cmd.CommandText = "UPDATE BUS_Connessioni SET Password = @Password, TipoArcProc = @TipoArcProc " +
                               ",DbBusiness = @DbBusiness , TipoDatabase = @TipoDatabase,PathAgg=@PathAgg" +
                               ",PathRpt=@PathRpt"+
                               ", PosMenuFeBus = @PosMenuFeBus,IsSBC = @IsSBC " +
                               " WHERE AziendaBusiness = @AziendaBusiness ";
            return cmd;
        }
        /// <summary>
        /// Runs SELECT * on BusTabCheckName over a connection string built from the arguments.
        /// bConnessioneValida and the return value become true only if that query succeeds, and the
        /// table comes back in dttBusTable. Errors are stored in strMsgError as full exception
        /// text; it is cleared on entry.
        /// </summary>
        public static bool CKIN_GetBusTabCheck(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password
                                                                                   , string TipoConnessione, string BusTabCheckName, out bool bConnessioneValida, out DataTable dttBusTable, ref string strMsgError)
        {
            bool blRet = false;
            string strQuery = string.Empty;
            string strStringaConn = string.Empty;
            bConnessioneValida = false;
            dttBusTable = null;
            strMsgError = string.Empty;

            try
            {
                strStringaConn = TnetSql.GetStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
                strQuery = "SELECT * FROM " + QuoteTableName(BusTabCheckName);

                // strQuery always holds at least "SELECT * FROM ", so only an empty connection
                // string skips the query. An empty table name lets the query run, and its error
                // goes into strMsgError.
                if (!string.IsNullOrEmpty(strStringaConn) && !string.IsNullOrEmpty(strQuery))
                {
                    try
                    {
                        dttBusTable = TnetSql.ExecuteReader(strQuery, string.Empty, strStringaConn);
                        bConnessioneValida = true;
                        blRet = true;
                    }
                    catch (Exception ex)
                    {
                        strMsgError = ex.ToString();
                        blRet = false;
                    }
                }

                return blRet;
            }
            catch (Exception ex)
            {
                strMsgError = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Brackets each dot-separated part, returning a null or empty name unchanged. Spaces and
        /// outer brackets are stripped, then any remaining ']' is doubled. Examples:
        /// "[dbo].Clienti" gives "[dbo].[Clienti]", and "a]b" gives "[a]]b]".
        /// </summary>
        private static string QuoteTableName(string nomeTabella)
        {
            if (string.IsNullOrEmpty(nomeTabella))
                return nomeTabella;
            // Splits on every dot, so a dot inside a bracketed name also splits it.
            string[] parti = nomeTabella.Split('.');
            for (int i = 0; i < parti.Length; i++)
            {
                parti[i] = "[" + parti[i].Trim().TrimStart('[').TrimEnd(']').Replace("]", "]]") + "]";
            }
            return string.Join(".", parti);
        }
    }
}
