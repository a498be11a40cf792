/*
 * Maps rows of the BUS_BF00_Log table to objects and writes them back. Reads take three routes.
 * GetByDataReader streams a SqlCommand's rows through GetByReaderRow into a
 * BUS_BF00_Log_Collection. GetBySerialization wraps the query in FOR XML and deserializes the
 * resulting string. GetAllDatatable returns a DataTable. Objects produced by either object loader
 * have IsNew false, while constructed ones have IsNew true, and Save uses that flag to choose
 * between the INSERT and the UPDATE, both built from the same AddParameters set. Verifica checks
 * string lengths before either command is built.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	public class BUS_BF00_Log : EntityGeneric
	{
		/// <summary>
		/// Null until loaded or set. The INSERT leaves it out and reads the generated value back,
		/// while UPDATE and DELETE match rows by it.
		/// </summary>
		private Nullable<Int32> _id;
		private String _AziendaBusiness;
		private String _DittaBusiness;
		private String _UtenteBusiness;
		private String _OperazOggetto;
		private String _Operaz;
		private Nullable<DateTime> _DtInserimento;
		private String _Note;

		private Boolean _IsNew;

		
		//*** PROPERTY: id
		
		public Nullable<Int32> id
		{
			get { return _id; }
			set { _id = value; }
		}
		
		//*** PROPERTY: AziendaBusiness
		
		public String AziendaBusiness
		{
			get { return _AziendaBusiness; }
			set { _AziendaBusiness = value; }
		}
		
		//*** PROPERTY: DittaBusiness
		
		public String DittaBusiness
		{
			get { return _DittaBusiness; }
			set { _DittaBusiness = value; }
		}
		
		//*** PROPERTY: UtenteBusiness
		
		public String UtenteBusiness
		{
			get { return _UtenteBusiness; }
			set { _UtenteBusiness = value; }
		}
		
		//*** PROPERTY: OperazOggetto
		
		public String OperazOggetto
		{
			get { return _OperazOggetto; }
			set { _OperazOggetto = value; }
		}
		
		//*** PROPERTY: Operaz
		
		public String Operaz
		{
			get { return _Operaz; }
			set { _Operaz = value; }
		}
		
		//*** PROPERTY: DtInserimento
		
		public Nullable<DateTime> DtInserimento
		{
			get { return _DtInserimento; }
			set { _DtInserimento = value; }
		}
		
		/// <summary>
		/// String view of _DtInserimento, so both properties share one field. Reading formats it
		/// with TnetConvert.ToDataString, and writing replaces it with whatever
		/// TnetConvert.ToDatetimeOrNull returns.
		/// </summary>
		public string DtInserimento_Str
		{
			get { return TnetConvert.ToDataString(_DtInserimento); }
			set { _DtInserimento = TnetConvert.ToDatetimeOrNull(value); }
		}
		
		//*** PROPERTY: Note
		
		public String Note
		{
			get { return _Note; }
			set { _Note = value; }
		}
		

		/// <summary>
		/// Column-name constants for building filters, as GetByPk does with Columns.id.
		/// </summary>
		public struct Columns
		{
			public const String id = "id";
			public const String AziendaBusiness = "AziendaBusiness";
			public const String DittaBusiness = "DittaBusiness";
			public const String UtenteBusiness = "UtenteBusiness";
			public const String OperazOggetto = "OperazOggetto";
			public const String Operaz = "Operaz";
			public const String DtInserimento = "DtInserimento";
			public const String Note = "Note";
		}
		
		/// <summary>
		/// Name of the DtInserimento_Str property, which has no table column of its own.
		/// </summary>
		public struct ColumnsFix
		{
			public const String DtInserimento_Str = "DtInserimento_Str";
		}
		
		/// <summary>
		///  Converte con tutte le eventuali eccezzioni la proprieta id in int
		/// </summary>
		/// <returns> valore intero della proprieta id se valida altrimenti 0</returns>
		public int NN_id
		{
			get
			{
				try
				{
					// A null _id is boxed to a null object, for which Convert.ToInt32 returns 0
					// without throwing. For example, id = 42 gives 42.
					return Convert.ToInt32(_id);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		/// <summary>
		///  Converte con tutte le eventuali eccezzioni la proprieta DtInserimento in DateTime
		/// </summary>
		/// <returns> valore DateTime della proprieta DtInserimento se valida altrimenti 1900/1/1</returns>
		public DateTime NN_DtInserimento
		{
			get
			{
				try
				{
					// A null _DtInserimento reaches Convert.ToDateTime as a null object, which
					// returns DateTime.MinValue without throwing, so 1900-01-01 comes only from
					// the catch.
					return Convert.ToDateTime(_DtInserimento);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}
		
		/// <summary>
		/// True for an object built with the constructor and false for one produced by a loader.
		/// Save and GetSaveCommand pick INSERT or UPDATE from it.
		/// </summary>
		public Boolean IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		

		public BUS_BF00_Log()
		{
			_IsNew = true;
			
			// Default operation code. GetByReaderRow keeps it when the Operaz column is NULL, and
			// Verifica allows at most one character.
			this._Operaz = "I";
		}
		public static List<BUS_BF00_Log> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
		}

		public static List<BUS_BF00_Log> GetBySerialization(SqlCommand cmd)
		{
			// Nests the caller's query in a scalar subquery. FOR XML RAW ('BUS_BF00_Log'),
			// ELEMENTS emits one BUS_BF00_Log element per row with a child element per non-NULL
			// column. ISNULL turns a result with no rows into '', leaving just the empty root
			// element. The root name is the one XmlSerializer uses for a List<BUS_BF00_Log>. The
			// caller's cmd is changed in place, so passing it again wraps it twice.
			cmd.CommandText = @"SELECT '<ArrayOfBUS_BF00_Log>' + ISNULL((" + cmd.CommandText + @" FOR XML RAW ('BUS_BF00_Log'), ELEMENTS), '') + '</ArrayOfBUS_BF00_Log>' array";
			string sresult = Convert.ToString(TnetSql.ExecuteScalar(cmd));

			List<BUS_BF00_Log> list = (List<BUS_BF00_Log>)TnetByteArray.StringToObject(typeof(List<BUS_BF00_Log>), sresult);
			// Marks every deserialized object as stored, so Save on it runs UPDATE.
			list.ForEach(delegate(BUS_BF00_Log obj) { obj.IsNew = false; });
			return list;
		}

		public static List<BUS_BF00_Log> GetBySerializationNoTimeout(string sql)
		{
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}

		/// <summary>
		/// Same steps as GetBySerialization, except the scalar is run through
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<BUS_BF00_Log> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			cmd.CommandText = @"SELECT '<ArrayOfBUS_BF00_Log>' + ISNULL((" + cmd.CommandText + @" FOR XML RAW ('BUS_BF00_Log'), ELEMENTS), '') + '</ArrayOfBUS_BF00_Log>' array";
			string sresult = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));

			List<BUS_BF00_Log> list = (List<BUS_BF00_Log>)TnetByteArray.StringToObject(typeof(List<BUS_BF00_Log>), sresult);
			list.ForEach(delegate(BUS_BF00_Log obj) { obj.IsNew = false; });
			return list;
		}

		/// <summary>
		/// All eight columns must be in the result set, since the SqlDataReader indexer throws
		/// IndexOutOfRangeException for a missing name. NULL columns keep the constructor defaults,
		/// so a NULL Operaz reads as "I".
		/// </summary>
		private static BUS_BF00_Log GetByReaderRow(SqlDataReader rd)
		{
			BUS_BF00_Log obj = new BUS_BF00_Log();
			
			if (rd["id"] != DBNull.Value)
				obj.id = Convert.ToInt32(rd["id"]);

			if (rd["AziendaBusiness"] != DBNull.Value)
				obj.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);

			if (rd["DittaBusiness"] != DBNull.Value)
				obj.DittaBusiness = Convert.ToString(rd["DittaBusiness"]);

			if (rd["UtenteBusiness"] != DBNull.Value)
				obj.UtenteBusiness = Convert.ToString(rd["UtenteBusiness"]);

			if (rd["OperazOggetto"] != DBNull.Value)
				obj.OperazOggetto = Convert.ToString(rd["OperazOggetto"]);

			if (rd["Operaz"] != DBNull.Value)
				obj.Operaz = Convert.ToString(rd["Operaz"]);

			if (rd["DtInserimento"] != DBNull.Value)
				obj.DtInserimento = Convert.ToDateTime(rd["DtInserimento"]);

			if (rd["Note"] != DBNull.Value)
				obj.Note = Convert.ToString(rd["Note"]);

            

			obj.IsNew = false;

			return obj;
		}
		
		/// <summary>
		/// ORDER BY check: a comma-separated list of column names (plain, dotted or bracketed),
		/// each optionally followed by ASC or DESC.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null ColsOrder skips the pattern check and is returned unchanged.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		
		public static BUS_BF00_Log_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_BF00_Log "));
		}
		
		public static BUS_BF00_Log_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_BF00_Log ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_BF00_Log");
		}

		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_BF00_Log ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		
		/// <summary>
		/// Runs cmd on a new connection from TnetSql.ConnectionString, replacing any connection cmd
		/// already had, and maps each row through GetByReaderRow. The reader and connection are
		/// closed in finally whether or not reading fails.
		/// </summary>
		public static BUS_BF00_Log_Collection GetByDataReader(SqlCommand cmd)
        {
        	BUS_BF00_Log_Collection collection = new BUS_BF00_Log_Collection();
        
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
        	SqlDataReader rd = null;

			cmd.Connection = cn;
            // Opened before the try, so a failure to open propagates as thrown, without the
            // rewrapping below.
            cn.Open();

        	bool primaVoltaRead = true;

            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (primaVoltaRead == true)
                    {
                        primaVoltaRead = false;

                        //Try catch perchè alla prime vol. magari c'è una colonna che non hai voglia di aggiungere alla tua select utile per la paginazione.
                        try
                        {
							// Only the first row is probed. Unboxing to int also throws if
							// totaleRigheQuery is not an SQL int, for example a bigint, and that
							// is swallowed too. In that case, or when no row comes back, the total
							// stays 0.
							collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }

                    collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Both handlers rethrow a plain Exception with the same message and the original
                // as InnerException, so a caller looking for a SqlException must check
                // InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                cn.Close();
                cn.Dispose();
            }

            return collection;
        }
        		

		/// <summary>
		/// Returns the first row whose id equals par_id, or null when none matches.
		/// </summary>
		public static BUS_BF00_Log GetByPk(Object par_id)
		{
			BUS_BF00_Log_Query qry = new BUS_BF00_Log_Query();
			qry.AddWhereUguale(BUS_BF00_Log.Columns.id, par_id);
			BUS_BF00_Log_Collection coll = qry.GetCollection();

			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

		#region SaveCommands
		private void AddParameters(SqlCommand cmd)
		{
			
			SqlParameter pid;
			if (_id == null) pid = new SqlParameter("@id", DBNull.Value);
			else pid = new SqlParameter("@id", _id);
			pid.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(pid);
			

			SqlParameter pAziendaBusiness;
			if (_AziendaBusiness == null) pAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
			else pAziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			pAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pAziendaBusiness);
			

			SqlParameter pDittaBusiness;
			if (_DittaBusiness == null) pDittaBusiness = new SqlParameter("@DittaBusiness", DBNull.Value);
			else pDittaBusiness = new SqlParameter("@DittaBusiness", _DittaBusiness);
			pDittaBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pDittaBusiness);
			

			SqlParameter pUtenteBusiness;
			if (_UtenteBusiness == null) pUtenteBusiness = new SqlParameter("@UtenteBusiness", DBNull.Value);
			else pUtenteBusiness = new SqlParameter("@UtenteBusiness", _UtenteBusiness);
			pUtenteBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pUtenteBusiness);
			

			SqlParameter pOperazOggetto;
			if (_OperazOggetto == null) pOperazOggetto = new SqlParameter("@OperazOggetto", DBNull.Value);
			else pOperazOggetto = new SqlParameter("@OperazOggetto", _OperazOggetto);
			pOperazOggetto.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pOperazOggetto);
			

			SqlParameter pOperaz;
			if (_Operaz == null) pOperaz = new SqlParameter("@Operaz", DBNull.Value);
			else pOperaz = new SqlParameter("@Operaz", _Operaz);
			pOperaz.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pOperaz);
			

			SqlParameter pDtInserimento;
			if (_DtInserimento == null) pDtInserimento = new SqlParameter("@DtInserimento", DBNull.Value);
			else pDtInserimento = new SqlParameter("@DtInserimento", _DtInserimento);
			pDtInserimento.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(pDtInserimento);
			

			SqlParameter pNote;
			if (_Note == null) pNote = new SqlParameter("@Note", DBNull.Value);
			else pNote = new SqlParameter("@Note", _Note);
			pNote.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(pNote);
			
		}
		
		public SqlCommand GetInsertCommand()
		{
			// Throws before any command exists when a string exceeds its column length.
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

																					// SELECT @@IDENTITY after the INSERT makes the
																					// scalar result the id just generated.
																					cmd.CommandText = "INSERT INTO BUS_BF00_Log(AziendaBusiness, DittaBusiness, UtenteBusiness, OperazOggetto, Operaz, DtInserimento, Note) VALUES (@AziendaBusiness, @DittaBusiness, @UtenteBusiness, @OperazOggetto, @Operaz, @DtInserimento, @Note) SELECT @@IDENTITY " ;
			return cmd;
		}
		
		public int Insert()
		{
			// The scalar from @@IDENTITY is a decimal, so it is converted through its string form:
			// for example, "57" gives 57. The new id is only returned; this object's id and IsNew
			// keep their values.
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
		}
		
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			// Sets every column except id from the fields. With a null id the WHERE compares to
			// NULL, matches no row and changes nothing.
			cmd.CommandText = "UPDATE BUS_BF00_Log SET AziendaBusiness = @AziendaBusiness,DittaBusiness = @DittaBusiness,UtenteBusiness = @UtenteBusiness,OperazOggetto = @OperazOggetto,Operaz = @Operaz,DtInserimento = @DtInserimento,Note = @Note WHERE id = @id";
			return cmd;
		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter pid;
			if (_id == null) pid = new SqlParameter("@id", DBNull.Value);
			else pid = new SqlParameter("@id", _id);
			pid.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(pid);
			
			cmd.CommandText = "DELETE BUS_BF00_Log WHERE id = @id";

			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		public void Save()
		{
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
		/// Makes the same choice as Save but returns the command without running it, so the caller
		/// decides when to execute it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		/// <summary>
		/// Each limit applies only to non-empty values. For example, a 13-character DittaBusiness
		/// throws, while a 12-character one or null passes. Note and DtInserimento are not checked
		/// here.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_AziendaBusiness) && _AziendaBusiness.Length > 100)
				throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_DittaBusiness) && _DittaBusiness.Length > 12)
				throw new Exception("Campo DittaBusiness: la lunghezza eccede i 12 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_UtenteBusiness) && _UtenteBusiness.Length > 20)
				throw new Exception("Campo UtenteBusiness: la lunghezza eccede i 20 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_OperazOggetto) && _OperazOggetto.Length > 200)
				throw new Exception("Campo OperazOggetto: la lunghezza eccede i 200 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_Operaz) && _Operaz.Length > 1)
				throw new Exception("Campo Operaz: la lunghezza eccede i 1 caratteri consentiti");
			
			
		}

		/// <summary>
		/// Returns the limits Verifica enforces, 0 for Note and -1 for any other name, id included.
		/// The comparison is case-sensitive, so "operaz" gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			
			if (campo == "AziendaBusiness")
				return 100;
			
			if (campo == "DittaBusiness")
				return 12;
			
			if (campo == "UtenteBusiness")
				return 20;
			
			if (campo == "OperazOggetto")
				return 200;
			
			if (campo == "Operaz")
				return 1;
			
			if (campo == "Note")
				return 0;
			return -1;
		}
		
		#endregion
		

	}
}
