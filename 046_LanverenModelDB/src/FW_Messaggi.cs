/*
 * Maps rows of FW_Messaggi, keyed by the Guid IdMessaggio, to FW_Messaggi objects and writes them
 * back with parameterized INSERT, UPDATE and DELETE commands. Reads run either through
 * GetByDataReader, which opens its own connection and builds objects with GetByReaderRow, or
 * through GetBySerialization, which fetches the rows as one XML string and deserializes it.
 * GetByQuery, GetAllCollection and the FW_Messaggi_Query used by GetByPk all end in
 * GetByDataReader. Loaded objects have IsNew false and constructed ones true, which Save uses to
 * pick INSERT or UPDATE, and Cancellabile checks two referencing tables before deletion.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
namespace Lanveren.Model.DB
{
	[Serializable]
	public class FW_Messaggi : EntityGeneric
	{
		#region COLUMNS

		/// <summary>
		/// Primary key: GetByPk, ExistsDb and the UPDATE and DELETE WHERE clauses all match on it.
		/// Nothing here generates it, so it stays null until the caller sets it or a row is loaded.
		/// </summary>
		public Guid? IdMessaggio { get; set; }
		public string Livello1 { get; set; }
		public string Livello2 { get; set; }
		public string Livello3 { get; set; }
		public string Tipo { get; set; }
		public string NomeProp { get; set; }
		public string Testo { get; set; }
		public int? IdProgr { get; set; }

		/// <summary>
		/// Non-null view of IdMessaggio: reading Value on a null Guid? throws and the catch returns
		/// Guid.Empty, while a set value is rebuilt from its string form, giving an equal Guid.
		/// </summary>
		public Guid NN_IdMessaggio
		{
			get
			{
				try
				{
					return new Guid( this.IdMessaggio.Value.ToString());
				}
				catch
				{
					return Guid.Empty;
				}
			}
		}

		/// <summary>
		/// Convert.ToInt32 of a boxed null returns 0, so a missing IdProgr reads as 0, exactly like
		/// a stored 0.
		/// </summary>
		public int NN_IdProgr
		{
			get
			{
				try
				{
					return Convert.ToInt32( this.IdProgr );
				}
				catch
				{
					return 0;
				}
			}
		}


		/// <summary>
		/// True from both constructors and false on every object loaded by GetByReaderRow or the
		/// serialization readers; Save and GetSaveCommand branch on it, and Insert leaves it
		/// unchanged.
		/// </summary>
		public bool IsNew { get; set; }
		/// <summary>
		/// Set by Cancellabile to the name of the first table found referencing this message;
		/// otherwise it stays empty.
		/// </summary>
		public string TabBloccaCancella = "";


		#endregion


		#region Init

		/// <summary>
		/// Used by GetByReaderRow to skip the empty-string defaults of the public constructor, so a
		/// NULL Testo column loads as null rather than "".
		/// </summary>
		private FW_Messaggi( bool empty )
		{
			this.IsNew = true;
		}

		/// <summary>
		/// Livello1, Livello2, Livello3 and Testo start as empty strings, so inserting a fresh
		/// object sends '' for them, while Tipo, NomeProp, IdProgr and IdMessaggio stay null and
		/// are sent as NULL.
		/// </summary>
		public FW_Messaggi()
		{
			this.IsNew = true;

			Livello1 = "";
			Livello2 = "";
			Livello3 = "";
			Testo = "";
		}

		#endregion


		#region SERIALIZE - DESERIALIZE

		public static List<FW_Messaggi> GetBySerialization( string sql )
		{
			return GetBySerialization( new SqlCommand( sql ) );
		}

		public static List<FW_Messaggi> GetBySerialization( SqlCommand cmd )
		{
			// Wraps the caller's SELECT in FOR XML RAW('FW_Messaggi'), ELEMENTS so each row
			// becomes one element, with NULL columns left out, inside an ArrayOfFW_Messaggi root;
			// ISNULL yields a bare root when no row matches. Only CommandText changes, so
			// parameters already on cmd still apply.
			cmd.CommandText = " SELECT '<ArrayOfFW_Messaggi>' + ISNULL(( " + cmd.CommandText + " FOR XML RAW ('FW_Messaggi'), ELEMENTS), '') " +
				"		 + '</ArrayOfFW_Messaggi>' array " +
				"";

			string Valori = Convert.ToString( TnetSql.ExecuteScalar( cmd ) );
			var ris = ( List<FW_Messaggi> )TnetByteArray.StringToObject( typeof( List<FW_Messaggi> ), Valori );
			// Marks every deserialized object as stored, so Save will UPDATE it.
			ris.ForEach( delegate( FW_Messaggi obj ) { obj.IsNew = false; } );
			return ris;
		}

		public static List<FW_Messaggi> GetBySerializationNoTimeout( string sql )
		{
			return GetBySerializationNoTimeout( new SqlCommand( sql ) );
		}

		/// <summary>
		/// Identical to GetBySerialization apart from fetching the scalar with
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<FW_Messaggi> GetBySerializationNoTimeout( SqlCommand cmd )
		{
			cmd.CommandText = " SELECT '<ArrayOfFW_Messaggi>' + ISNULL(( " + cmd.CommandText + " FOR XML RAW ('FW_Messaggi'), ELEMENTS), '') " +
				"		 + '</ArrayOfFW_Messaggi>' array " +
				"";

			string Valori = Convert.ToString( TnetSql.ExecuteScalarNoTimeout( cmd ) );
			var ris = ( List<FW_Messaggi> )TnetByteArray.StringToObject( typeof( List<FW_Messaggi> ), Valori );
			ris.ForEach( delegate( FW_Messaggi obj ) { obj.IsNew = false; } );
			return ris;
		}

		#endregion

		#region GET BY

		private static FW_Messaggi GetByReaderRow( SqlDataReader rd )
		{
			// Istanzio l'oggetto in modo che non faccia la new() del BusinessObject
			var ris = new FW_Messaggi( true );

			// A DBNull column leaves its property null; all eight column names must be present in
			// the reader, or the indexer throws.
			if ( rd[ "IdMessaggio" ] != DBNull.Value)
			{
				// The value is turned into text and parsed back, so the column must yield a Guid
				// or a string in a format the Guid constructor accepts.
				ris.IdMessaggio = new Guid( rd[ "IdMessaggio" ].ToString());
			}

			if ( rd[ "Livello1" ] != DBNull.Value)
			{
				ris.Livello1 = Convert.ToString( rd[ "Livello1" ] );
			}

			if ( rd[ "Livello2" ] != DBNull.Value)
			{
				ris.Livello2 = Convert.ToString( rd[ "Livello2" ] );
			}

			if ( rd[ "Livello3" ] != DBNull.Value)
			{
				ris.Livello3 = Convert.ToString( rd[ "Livello3" ] );
			}

			if ( rd[ "Tipo" ] != DBNull.Value)
			{
				ris.Tipo = Convert.ToString( rd[ "Tipo" ] );
			}

			if ( rd[ "NomeProp" ] != DBNull.Value)
			{
				ris.NomeProp = Convert.ToString( rd[ "NomeProp" ] );
			}

			if ( rd[ "Testo" ] != DBNull.Value)
			{
				ris.Testo = Convert.ToString( rd[ "Testo" ] );
			}

			if ( rd[ "IdProgr" ] != DBNull.Value)
			{
				ris.IdProgr = Convert.ToInt32( rd[ "IdProgr" ] );
			}

			ris.IsNew = false;

			return ris;
		}

		public static FW_Messaggi_Collection GetAllCollection()
		{
			return GetByDataReader( new SqlCommand( "SELECT * FROM FW_Messaggi " ) );
		}

		/// <summary>
		/// Opens a fresh connection from TnetSql.ConnectionString, replacing cmd.Connection, reads
		/// all rows through GetByReaderRow and closes reader and connection in finally; no rows
		/// gives an empty collection. Errors are rethrown as Exception with the same message and
		/// the original as inner exception.
		/// </summary>
		public static FW_Messaggi_Collection GetByDataReader( SqlCommand cmd )
		{
			var ris = new FW_Messaggi_Collection();
			var connection = new SqlConnection( TnetSql.ConnectionString );
			SqlDataReader rd = null;
			cmd.Connection = connection;
			connection.Open();

			var isPrimo = true;

			try
			{
				rd = cmd.ExecuteReader();

				while ( rd.Read() )
				{
					// TotaleRighePerPaginazione is set to 0 on the first row only.
					if ( isPrimo )
					{
						isPrimo = false;
						try
						{
							ris.TotaleRighePerPaginazione = 0;
						}
						catch
						{
						}
					}
					ris.Add( GetByReaderRow( rd ) );
				}
			}
			catch ( SqlException exc )
			{
				throw new Exception( exc.Message, exc );
			}
			catch ( Exception exc )
			{
				throw new Exception( exc.Message, exc );
			}
			finally
			{
				if ( rd != null && !rd.IsClosed )
				{
					rd.Close();
				}
				connection.Close();
				connection.Dispose();
			}
			return ris;
		}


		public static FW_Messaggi_Collection GetByQuery( string sql )
		{
			return GetByDataReader( new SqlCommand( sql ) );
		}

		public static FW_Messaggi_Collection GetByQuery( SqlCommand cmd )
		{
			return GetByDataReader( cmd );
		}

		/// <summary>
		/// A null key returns null at once. Otherwise the key goes through Convert.ToString and
		/// Guid.Parse, so both a Guid and its string form work while any other text throws
		/// FormatException; the first matching row, or null, is returned.
		/// </summary>
		public static FW_Messaggi GetByPk( object par_IdMessaggio )
		{
			if ( par_IdMessaggio == null)
			{
				return null;
			}

			var q = new FW_Messaggi_Query();
			q.AddWhereUguale( "IdMessaggio", Guid.Parse(Convert.ToString( par_IdMessaggio )) );
			FW_Messaggi_Collection tmp = q.GetCollection();
			if ( tmp.Count > 0 )
			{
				return tmp[ 0 ];
			}
			return null;
		}

		/// <summary>
		/// A null IdMessaggio boxes to null, so GetByPk returns null and this gives false without
		/// querying.
		/// </summary>
		public bool ExistsDb()
		{
			return (GetByPk( this.IdMessaggio ) != null);
		}

		#endregion GET BY



		#region METODI DI UPDATE

		/// <summary>
		/// Fills every parameter named in the INSERT and UPDATE text, with null values as
		/// DBNull.Value and an explicit SqlDbType; parameters bind by name, so their order here
		/// need not follow the column list.
		/// </summary>
		private void AddParameters( SqlCommand cmd )
		{
			SqlParameter par_IdMessaggio;
			if ( !IdMessaggio.HasValue )
			{
				par_IdMessaggio = new SqlParameter( "@IdMessaggio", DBNull.Value );
			}
			else
			{
				par_IdMessaggio = new SqlParameter( "@IdMessaggio", IdMessaggio );
			}
			par_IdMessaggio.SqlDbType = SqlDbType.UniqueIdentifier;
			cmd.Parameters.Add( par_IdMessaggio );
			// Same null-to-DBNull mapping as the other branches, written with the null-coalescing
			// operator; the object cast lets int? and DBNull share one expression.
			var par_IdProgr = new SqlParameter( "@IdProgr", (object)IdProgr ?? DBNull.Value );
			par_IdProgr.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add( par_IdProgr );
			SqlParameter par_Livello1;
			if ( Livello1 == null )
			{
				par_Livello1 = new SqlParameter( "@Livello1", DBNull.Value );
			}
			else
			{
				par_Livello1 = new SqlParameter( "@Livello1", Livello1 );
			}
			par_Livello1.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Livello1 );
			SqlParameter par_Livello2;
			if ( Livello2 == null )
			{
				par_Livello2 = new SqlParameter( "@Livello2", DBNull.Value );
			}
			else
			{
				par_Livello2 = new SqlParameter( "@Livello2", Livello2 );
			}
			par_Livello2.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Livello2 );
			SqlParameter par_Livello3;
			if ( Livello3 == null )
			{
				par_Livello3 = new SqlParameter( "@Livello3", DBNull.Value );
			}
			else
			{
				par_Livello3 = new SqlParameter( "@Livello3", Livello3 );
			}
			par_Livello3.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Livello3 );
			SqlParameter par_Tipo;
			if ( Tipo == null )
			{
				par_Tipo = new SqlParameter( "@Tipo", DBNull.Value );
			}
			else
			{
				par_Tipo = new SqlParameter( "@Tipo", Tipo );
			}
			par_Tipo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Tipo );
			SqlParameter par_NomeProp;
			if ( NomeProp == null )
			{
				par_NomeProp = new SqlParameter( "@NomeProp", DBNull.Value );
			}
			else
			{
				par_NomeProp = new SqlParameter( "@NomeProp", NomeProp );
			}
			par_NomeProp.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_NomeProp );
			SqlParameter par_Testo;
			if ( Testo == null )
			{
				par_Testo = new SqlParameter( "@Testo", DBNull.Value );
			}
			else
			{
				par_Testo = new SqlParameter( "@Testo", Testo );
			}
			par_Testo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Testo );
		}

		public SqlCommand GetInsertCommand()
		{
			var cmd = new SqlCommand();
			AddParameters( cmd );
			cmd.CommandText = @"INSERT INTO FW_Messaggi(IdMessaggio, Livello1, Livello2, Livello3, Tipo, NomeProp, Testo, IdProgr)
  VALUES (@IdMessaggio, @Livello1, @Livello2, @Livello3, @Tipo, @NomeProp, @Testo, @IdProgr) ";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery( GetInsertCommand() );
		}


		public SqlCommand GetUpdateCommand()
		{
			var cmd = new SqlCommand();
			AddParameters( cmd );
			// IdMessaggio is used only in WHERE, so an update never changes the key, and a key
			// that matches no row writes nothing.
			cmd.CommandText = @"UPDATE FW_Messaggi SET 
 Livello1 = @Livello1, Livello2 = @Livello2, Livello3 = @Livello3, Tipo = @Tipo, NomeProp = @NomeProp, Testo = @Testo, 
 IdProgr = @IdProgr 
WHERE IdMessaggio = @IdMessaggio";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery( GetUpdateCommand() );
		}


		/// <summary>
		/// Only the key parameter is needed, so AddParameters is not used.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			var cmd = new SqlCommand();
			SqlParameter par_IdMessaggio;
			if ( !IdMessaggio.HasValue )
			{
				par_IdMessaggio = new SqlParameter( "@IdMessaggio", DBNull.Value );
			}
			else
			{
				par_IdMessaggio = new SqlParameter( "@IdMessaggio", IdMessaggio );
			}
			par_IdMessaggio.SqlDbType = SqlDbType.UniqueIdentifier;
			cmd.Parameters.Add( par_IdMessaggio );
			cmd.CommandText = "DELETE FW_Messaggi WHERE IdMessaggio = @IdMessaggio";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery( GetDeleteCommand() );
		}


		#endregion METODI DI UPDATE

		#region SAVE

		/// <summary>
		/// Se IsNew = true esegue la Insert altrimenti un Update
		/// </summary>

		public void Save()
		{
			// IsNew alone decides: objects built in code are inserted and loaded objects are
			// updated.
			if ( this.IsNew)
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}
		/// <summary>
		/// Se IsNew = true restituisce il comando di Insert altrimenti quello di Update
		/// </summary>

		public SqlCommand GetSaveCommand()
		{
			if ( this.IsNew)
			{
				return this.GetInsertCommand();
			}
			 {
				return this.GetUpdateCommand();
			}
		}

		#endregion

		#region CANCELLABILE

		public bool Cancellabile()
		{
			if ( TnetSql.ExecuteReader( "SELECT top 1 1 FROM FW_MessaggiLing WHERE IdMessaggio = '" + TnetExtensions.ToDoppiApici( Convert.ToString( IdMessaggio ) ) + "' " ).Rows.Count > 0)
			{
				this.TabBloccaCancella = "FW_MessaggiLing";
				return false;
			}

			if ( TnetSql.ExecuteReader( "SELECT top 1 1 FROM FW_FunzioniAccessoRapido WHERE IdMessaggio = '" + TnetExtensions.ToDoppiApici( Convert.ToString( IdMessaggio ) ) + "' " ).Rows.Count > 0)
			{
				this.TabBloccaCancella = "FW_FunzioniAccessoRapido";
				return false;
			}

			return true;
		}

		#endregion //CANCELLABILE



		#region FIGLI

		/// <summary>
		/// Restituisce il figlio messaggi Lingua
		/// </summary>

		public FW_MessaggiLing messaggiLingua1
		{
			// Plain auto-property: no code in this class loads or saves it, and it is not in the
			// column list.
			get;set;
		}

		/// <summary>
		/// Restituisce il figlio messaggi Lingua
		/// </summary>

		public FW_MessaggiLing messaggiLingua2
		{
			// Plain auto-property like messaggiLingua1, untouched by the read and write methods
			// here.
			get;set;
		}

		#endregion FIGLI

		#region Columns Struct

		public struct Columns
		{
			public const string IdMessaggio = "IdMessaggio";
			public const string Livello1 = "Livello1";
			public const string Livello2 = "Livello2";
			public const string Livello3 = "Livello3";
			public const string Tipo = "Tipo";
			public const string NomeProp = "NomeProp";
			public const string Testo = "Testo";
			public const string IdProgr = "IdProgr";
		}
		#endregion

		#region Columns Struct

		/// <summary>
		/// Length limits of the text columns; Testo has no entry, and nothing in this class checks
		/// values against them.
		/// </summary>
		public struct MaxLen
		{
			public const short Livello1 = 150;
			public const short Livello2 = 150;
			public const short Livello3 = 150;
			public const short Tipo = 20;
			public const short NomeProp = 150;
		}
		#endregion

		/// <summary>
		/// Column names in table order, the same eight as Columns and the INSERT list; idPadre is
		/// not among them.
		/// </summary>
		public static List<string> col = new List<string>() {
		"IdMessaggio"
		,"Livello1"
		,"Livello2"
		,"Livello3"
		,"Tipo"
		,"NomeProp"
		,"Testo"
		,"IdProgr"
		};

		public Guid idPadre
		{
			// Not a table column: it is absent from AddParameters, GetByReaderRow and col, so this
			// class never reads it from the database or writes it there.
			get;set;
		}
	}
}
