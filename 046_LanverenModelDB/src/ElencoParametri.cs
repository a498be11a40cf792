/*
 * Maps rows of the ElencoParametri table to objects and back. Loaders read rows either through a
 * SqlDataReader, one object per row via GetByReaderRow, or as one XML string built by SQL Server's
 * FOR XML and turned into a list. Loaded objects have IsNew false, while a constructed one has
 * IsNew true, and Save uses that flag to choose an INSERT or an UPDATE. Insert and update commands
 * first run Verifica for column lengths, then bind every field through AddParameters.
 * ElencoParametri_Query builds filtered or paged commands whose rows come back through
 * GetByDataReader into an ElencoParametri_Collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace Lanveren.Model.DB
{
	#region " ElencoParametri  "

	public class ElencoParametri : EntityGeneric
	{
		#region "field"

/// <summary>
/// Nullable so that an unset id is sent to SQL as NULL; it is also the key that the update and
/// delete commands match on.
/// </summary>
private System.Nullable<int> _IdParametro;
private string _DescrizioneParametro;
private string _Note;
/// <summary>
/// True from the constructor and false on objects built by GetByReaderRow or GetBySerialization;
/// Save and GetSaveCommand read it to pick INSERT or UPDATE, and nothing in this class sets it back
/// after an insert.
/// </summary>
private bool _IsNew;
		#endregion

		#region "Properties"

public System.Nullable<int> IdParametro
{
    get	{ return _IdParametro; }
    set	{ _IdParametro = value;}
}

public string DescrizioneParametro
{
    get	{ return _DescrizioneParametro; }
    set	{ _DescrizioneParametro = value;}
}

public string Note
{
    get	{ return _Note; }
    set	{ _Note = value;}
}

		/// <summary>
		/// Ritorna Il valore se non è null, altrimenti ritorna 0 (Zero)
		/// </summary>
		public int NN_IdParametro
		{
			get
			{
				try
				{
					// A null id boxes to a null object, which Convert.ToInt32 turns into 0, so an
					// object with no id reports 0 here.
					return Convert.ToInt32(_IdParametro);
				}
				catch
				{
					return 0;
				}
			}
		}
			
		/// <summary>
		/// Indica se l'oggetto è nuovo
		/// </summary>
public bool IsNew
{
    get	{ return _IsNew; }
    set	{ _IsNew = value;}
}
		#endregion

		#region "Constructors"

		public ElencoParametri()
		{
			_IsNew = true;
		}
		#endregion

		#region "Serialization"

		public static System.Collections.Generic.List<ElencoParametri>  GetBySerialization(string sql)
        {
            return GetBySerialization(new SqlCommand(sql));
        }
		
		public static System.Collections.Generic.List<ElencoParametri> GetBySerialization(System.Data.SqlClient.SqlCommand cmd)
        {
            // Wraps the caller's SELECT so SQL Server returns one scalar: each row becomes an
            // ElencoParametri element with its columns as child elements, all inside
            // ArrayOfElencoParametri. ISNULL turns the NULL of an empty result into an empty
            // string, so the root element is still produced. The caller's SQL must be a SELECT
            // that accepts a trailing FOR XML clause.
            cmd.CommandText = "SELECT '<ArrayOfElencoParametri>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('ElencoParametri'), ELEMENTS), '') + '</ArrayOfElencoParametri>' array";
            string arrayXml = Convert.ToString(TnetSql.ExecuteScalar(cmd));
            System.Collections.Generic.List<ElencoParametri> items = (System.Collections.Generic.List<ElencoParametri>)TnetByteArray.StringToObject(typeof(System.Collections.Generic.List<ElencoParametri>), arrayXml);
            // The objects come from stored rows, so they are marked as not new before being
            // returned.
            items.ForEach(a => a.IsNew = false);
            return items;
        }
		
		public static System.Collections.Generic.List<ElencoParametri> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }
		
		public static System.Collections.Generic.List<ElencoParametri> GetBySerializationNoTimeout(System.Data.SqlClient.SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfElencoParametri>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('ElencoParametri'), ELEMENTS), '') + '</ArrayOfElencoParametri>' array";
            // Same wrapping as GetBySerialization; only the scalar call differs, going through
            // TnetSql.ExecuteScalarNoTimeout.
            string arrayXml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
            System.Collections.Generic.List<ElencoParametri> items = (System.Collections.Generic.List<ElencoParametri>)TnetByteArray.StringToObject(typeof(System.Collections.Generic.List<ElencoParametri>), arrayXml);
            items.ForEach(a => a.IsNew = false);
            return items;
        }
		#endregion
		#region "Custom Members"

		/// <summary>
		/// Crea un Oggetto Filtrato in base al risultato della query
		/// </summary>
		private static ElencoParametri GetByReaderRow(SqlDataReader rd)
		{
			ElencoParametri obj = new ElencoParametri();

			// Each column is copied only when it is not DBNull, so a NULL leaves the property
			// null; reading by name throws if the result set lacks the column, so any command
			// passed to GetByDataReader must return all three columns.
			if (rd["IdParametro"] != DBNull.Value)
			{
				obj.IdParametro = Convert.ToInt32(rd["IdParametro"]);
			}
			if (rd["DescrizioneParametro"] != DBNull.Value)
			{
				obj.DescrizioneParametro = Convert.ToString(rd["DescrizioneParametro"]);
			}
			if (rd["Note"] != DBNull.Value)
			{
				obj.Note = Convert.ToString(rd["Note"]);
			}

			// Marks the object as loaded, so that Save on it runs Update.
			obj.IsNew = false;
			return obj;
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// An ORDER BY clause cannot be passed as a parameter, so it is concatenated; only a
			// comma-separated list of column names (plain, dotted or bracketed), each optionally
			// followed by ASC or DESC, is accepted. Null or empty
			// passes through unchanged.
			if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
		#endregion

		#region "Public Methods"

		public static ElencoParametri_Collection GetAllCollection()
		{
			// Unfiltered and without ORDER BY, so row order is whatever SQL Server returns.
			return GetByDataReader(new SqlCommand("SELECT * " + " FROM ElencoParametri "));
		}

		public static ElencoParametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is checked before being concatenated, e.g. "DescrizioneParametro DESC"
			// passes; a value failing the check throws ArgumentException before any query runs.
			return GetByDataReader(new SqlCommand("SELECT * " + " FROM ElencoParametri " + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			// Returns a DataTable rather than entity objects, so IsNew and the length limits play
			// no part.
			return TnetSql.ExecuteReader("SELECT * " + " FROM ElencoParametri");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * " + " FROM ElencoParametri " + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}


		/// <summary>
		/// Column-name constants matching the names GetByReaderRow reads and ElencoParametri_Query
		/// registers.
		/// </summary>
		public struct Columns
		{
			public const string IdParametro = "IdParametro";
			public const string DescrizioneParametro = "DescrizioneParametro";
			public const string Note = "Note";
		}

		public static ElencoParametri_Collection GetByDataReader(SqlCommand cmd)
		{
			ElencoParametri_Collection coll = new ElencoParametri_Collection();
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = con;

			con.Open();
			// totaleRigheQuery is read once, from the first row only; when the result has no such
			// column, or it is not an int, the lookup throws and the empty catch leaves
			// TotaleRighePerPaginazione at 0, as with plain SELECT * queries.
			bool primoGiro = true;

			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					if (primoGiro)
					{
						primoGiro = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
				return coll;
			}
			catch (SqlException ex)
			{
				// Both catches rethrow as plain System.Exception with the same message and the
				// original as InnerException, so callers cannot catch SqlException directly.
				throw new System.Exception(ex.Message, ex);
			}
			catch (System.Exception ex)
			{
				throw new System.Exception(ex.Message, ex);
			}
			finally
			{
				// rd stays null if ExecuteReader threw; the reader is closed before the
				// connection.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				con.Close();
				con.Dispose();
			}
		}

		public static ElencoParametri GetByPk(object par_IdParametro)
		{
			ElencoParametri_Query q = new ElencoParametri_Query();
			// Returns the first row read for this key, or null when none matches.
			q.AddWhereUguale("IdParametro", par_IdParametro);

			ElencoParametri_Collection coll = q.GetCollection();

			if (coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parIdParametro;
			// A SqlParameter whose Value is null is not sent at all, so null becomes DBNull.Value
			// to send SQL NULL; the SqlDbType set afterwards fixes the type even for DBNull.
			if (_IdParametro == null)
			{
				parIdParametro = new SqlParameter("@IdParametro", DBNull.Value);
			}
			else
			{
				parIdParametro = new SqlParameter("@IdParametro", _IdParametro);
			}
			parIdParametro.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parIdParametro);

			SqlParameter parDescrizioneParametro;
			if (_DescrizioneParametro == null)
			{
				parDescrizioneParametro = new SqlParameter("@DescrizioneParametro", DBNull.Value);
			}
			else
			{
				parDescrizioneParametro = new SqlParameter("@DescrizioneParametro", _DescrizioneParametro);
			}
			parDescrizioneParametro.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parDescrizioneParametro);

			SqlParameter parNote;
			if (_Note == null)
			{
				parNote = new SqlParameter("@Note", DBNull.Value);
			}
			else
			{
				parNote = new SqlParameter("@Note", _Note);
			}
			parNote.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parNote);
		}

		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before any parameter is built, so an oversized field throws and no
			// command is returned.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// IdParametro is inserted explicitly, so the caller supplies the key; a null id is
			// sent as NULL.
			cmd.CommandText = "INSERT INTO ElencoParametri(" + "IdParametro, DescrizioneParametro, Note) " + "VALUES (" + "@IdParametro, @DescrizioneParametro, @Note)";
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
			AddParameters(cmd);
			// IdParametro appears only in the WHERE clause, so an update never changes the key
			// itself.
			cmd.CommandText = "UPDATE ElencoParametri SET " + "DescrizioneParametro = @DescrizioneParametro," + "Note = @Note " + "WHERE IdParametro = @IdParametro";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			// Only the key is bound, and Verifica is not called, since no field values are
			// written.
			SqlCommand cmd = new SqlCommand();
			SqlParameter parIdParametro;
			if (_IdParametro == null)
			{
				parIdParametro = new SqlParameter("@IdParametro", DBNull.Value);
			}
			else
			{
				parIdParametro = new SqlParameter("@IdParametro", _IdParametro);
			}
			parIdParametro.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parIdParametro);

			cmd.CommandText = "DELETE ElencoParametri WHERE IdParametro = @IdParametro";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		public void Save()
		{
			// IsNew is left unchanged here, so a repeated Save of a new object runs Insert again.
			if (IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}

		public SqlCommand GetSaveCommand()
		{
			// Builds the command Save would run without executing it, leaving the caller to decide
			// when and how it runs.
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		private void Verifica()
		{
			// Null or empty values pass; limits count characters, e.g. a 101-character description
			// throws while one of 100 is accepted. GetLength returns the same limits.
			if (!(String.IsNullOrEmpty(_DescrizioneParametro)) && _DescrizioneParametro.Length > 100)
			{
				throw new Exception("Campo DescrizioneParametro: la lunghezza eccede i 100 caratteri consentiti");
			}

			if (!(String.IsNullOrEmpty(_Note)) && _Note.Length > 500)
			{
				throw new Exception("Campo Note: la lunghezza eccede i 500 caratteri consentiti");
			}
		}

		public static int GetLength(string campo)
		{
			// Gives the limits Verifica checks, and -1 for any other name, IdParametro included;
			// the comparison is case-sensitive.
			if (campo == "DescrizioneParametro")
			{
				return 100;
			}
			if (campo == "Note")
			{
				return 500;
			}
			return -1;
		}
		#endregion
	}
	#endregion

	#region " ElencoParametri_Collection  "

	[Serializable()]
	public class ElencoParametri_Collection : System.Collections.Generic.List<ElencoParametri>
	{
		public ElencoParametri_Collection()	{}
		int _totaleRighePerPaginazione;

		/// <summary>
		/// Set by GetByDataReader from totaleRigheQuery on the first row; stays 0 when the result
		/// is empty or lacks that column.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get
			{ return _totaleRighePerPaginazione; }
			set
			{ _totaleRighePerPaginazione = value; }
		}
	}
	#endregion

	#region " ElencoParametri_Query  "

	public class ElencoParametri_Query : EntityQuery
	{
		public ElencoParametri_Query()
		{
			// Both base SELECTs wrap the table in a derived table aliased with the table's own
			// name; selectTop1 limits the inner SELECT to one row.
			select = "SELECT * FROM (SELECT * FROM ElencoParametri) AS ElencoParametri";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ElencoParametri) AS ElencoParametri";
			// Registers each column's SqlDbType on the base query, the same types AddParameters
			// uses.
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			c.Add("IdParametro", SqlDbType.Int);
			c.Add("DescrizioneParametro", SqlDbType.NVarChar);
			c.Add("Note", SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = c;
		}

		public ElencoParametri_Collection GetCollection()
		{
			return ElencoParametri.GetByDataReader(GetSqlCommand());
		}

		public ElencoParametri_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			// Paged results go through GetByDataReader, which copies totaleRigheQuery from the
			// first row into the collection's TotaleRighePerPaginazione.
			return ElencoParametri.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		}
	#endregion

}
