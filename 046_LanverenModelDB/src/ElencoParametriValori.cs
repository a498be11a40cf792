/*
 * Maps rows of ElencoParametriValori, each storing a ValoreParametro for an IdParametro together
 * with a Ditta and an Utente, to objects and back. Loaders build one object per row through
 * GetByReaderRow and mark it not new, while new objects start with IsNew true, and Save picks
 * INSERT or UPDATE from that flag. Insert and update commands check column lengths in Verifica and
 * then bind every field through AddParameters. Lookups by key, by Ditta, Utente and IdParametro
 * together, or by optional filters go through ElencoParametriValori_Query and end in
 * GetByDataReader, which fills an ElencoParametriValori_Collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;



namespace Lanveren.Model.DB
{
	#region " ElencoParametriValori_Validation  "

	public class ElencoParametriValori_Validation
	{
	}
	#endregion

	#region " ElencoParametriValori  "

	public class ElencoParametriValori : EntityGeneric
	{
		#region "field"

/// <summary>
/// Key of the row; nothing here generates it, so it is bound explicitly on insert, and GetMax
/// returns the highest stored value.
/// </summary>
private System.Nullable<int> _IdParametriValori;
private string _Utente;
private string _Ditta;
/// <summary>
/// Holds a value of IdParametro, the column name that keys ElencoParametri;
/// GetByUtenteDittaParametro and GetAllByFiltri filter on it.
/// </summary>
private System.Nullable<int> _IdParametro;
private string _ValoreParametro;
/// <summary>
/// True from the constructor and false on objects built by GetByReaderRow; Save and GetSaveCommand
/// read it, and no method here resets it after an insert.
/// </summary>
private bool _IsNew;
		#endregion

		#region "Properties"

public System.Nullable<int> IdParametriValori
{
    get	{ return _IdParametriValori; }
    set	{ _IdParametriValori = value;}
}

public string Utente
{
    get	{ return _Utente; }
    set	{ _Utente = value;}
}

public string Ditta
{
    get	{ return _Ditta; }
    set	{ _Ditta = value;}
}

public System.Nullable<int> IdParametro
{
    get	{ return _IdParametro; }
    set	{ _IdParametro = value;}
}

public string ValoreParametro
{
    get	{ return _ValoreParametro; }
    set	{ _ValoreParametro = value;}
}

		/// <summary>
		/// Ritorna Il valore se non è null, altrimenti ritorna 0 (Zero)
		/// </summary>
		public int NN_IdParametriValori
		{
			get
			{
				try
				{
					// A null key boxes to a null object, which Convert.ToInt32 turns into 0.
					return Convert.ToInt32(_IdParametriValori);
				}
				catch
				{
					return 0;
				}
			}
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
					// Same conversion as NN_IdParametriValori: a null IdParametro reads as 0.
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

		public ElencoParametriValori()
		{
			_IsNew = true;
		}
		#endregion

		#region "Custom Members"

		/// <summary>
		/// Crea un Oggetto Filtrato in base al risultato della query
		/// </summary>
		private static ElencoParametriValori GetByReaderRow(SqlDataReader rd)
		{
			ElencoParametriValori obj = new ElencoParametriValori();

			// Each column is copied only when it is not DBNull, leaving the property null
			// otherwise; reading by name throws if the result set lacks a column, so commands
			// passed to GetByDataReader must return all five.
			if (rd["IdParametriValori"] != DBNull.Value)
			{
				obj.IdParametriValori = Convert.ToInt32(rd["IdParametriValori"]);
			}
			if (rd["Utente"] != DBNull.Value)
			{
				obj.Utente = Convert.ToString(rd["Utente"]);
			}
			if (rd["Ditta"] != DBNull.Value)
			{
				obj.Ditta = Convert.ToString(rd["Ditta"]);
			}
			if (rd["IdParametro"] != DBNull.Value)
			{
				obj.IdParametro = Convert.ToInt32(rd["IdParametro"]);
			}
			if (rd["ValoreParametro"] != DBNull.Value)
			{
				obj.ValoreParametro = Convert.ToString(rd["ValoreParametro"]);
			}

			// Marks the object as loaded, so Save on it runs Update.
			obj.IsNew = false;
			return obj;
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// ColsOrder is concatenated into ORDER BY as text, so it must match the
			// TnetSql.ColonneOrdinamento pattern or ArgumentException is thrown; null or empty is
			// returned unchanged.
			if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
		#endregion

		#region "Public Methods"

		public static ElencoParametriValori_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * " + " FROM ElencoParametriValori "));
		}

		public static ElencoParametriValori_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// e.g. "Ditta, Utente DESC" is checked by VerificaOrdinamento before the query is
			// built.
			return GetByDataReader(new SqlCommand("SELECT * " + " FROM ElencoParametriValori " + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			// Returns a DataTable rather than entity objects, so IsNew and the length limits play
			// no part.
			return TnetSql.ExecuteReader("SELECT * " + " FROM ElencoParametriValori");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * " + " FROM ElencoParametriValori " + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}


		/// <summary>
		/// Column-name constants matching the names GetByReaderRow reads and the query class
		/// registers.
		/// </summary>
		public struct Columns
		{
			public const string IdParametriValori = "IdParametriValori";
			public const string Utente = "Utente";
			public const string Ditta = "Ditta";
			public const string IdParametro = "IdParametro";
			public const string ValoreParametro = "ValoreParametro";
		}

		public static ElencoParametriValori_Collection GetByDataReader(SqlCommand cmd)
		{
			ElencoParametriValori_Collection coll = new ElencoParametriValori_Collection();
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = con;

			con.Open();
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
							// The first row sets TotaleRighePerPaginazione to 0 without reading
							// any count column, so this collection reports 0 for paged and unpaged
							// queries alike.
							coll.TotaleRighePerPaginazione = 0;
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
				// Both catches rethrow as plain System.Exception keeping the message and the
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

		public static ElencoParametriValori GetByPk(object par_IdParametriValori)
		{
			ElencoParametriValori_Query q = new ElencoParametriValori_Query();
			// Returns the first row read for this key, or null when none matches.
			q.AddWhereUguale("IdParametriValori", par_IdParametriValori);

			ElencoParametriValori_Collection coll = q.GetCollection();

			if (coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parIdParametriValori;
			// Null fields become DBNull.Value because a SqlParameter with a null Value is not
			// sent; Utente and Ditta are bound as VarChar and ValoreParametro as NVarChar, the
			// types the query class registers.
			if (_IdParametriValori == null)
			{
				parIdParametriValori = new SqlParameter("@IdParametriValori", DBNull.Value);
			}
			else
			{
				parIdParametriValori = new SqlParameter("@IdParametriValori", _IdParametriValori);
			}
			parIdParametriValori.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parIdParametriValori);

			SqlParameter parUtente;
			if (_Utente == null)
			{
				parUtente = new SqlParameter("@Utente", DBNull.Value);
			}
			else
			{
				parUtente = new SqlParameter("@Utente", _Utente);
			}
			parUtente.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parUtente);

			SqlParameter parDitta;
			if (_Ditta == null)
			{
				parDitta = new SqlParameter("@Ditta", DBNull.Value);
			}
			else
			{
				parDitta = new SqlParameter("@Ditta", _Ditta);
			}
			parDitta.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parDitta);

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

			SqlParameter parValoreParametro;
			if (_ValoreParametro == null)
			{
				parValoreParametro = new SqlParameter("@ValoreParametro", DBNull.Value);
			}
			else
			{
				parValoreParametro = new SqlParameter("@ValoreParametro", _ValoreParametro);
			}
			parValoreParametro.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(parValoreParametro);
		}

		public SqlCommand GetInsertCommand()
		{
			// Verifica runs first, so an oversized field throws before a command exists.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// IdParametriValori is inserted explicitly and must be set beforehand; a null key is
			// sent as NULL.
			cmd.CommandText = "INSERT INTO ElencoParametriValori(" + "IdParametriValori, Utente, Ditta, IdParametro, ValoreParametro) " + "VALUES (" + "@IdParametriValori, @Utente, @Ditta, @IdParametro, @ValoreParametro)";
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
			// The key is used only in the WHERE clause, so the other four columns are rewritten
			// and the key is kept.
			cmd.CommandText = "UPDATE ElencoParametriValori SET " + "Utente = @Utente," + "Ditta = @Ditta," + "IdParametro = @IdParametro," + "ValoreParametro = @ValoreParametro " + "WHERE IdParametriValori = @IdParametriValori";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			// Only the key is bound and Verifica is skipped, since no field values are written.
			SqlCommand cmd = new SqlCommand();
			SqlParameter parIdParametriValori;
			if (_IdParametriValori == null)
			{
				parIdParametriValori = new SqlParameter("@IdParametriValori", DBNull.Value);
			}
			else
			{
				parIdParametriValori = new SqlParameter("@IdParametriValori", _IdParametriValori);
			}
			parIdParametriValori.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parIdParametriValori);

			cmd.CommandText = "DELETE ElencoParametriValori WHERE IdParametriValori = @IdParametriValori";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		public void Save()
		{
			// IsNew is not changed here, so saving a new object twice runs Insert twice.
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
			// Returns the command Save would run without executing it.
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
			// Null or empty values pass; limits count characters, e.g. a 16-character Ditta throws
			// while 15 is accepted. GetLength returns the same limits.
			if (!(String.IsNullOrEmpty(_Utente)) && _Utente.Length > 50)
			{
				throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
			}

			if (!(String.IsNullOrEmpty(_Ditta)) && _Ditta.Length > 15)
			{
				throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti");
			}

			if (!(String.IsNullOrEmpty(_ValoreParametro)) && _ValoreParametro.Length > 250)
			{
				throw new Exception("Campo ValoreParametro: la lunghezza eccede i 250 caratteri consentiti");
			}
		}

		public static int GetLength(string campo)
		{
			// Gives the limits Verifica checks, and -1 for any other name, the int columns
			// included; the comparison is case-sensitive.
			if (campo == "Utente")
			{
				return 50;
			}
			if (campo == "Ditta")
			{
				return 15;
			}
			if (campo == "ValoreParametro")
			{
				return 250;
			}
			return -1;
		}

		public static ElencoParametriValori GetByUtenteDittaParametro(object par_ditta, object par_utente, object par_idparametro)
		{
			// Each filter names its column, so the argument order (ditta, utente, idparametro)
			// only has to match the parameters; with several matching rows the first one read is
			// returned, and without ORDER BY which row comes first is not fixed.
			ElencoParametriValori_Query q = new ElencoParametriValori_Query();
			q.AddWhereUguale("Ditta", par_ditta);
			q.AddWhereUguale("Utente", par_utente);
			q.AddWhereUguale("IdParametro", par_idparametro);
			ElencoParametriValori_Collection coll = q.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}

		public static int GetMax()
		{
			// ISNULL makes an empty table yield 0 instead of NULL; e.g. stored keys 3, 8 and 5
			// give 8. The cell is read as int, turned into a string and converted back to the
			// returned int.
			return Convert.ToInt32(TnetSql.ExecuteReader("   SELECT  isnull(max( IdParametriValori ),0) AS massimo FROM  ElencoParametriValori").Rows[0].Field<int>(0).ToString());
		}

		public static ElencoParametriValori_Collection GetAllByFiltri(string par_ditta, string par_utente, int par_idparametro)
		{
			ElencoParametriValori_Query q = new ElencoParametriValori_Query();
			// A filter is added only when its argument carries a value: null or empty strings and
			// ids of 0 or less are skipped. E.g. ("D1", null, 0) filters on Ditta alone, and
			// (null, null, 0) returns every row.
			if (!string.IsNullOrEmpty(par_ditta))
			{
				q.AddWhereUguale("Ditta", par_ditta);
			}
			if (!string.IsNullOrEmpty(par_utente))
			{
				q.AddWhereUguale("Utente", par_utente);
			}
			if (par_idparametro > 0)
			{
				q.AddWhereUguale("IdParametro", par_idparametro);
			}
			return q.GetCollection();
		}
		#endregion
	}
	#endregion

	#region " ElencoParametriValori_Collection  "

	[Serializable()]
	public class ElencoParametriValori_Collection : System.Collections.Generic.List<ElencoParametriValori>
	{
		public ElencoParametriValori_Collection()	{}
		int _totaleRighePerPaginazione;

		/// <summary>
		/// Set to 0 by GetByDataReader on the first row and left at 0 on an empty result, so for
		/// this entity it stays 0.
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

	#region " ElencoParametriValori_Query  "

	public class ElencoParametriValori_Query : EntityQuery
	{
		public ElencoParametriValori_Query()
		{
			// Both base SELECTs wrap the table in a derived table aliased with the table's own
			// name; selectTop1 limits the inner SELECT to one row.
			select = "SELECT * FROM (SELECT * FROM ElencoParametriValori) AS ElencoParametriValori";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ElencoParametriValori) AS ElencoParametriValori";
			// Registers each column's SqlDbType on the base query, the same types AddParameters
			// uses.
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			c.Add("IdParametriValori", SqlDbType.Int);
			c.Add("Utente", SqlDbType.VarChar);
			c.Add("Ditta", SqlDbType.VarChar);
			c.Add("IdParametro", SqlDbType.Int);
			c.Add("ValoreParametro", SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = c;
		}

		public ElencoParametriValori_Collection GetCollection()
		{
			return ElencoParametriValori.GetByDataReader(GetSqlCommand());
		}

		public ElencoParametriValori_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			// Paged results go through GetByDataReader, which sets TotaleRighePerPaginazione to 0
			// rather than a row total.
			return ElencoParametriValori.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		}
	#endregion

}
