/*
 * Maps rows of the Barcode_Transcodifiche table to objects and writes them back. Each row holds a
 * Tipo of at most one character, a string to replace and its replacement. GetByDataReader turns a
 * SqlCommand's rows into a Barcode_Transcodifiche_Collection through GetByReaderRow, and GetByPk
 * and GetByTipo build their filters with Barcode_Transcodifiche_Query. Loaded objects have IsNew
 * false and constructed ones true. Save picks INSERT or UPDATE from that flag, and Insert records
 * the new Id so a later Save updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	public class Barcode_Transcodifiche : EntityGeneric
	{
		private Nullable<Int32> _Id;
		private String _Tipo;
		private String _StringaDaSostituire;
		private String _StringaSostitutiva;

		private Boolean _IsNew;

		
		//*** PROPERTY: Id
		
		public Nullable<Int32> Id
		{
			get { return _Id; }
			set { _Id = value; }
		}
		
		//*** PROPERTY: Tipo
		
		public String Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}
		
		//*** PROPERTY: StringaDaSostituire
		
		public String StringaDaSostituire
		{
			get { return _StringaDaSostituire; }
			set { _StringaDaSostituire = value; }
		}
		
		//*** PROPERTY: StringaSostitutiva
		
		public String StringaSostitutiva
		{
			get { return _StringaSostitutiva; }
			set { _StringaSostitutiva = value; }
		}
		

		public struct Columns
		{
			public const String Id = "Id";
			public const String Tipo = "Tipo";
			public const String StringaDaSostituire = "StringaDaSostituire";
			public const String StringaSostitutiva = "StringaSostitutiva";
		}
		
		/// <summary>
		///  Converte con tutte le eventuali eccezzioni la proprieta id in int
		/// </summary>
		/// <returns> valore intero della proprieta id se valida altrimenti 0</returns>
		public int NN_Id
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Id);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public Boolean IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		

		public Barcode_Transcodifiche()
		{
			_IsNew = true;
			// The strings start as "" rather than null, so a new object writes empty strings, not
			// NULL, for fields never set.
			_Tipo = "";
			_StringaDaSostituire = "";
			_StringaSostitutiva = "";
		}

		
		/// <summary>
		/// All four columns must be in the result set, since the reader's indexer throws
		/// IndexOutOfRangeException for a missing name. NULL columns keep the "" defaults.
		/// </summary>
		private static Barcode_Transcodifiche GetByReaderRow(SqlDataReader rd)
		{
			Barcode_Transcodifiche obj = new Barcode_Transcodifiche();
			
			if (rd["Id"] != DBNull.Value)
				obj.Id = Convert.ToInt32(rd["Id"]);

			if (rd["Tipo"] != DBNull.Value)
				obj.Tipo = Convert.ToString(rd["Tipo"]);

			if (rd["StringaDaSostituire"] != DBNull.Value)
				obj.StringaDaSostituire = Convert.ToString(rd["StringaDaSostituire"]);

			if (rd["StringaSostitutiva"] != DBNull.Value)
				obj.StringaSostitutiva = Convert.ToString(rd["StringaSostitutiva"]);

            

			obj.IsNew = false;

			return obj;
		}
		
		/// <summary>
		/// Only a comma-separated list of column names (plain, dotted or bracketed), each optionally
		/// followed by ASC or DESC, passes, because the text is concatenated into ORDER BY. A null value passes and yields a bare ORDER BY.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		
		public static Barcode_Transcodifiche_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Transcodifiche "));
		}
		
		public static Barcode_Transcodifiche_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Barcode_Transcodifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Barcode_Transcodifiche");
		}

		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Barcode_Transcodifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		
		/// <summary>
		/// Runs cmd on a new connection from TnetSql.ConnectionString, replacing any connection cmd
		/// had, and maps each row through GetByReaderRow. The reader and connection are closed in
		/// finally. cn.Open sits outside the try, so a failed open propagates unwrapped.
		/// </summary>
		public static Barcode_Transcodifiche_Collection GetByDataReader(SqlCommand cmd)
        {
        	Barcode_Transcodifiche_Collection collection = new Barcode_Transcodifiche_Collection();
        
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
        	SqlDataReader rd = null;

			cmd.Connection = cn;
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

                        try
                        {
							// No row-count column is read here, so TotaleRighePerPaginazione stays
							// 0 even for paged queries.
							collection.TotaleRighePerPaginazione = 0;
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
                // Failures are rethrown as a plain Exception with the same message, keeping the
                // original as InnerException.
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
		/// Returns the first row whose Id equals par_Id, or null when none matches.
		/// </summary>
		public static Barcode_Transcodifiche GetByPk(Object par_Id)
		{
			Barcode_Transcodifiche_Query qry = new Barcode_Transcodifiche_Query();
			qry.AddWhereUguale(Barcode_Transcodifiche.Columns.Id, par_Id);
			Barcode_Transcodifiche_Collection coll = qry.GetCollection();

			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

		#region SaveCommands
		private void AddParameters(SqlCommand cmd)
		{
			
			SqlParameter pId;
			if (_Id == null) pId = new SqlParameter("@Id", DBNull.Value);
			else pId = new SqlParameter("@Id", _Id);
			pId.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(pId);
			

			SqlParameter pTipo;
			if (_Tipo == null) pTipo = new SqlParameter("@Tipo", DBNull.Value);
			else pTipo = new SqlParameter("@Tipo", _Tipo);
			pTipo.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(pTipo);
			

			SqlParameter pStringaDaSostituire;
			if (_StringaDaSostituire == null) pStringaDaSostituire = new SqlParameter("@StringaDaSostituire", DBNull.Value);
			else pStringaDaSostituire = new SqlParameter("@StringaDaSostituire", _StringaDaSostituire);
			pStringaDaSostituire.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(pStringaDaSostituire);
			

			SqlParameter pStringaSostitutiva;
			if (_StringaSostitutiva == null) pStringaSostitutiva = new SqlParameter("@StringaSostitutiva", DBNull.Value);
			else pStringaSostitutiva = new SqlParameter("@StringaSostitutiva", _StringaSostitutiva);
			pStringaSostitutiva.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(pStringaSostitutiva);
			
		}
		
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

											// SELECT @@IDENTITY after the INSERT makes the scalar
											// result the generated Id.
											cmd.CommandText = "INSERT INTO Barcode_Transcodifiche(Tipo, StringaDaSostituire, StringaSostitutiva) VALUES (@Tipo, @StringaDaSostituire, @StringaSostitutiva) SELECT @@IDENTITY " ;
			return cmd;
		}
		
		public int Insert()
		{
			// Returns the new Id, stores it in Id and clears IsNew; a following Save
			// updates the row.
			int nuovoId = Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
			_Id = nuovoId;
			_IsNew = false;
			return nuovoId;
		}
		
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			// Overwrites all three strings. A null Id compares to NULL, matches no row and changes
			// nothing.
			cmd.CommandText = "UPDATE Barcode_Transcodifiche SET Tipo = @Tipo,StringaDaSostituire = @StringaDaSostituire,StringaSostitutiva = @StringaSostitutiva WHERE Id = @Id";
			return cmd;
		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter pId;
			if (_Id == null) pId = new SqlParameter("@Id", DBNull.Value);
			else pId = new SqlParameter("@Id", _Id);
			pId.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(pId);
			
			cmd.CommandText = "DELETE Barcode_Transcodifiche WHERE Id = @Id";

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
		/// Makes the same choice as Save but returns the command without running it.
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
		/// Null and empty values pass. For example, Tipo "AB" throws, and an 11-character
		/// StringaDaSostituire throws while a 10-character one passes.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1)
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_StringaDaSostituire) && _StringaDaSostituire.Length > 10)
				throw new Exception("Campo StringaDaSostituire: la lunghezza eccede i 10 caratteri consentiti");
			
			if (!string.IsNullOrEmpty(_StringaSostitutiva) && _StringaSostitutiva.Length > 10)
				throw new Exception("Campo StringaSostitutiva: la lunghezza eccede i 10 caratteri consentiti");
		}

		/// <summary>
		/// Returns the limits Verifica enforces, matched by exact, case-sensitive field name, and
		/// -1 for any other name, Id included.
		/// </summary>
		public static int GetLength(string campo)
		{
			
			if (campo == "Tipo")
				return 1;
			
			if (campo == "StringaDaSostituire")
				return 10;
			
			if (campo == "StringaSostitutiva")
				return 10;

			return -1;
		}
		
		#endregion
		
		/// <summary>
		/// Returns every row with the given Tipo, or null rather than an empty collection when none
		/// match.
		/// </summary>
		public static Barcode_Transcodifiche_Collection GetByTipo(String par_Tipo)
		{
			Barcode_Transcodifiche_Query qry = new Barcode_Transcodifiche_Query();
			qry.AddWhereUguale(Columns.Tipo, par_Tipo);
			Barcode_Transcodifiche_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
				return coll;
			else
				return null;
		}
		

	}
}
