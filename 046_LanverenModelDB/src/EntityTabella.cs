/*
 * Maps a database table to the entity type T by reflection. The read-write public properties
 * declared on T with a supported type are filled from each row, and those without NonColonna are
 * the columns written back. Static readers build parameterised commands and pass the rows through
 * GetByReaderRow, which also marks each object as not new. Instance Insert, Update and Delete
 * build their SQL from the current property values, match rows by ChiaviPrimarie and skip
 * ColonnaIdentity, and Save picks Insert or Update from IsNew. The model instance and the property
 * lists are cached in static fields, one set for each closed generic type.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Base of the entities that map one table row by row: the public properties declared on T
	/// are the columns of the table (same names), read, inserted, updated and deleted with
	/// parameterised SQL as the generated entities beside it do.
	/// </summary>
	public abstract class EntityTabella<T, C> : EntityGeneric
		where T : EntityTabella<T, C>, new()
		where C : List<T>, new()
	{
		/// <summary>Table name.</summary>
		protected abstract string NomeTabella { get; }

		/// <summary>Primary key columns.</summary>
		protected abstract string[] ChiaviPrimarie { get; }

		/// <summary>Identity column the database fills on insert (null when none).</summary>
		protected virtual string ColonnaIdentity { get { return null; } }

		private bool _IsNew = true;
		public bool IsNew
		{
			// An object made with new starts as new. GetByReaderRow sets this to false, so a row
			// read from the database is updated on Save, not inserted again.
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		private static T _modello;
		private static PropertyInfo[] _proprieta;
		private static PropertyInfo[] _colonne;

		protected static T Modello
		{
			// NomeTabella and ChiaviPrimarie are instance members, so static code reads them from
			// this instance of T, created on first use.
			get { return _modello ?? (_modello = new T()); }
		}

		public static string Tabella
		{
			get { return Modello.NomeTabella; }
		}

		/// <summary>Properties filled from a row read (table columns and values a query adds).</summary>
		internal static PropertyInfo[] Proprieta
		{
			get
			{
				if (_proprieta == null)
				{
					// DeclaredOnly leaves out the base class properties, so IsNew is never treated
					// as a column. CanWrite drops read-only helpers such as NN_Id_Notifica, and
					// the TipoSql check drops properties of unmapped types.
					_proprieta = typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly)
						.Where(p => p.CanRead && p.CanWrite && p.GetIndexParameters().Length == 0 && TipoSql(p.PropertyType).HasValue)
						.ToArray();
				}
				return _proprieta;
			}
		}

		/// <summary>Properties that are columns of the table.</summary>
		internal static PropertyInfo[] Colonne
		{
			get
			{
				if (_colonne == null)
					_colonne = Proprieta.Where(p => !p.IsDefined(typeof(NonColonnaAttribute), false)).ToArray();
				return _colonne;
			}
		}

		internal static SqlDbType? TipoSql(Type t)
		{
			// A nullable type is mapped by its underlying type: int? gives Int. A type not listed
			// returns null, which removes that property from Proprieta.
			t = Nullable.GetUnderlyingType(t) ?? t;
			if (t == typeof(string)) return SqlDbType.NVarChar;
			if (t == typeof(int)) return SqlDbType.Int;
			if (t == typeof(short)) return SqlDbType.SmallInt;
			if (t == typeof(long)) return SqlDbType.BigInt;
			if (t == typeof(byte)) return SqlDbType.TinyInt;
			if (t == typeof(decimal)) return SqlDbType.Decimal;
			if (t == typeof(double)) return SqlDbType.Float;
			if (t == typeof(bool)) return SqlDbType.Bit;
			if (t == typeof(DateTime)) return SqlDbType.DateTime;
			if (t == typeof(Guid)) return SqlDbType.UniqueIdentifier;
			if (t == typeof(byte[])) return SqlDbType.VarBinary;
			return null;
		}

		private static T GetByReaderRow(Func<string, bool> ha, Func<string, object> val)
		{
			// The two delegates hide the source, so DataRow and SqlDataReader rows share this
			// mapping. A column that is absent or DBNull leaves the property at its default, which
			// is null for nullable properties.
			T obj = new T();
			foreach (PropertyInfo p in Proprieta)
			{
				if (!ha(p.Name) || val(p.Name) == DBNull.Value)
					continue;
				Type t = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
				object v = val(p.Name);
				// A Guid may arrive as text. For a bool read as a string, trimmed "S", "1" or
				// "TRUE" in any case gives true and anything else gives false. A byte[] is
				// assigned as it is, and other values are converted to the underlying type: an
				// Int64 5 read into an int? property becomes int 5.
				if (t == typeof(Guid)) v = v is Guid ? v : new Guid(v.ToString());
				else if (t == typeof(bool) && v is string) v = ((string)v).Trim().ToUpper() == "S" || ((string)v).Trim() == "1" || ((string)v).Trim().ToUpper() == "TRUE";
				else if (t != typeof(byte[])) v = System.Convert.ChangeType(v, t);
				p.SetValue(obj, v, null);
			}
			obj.IsNew = false;
			return obj;
		}

		/// <summary>Rows of a table already read (for instance from the business database).</summary>
		public static C GetByDataTable(DataTable dt)
		{
			C coll = new C();
			// A null table yields an empty collection, not null.
			if (dt == null)
				return coll;
			foreach (DataRow r in dt.Rows)
				coll.Add(GetByReaderRow(c => r.Table.Columns.Contains(c), c => r[c]));
			return coll;
		}

		public static C GetByDataReader(SqlCommand cmd)
		{
			C recordCollection = new C();
			// Each call opens its own connection and disposes it in finally. The command given is
			// rebound to this connection.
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
					// Only the first row is checked, and only when C has a
					// TotaleRighePerPaginazione property, as EntityTabella_Collection does.
					if (FlagTotRecord)
					{
						FlagTotRecord = false;
						// Paged queries carry totaleRigheQuery on every row.
						PropertyInfo tot = typeof(C).GetProperty("TotaleRighePerPaginazione");
						if (tot != null && SqlDataReaderHasColumn(rd, "totaleRigheQuery"))
							tot.SetValue(recordCollection, System.Convert.ToInt32(rd["totaleRigheQuery"]), null);
					}
					recordCollection.Add(GetByReaderRow(c => SqlDataReaderHasColumn(rd, c), c => rd[c]));
				}
			}
			catch (Exception exc)
			{
				// Any failure while reading is rethrown as a plain Exception with the same message
				// and the original as inner exception.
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

		public static C GetAllCollection()
		{
			// Columns of the table with no matching property are ignored by GetByReaderRow.
			return GetByDataReader(new SqlCommand("SELECT * FROM " + Tabella));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM " + Tabella);
		}

		public static C GetAllCollection_Ord(string ColsOrder)
		{
			// The order text is checked against TnetSql.ColonneOrdinamento before it is joined
			// into the SQL.
			ControllaOrdinamento(ColsOrder);
			return GetByDataReader(new SqlCommand("SELECT * FROM " + Tabella + " ORDER BY " + ColsOrder));
		}

		protected static void ControllaOrdinamento(string ColsOrder)
		{
			// Only names, commas, dots, brackets and ASC/DESC pass before the text joins ORDER BY.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}

		/// <summary>Command with the text given and its parameters as pairs name, value.</summary>
		protected static SqlCommand Comando(string sql, params object[] nomiValori)
		{
			SqlCommand cmd = new SqlCommand(sql);
			// Arguments are taken in pairs of name and value, so names need their "@". A trailing
			// odd element is ignored: ("@Cat", 3, "@Doc") adds only @Cat. A null value is sent as
			// DBNull.
			for (int i = 0; i + 1 < nomiValori.Length; i += 2)
				cmd.Parameters.AddWithValue((string)nomiValori[i], nomiValori[i + 1] ?? DBNull.Value);
			return cmd;
		}

		/// <summary>Rows of the table matching the WHERE text, parameters as pairs name, value.</summary>
		protected static C Seleziona(string where, params object[] nomiValori)
		{
			// The where text is appended verbatim, which lets callers add ORDER BY after the
			// condition.
			return GetByDataReader(Comando("SELECT * FROM " + Tabella + (string.IsNullOrEmpty(where) ? "" : " WHERE " + where), nomiValori));
		}

		protected static T Primo(C coll)
		{
			// Gives the first row of the collection, or null when it is null or empty.
			return coll != null && coll.Count > 0 ? coll[0] : null;
		}

		protected static DataTable Leggi(string sql, params object[] nomiValori)
		{
			return TnetSql.ExecuteReader(Comando(sql, nomiValori));
		}

		/// <summary>Query on a business (ERP) database known by its id.</summary>
		protected static DataTable LeggiBus(string idDb, string sql, params object[] nomiValori)
		{
			return TnetSql.ExecuteReaderBus(Comando(sql, nomiValori), idDb);
		}

		protected static object Scalare(string sql, params object[] nomiValori)
		{
			return TnetSql.ExecuteScalar(Comando(sql, nomiValori));
		}

		protected static int Esegui(string sql, params object[] nomiValori)
		{
			return TnetSql.ExecuteNonQuery(Comando(sql, nomiValori));
		}

		/// <summary>Highest value of an integer column (0 on an empty table), optionally filtered.</summary>
		protected static int Massimo(string colonna, string where = null, params object[] nomiValori)
		{
			// MAX over no rows returns NULL, which is turned into 0.
			object o = Scalare("SELECT MAX(" + colonna + ") FROM " + Tabella + (string.IsNullOrEmpty(where) ? "" : " WHERE " + where), nomiValori);
			return o == null || o == DBNull.Value ? 0 : System.Convert.ToInt32(o);
		}

		/// <summary>Rows whose columns equal the values given (pairs column, value).</summary>
		protected static C GetByColonne(params object[] colonneValori)
		{
			SqlCommand cmd = new SqlCommand();
			List<string> where = new List<string>();
			for (int i = 0; i + 1 < colonneValori.Length; i += 2)
			{
				string col = (string)colonneValori[i];
				where.Add("[" + col + "] = @" + col);
				cmd.Parameters.AddWithValue("@" + col, colonneValori[i + 1] ?? DBNull.Value);
			}
			cmd.CommandText = "SELECT * FROM " + Tabella + (where.Count > 0 ? " WHERE " + string.Join(" AND ", where) : "");
			return GetByDataReader(cmd);
		}

		/// <summary>The row with these primary key values, in the order of ChiaviPrimarie, or null.</summary>
		protected static T GetByChiavi(params object[] valori)
		{
			// Values are matched to keys by position. For a single key Id_Notifica and value 7, cv
			// becomes {"Id_Notifica", 7}.
			string[] chiavi = Modello.ChiaviPrimarie;
			object[] cv = new object[chiavi.Length * 2];
			for (int i = 0; i < chiavi.Length; i++)
			{
				cv[i * 2] = chiavi[i];
				cv[i * 2 + 1] = valori[i];
			}
			C coll = GetByColonne(cv);
			return coll.Count > 0 ? coll[0] : null;
		}

		private SqlParameter Parametro(PropertyInfo p)
		{
			// The parameter is named after the property. SqlDbType is set explicitly from TipoSql,
			// and Value cannot fail here because every property in Colonne has a mapped type.
			SqlParameter par = new SqlParameter("@" + p.Name, p.GetValue(this, null) ?? DBNull.Value);
			par.SqlDbType = TipoSql(p.PropertyType).Value;
			return par;
		}

		private bool IsChiave(string col)
		{
			// Key names are matched without regard to case, as the identity column is elsewhere.
			return ChiaviPrimarie.Any(k => string.Equals(k, col, StringComparison.OrdinalIgnoreCase));
		}

		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd = new SqlCommand();
			List<string> cols = new List<string>();
			foreach (PropertyInfo p in Colonne)
			{
				// The identity column is left to the database. When ColonnaIdentity is null, no
				// column matches, so none is skipped.
				if (string.Equals(p.Name, ColonnaIdentity, StringComparison.OrdinalIgnoreCase))
					continue;
				cols.Add(p.Name);
				cmd.Parameters.Add(Parametro(p));
			}
			// Columns A and B give INSERT INTO Tab([A], [B]) VALUES (@A, @B). With an identity
			// column, SELECT @@IDENTITY is appended so the scalar result is the new id.
			cmd.CommandText = "INSERT INTO " + NomeTabella + "(" + string.Join(", ", cols.Select(c => "[" + c + "]")) + ") VALUES (" + string.Join(", ", cols.Select(c => "@" + c)) + ")"
				+ (ColonnaIdentity != null ? " SELECT @@IDENTITY " : "");
			return cmd;
		}

		public int Insert()
		{
			// With no identity column, the result is the row count from ExecuteNonQuery.
			if (ColonnaIdentity == null)
				return TnetSql.ExecuteNonQuery(GetInsertCommand());
			// The new identity value is returned and stored in the identity column's property.
			int id = System.Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()));
			// The id is converted to the property's underlying type, such as int for int?, before
			// it is stored on this object.
			PropertyInfo p = Colonne.FirstOrDefault(c => string.Equals(c.Name, ColonnaIdentity, StringComparison.OrdinalIgnoreCase));
			if (p != null)
				p.SetValue(this, System.Convert.ChangeType(id, Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType), null);
			return id;
		}

		private string WhereChiavi(SqlCommand cmd)
		{
			List<string> where = new List<string>();
			// Only keys that are also columns go into the WHERE. The Contains check stops a key
			// parameter from being added twice to a command that already holds it.
			foreach (PropertyInfo p in Colonne.Where(c => IsChiave(c.Name)))
			{
				where.Add("[" + p.Name + "] = @" + p.Name);
				if (!cmd.Parameters.Contains("@" + p.Name))
					cmd.Parameters.Add(Parametro(p));
			}
			return " WHERE " + string.Join(" AND ", where);
		}

		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd = new SqlCommand();
			List<string> set = new List<string>();
			// Keys and the identity column are left out of SET, since they identify the row in
			// WHERE.
			foreach (PropertyInfo p in Colonne.Where(c => !IsChiave(c.Name)
				&& !string.Equals(c.Name, ColonnaIdentity, StringComparison.OrdinalIgnoreCase)))
			{
				set.Add("[" + p.Name + "] = @" + p.Name);
				cmd.Parameters.Add(Parametro(p));
			}
			// WhereChiavi adds the key parameters to the same command that already holds the SET
			// parameters.
			cmd.CommandText = "UPDATE " + NomeTabella + " SET " + string.Join(", ", set) + WhereChiavi(cmd);
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			// The T-SQL form DELETE table WHERE … works without FROM.
			cmd.CommandText = "DELETE " + NomeTabella + WhereChiavi(cmd);
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		public void Save()
		{
			// Save depends on IsNew being right: a row read with IsNew forced back to true would
			// be inserted again.
			if (IsNew)
			{
				this.Insert();
				return;
			}
			this.Update();
		}

		public SqlCommand GetSaveCommand()
		{
			// Makes the same choice as Save but returns the command without running it.
			return IsNew ? GetInsertCommand() : GetUpdateCommand();
		}
	}

	/// <summary>Marks a property read from a query that is not a column of the entity's table.</summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class NonColonnaAttribute : Attribute
	{
	}

	/// <summary>
	/// Query over the table of an EntityTabella entity; column types come from its properties.
	/// </summary>
	public class EntityTabella_Query<T, C> : EntityQuery
		where T : EntityTabella<T, C>, new()
		where C : List<T>, new()
	{
		public EntityTabella_Query()
		{
			string tab = EntityTabella<T, C>.Tabella;
			// The table is wrapped in a derived table aliased with its own name, so later clauses
			// can qualify columns with the table name. select and selectTop1 are fields inherited
			// from EntityQuery.
			this.select = "SELECT * FROM (SELECT * FROM " + tab + ") AS " + tab;
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM " + tab + ") AS " + tab;
			EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
			// The SqlDbType of each column is recorded by column name and stored in
			// ColumnCollectionSqldbtype.
			foreach (PropertyInfo p in EntityTabella<T, C>.Colonne)
				col[p.Name] = EntityTabella<T, C>.TipoSql(p.PropertyType).Value;
			this.ColumnCollectionSqldbtype = col;
		}

		public C GetCollection()
		{
			return EntityTabella<T, C>.GetByDataReader(this.GetSqlCommand());
		}

		public C GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// A paged command whose rows carry totaleRigheQuery also fills
			// TotaleRighePerPaginazione on the collection it returns.
			return EntityTabella<T, C>.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}

	/// <summary>Collection of rows of an EntityTabella entity.</summary>
	[Serializable]
	public class EntityTabella_Collection<T> : List<T>
	{
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// Set by GetByDataReader from the first row of a paged query, and otherwise left at 0.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}
}
