/*
 * Maps rows of the FW_Lingue table to FW_Lingue objects and writes them back. Reads go either
 * through GetByDataReader, which opens its own connection and builds each object with
 * GetByReaderRow, or through GetBySerialization, which has SQL Server return the rows as one XML
 * string and deserializes it. GetByQuery, GetAllCollection, GetAllNoIta and the
 * LANBERIA_fw_Lingue_Query used by GetByPk all end in GetByDataReader. Loaded objects have IsNew
 * set to false and constructed ones start true, and Save uses that flag to choose between the
 * parameterized INSERT and UPDATE, both filled by AddParameters.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Data.SqlClient;
namespace Lanveren.Model.DB
{
	[Serializable]
	public class FW_Lingue : EntityGeneric
	{
		#region COLUMNS

		/// <summary>
		/// Primary key: GetByPk, the UPDATE and DELETE WHERE clauses and ExistsDb all match on it,
		/// and ExistsDb returns false while it is null.
		/// </summary>
		public short? CodLingua { get; set; }
		public string Descrizione { get; set; }
		public string Sigla { get; set; }
		public bool FlItaliano { get; set; }
		public short? Ordine { get; set; }

		/// <summary>
		/// Non-null view of CodLingua: the nullable value is boxed to object, and Convert.ToInt16
		/// maps a null object to 0, so a null CodLingua reads as 0 and a stored 12 reads as 12.
		/// </summary>
		public short NN_CodLingua
		{
			get
			{
				try
				{
					return Convert.ToInt16( this.CodLingua );
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Same conversion as NN_CodLingua applied to Ordine, so a missing Ordine reads as 0,
		/// exactly like a stored 0.
		/// </summary>
		public short NN_Ordine
		{
			get
			{
				try
				{
					return Convert.ToInt16( this.Ordine );
				}
				catch
				{
					return 0;
				}
			}
		}


		/// <summary>
		/// True from either constructor and false for every object produced by GetByReaderRow or
		/// the serialization readers; Save and GetSaveCommand branch on it. Insert does not reset
		/// it, so a new object stays flagged new after being written.
		/// </summary>
		public bool IsNew { get; set; }
		/// <summary>
		/// Holds the name of a table blocking deletion; Cancellabile in this class never sets it,
		/// so it stays empty.
		/// </summary>
		public string TabBloccaCancella = "";


		#endregion


		#region Init

		/// <summary>
		/// Used by GetByReaderRow so that the defaults of the public constructor are skipped: a row
		/// with NULL Ordine yields Ordine == null, not 0.
		/// </summary>
		private FW_Lingue( bool empty )
		{
			this.IsNew = true;
		}

		/// <summary>
		/// Defaults for objects created in code: FlItaliano false and Ordine 0, so a fresh object
		/// inserted unchanged stores 0 in Ordine rather than NULL, while CodLingua stays null until
		/// the caller sets it.
		/// </summary>
		public FW_Lingue()
		{
			this.IsNew = true;

			FlItaliano = false;
			Ordine = ((short)(0));
		}

		#endregion


		#region SERIALIZE - DESERIALIZE

		public static List<FW_Lingue> GetBySerialization( string sql )
		{
			return GetBySerialization( new SqlCommand( sql ) );
		}

		public static List<FW_Lingue> GetBySerialization( SqlCommand cmd )
		{
			// Wraps the caller's SELECT so SQL Server returns one string: FOR XML
			// RAW('FW_Lingue'), ELEMENTS turns each row into an FW_Lingue element with one child
			// per non-null column, and ISNULL turns an empty result into a bare root element so
			// the list deserializes as empty. The caller's text must be a complete SELECT that can
			// take a FOR XML clause; parameters already on cmd are kept because only CommandText
			// is replaced.
			cmd.CommandText = " SELECT '<ArrayOfLANBERIA_fw_Lingue>' + ISNULL(( " + cmd.CommandText + " FOR XML RAW ('FW_Lingue'), ELEMENTS), '') " +
				"		 + '</ArrayOfLANBERIA_fw_Lingue>' array " +
				"";

			string Valori = Convert.ToString( TnetSql.ExecuteScalar( cmd ) );
			var ris = ( List<FW_Lingue> )TnetByteArray.StringToObject( typeof( List<FW_Lingue> ), Valori );
			// Deserialized objects are marked as stored, so a later Save issues an UPDATE.
			ris.ForEach( delegate( FW_Lingue obj ) { obj.IsNew = false; } );
			return ris;
		}

		public static List<FW_Lingue> GetBySerializationNoTimeout( string sql )
		{
			return GetBySerializationNoTimeout( new SqlCommand( sql ) );
		}

		/// <summary>
		/// Same as GetBySerialization except that the scalar is fetched with
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<FW_Lingue> GetBySerializationNoTimeout( SqlCommand cmd )
		{
			cmd.CommandText = " SELECT '<ArrayOfLANBERIA_fw_Lingue>' + ISNULL(( " + cmd.CommandText + " FOR XML RAW ('FW_Lingue'), ELEMENTS), '') " +
				"		 + '</ArrayOfLANBERIA_fw_Lingue>' array " +
				"";

			string Valori = Convert.ToString( TnetSql.ExecuteScalarNoTimeout( cmd ) );
			var ris = ( List<FW_Lingue> )TnetByteArray.StringToObject( typeof( List<FW_Lingue> ), Valori );
			ris.ForEach( delegate( FW_Lingue obj ) { obj.IsNew = false; } );
			return ris;
		}

		#endregion

		#region GET BY

		private static FW_Lingue GetByReaderRow( SqlDataReader rd )
		{
			// Istanzio l'oggetto in modo che non faccia la new() del BusinessObject
			var ris = new FW_Lingue( true );

			// Each column is copied only when not DBNull; otherwise the property keeps its default
			// from the private constructor (null for CodLingua, Descrizione, Sigla and Ordine,
			// false for FlItaliano). The reader must expose all five column names, since a missing
			// name makes the indexer throw.
			if ( rd[ "CodLingua" ] != DBNull.Value)
			{
				ris.CodLingua = Convert.ToInt16( rd[ "CodLingua" ] );
			}

			if ( rd[ "Descrizione" ] != DBNull.Value)
			{
				ris.Descrizione = Convert.ToString( rd[ "Descrizione" ] );
			}

			if ( rd[ "Sigla" ] != DBNull.Value)
			{
				ris.Sigla = Convert.ToString( rd[ "Sigla" ] );
			}

			if ( rd[ "FlItaliano" ] != DBNull.Value)
			{
				ris.FlItaliano = Convert.ToBoolean( rd[ "FlItaliano" ] );
			}

			if ( rd[ "Ordine" ] != DBNull.Value)
			{
				ris.Ordine = Convert.ToInt16( rd[ "Ordine" ] );
			}

			ris.IsNew = false;

			return ris;
		}

		public static FW_Lingue_Collection GetAllCollection()
		{
			return GetByDataReader( new SqlCommand( "SELECT * FROM FW_Lingue " ) );
		}

		/// <summary>
		/// Opens a new connection from TnetSql.ConnectionString, replacing any connection already
		/// on cmd, reads every row through GetByReaderRow and closes reader and connection in
		/// finally. An empty result gives an empty collection; a failure while executing or reading
		/// is rethrown as a plain Exception with the same message and the original as inner
		/// exception.
		/// </summary>
		public static FW_Lingue_Collection GetByDataReader( SqlCommand cmd )
		{
			var ris = new FW_Lingue_Collection();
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
					// TotaleRighePerPaginazione is reset to 0 on the first row only; with no rows
					// it keeps its default, which is also 0.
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


		public static FW_Lingue_Collection GetByQuery( string sql )
		{
			return GetByDataReader( new SqlCommand( sql ) );
		}

		public static FW_Lingue_Collection GetByQuery( SqlCommand cmd )
		{
			return GetByDataReader( cmd );
		}

		/// <summary>
		/// A null key returns null without querying; otherwise the query filters on CodLingua and
		/// the first match is returned, or null when no row has that key.
		/// </summary>
		public static FW_Lingue GetByPk( object par_CodLingua )
		{
			if ( par_CodLingua == null )
			{
				return null;
			}

			var q = new LANBERIA_fw_Lingue_Query();
			q.AddWhereUguale( "CodLingua", par_CodLingua );
			FW_Lingue_Collection tmp = q.GetCollection();
			if ( tmp.Count > 0 )
			{
				return tmp[ 0 ];
			}
			return null;
		}

		/// <summary>
		/// Goes to the database by key each time; a null CodLingua gives false because GetByPk
		/// returns null at once.
		/// </summary>
		public bool ExistsDb()
		{
			return (GetByPk( this.CodLingua ) != null);
		}

		#endregion GET BY


		#region MAX

		/// <summary>
		/// Restituisce il valore massimo della chiave primaria (se la chiave primaria è singola)
		/// </summary>

		public static short GetMax()
		{
			// ISNULL covers the empty table: with keys 1, 3 and 7 the result is 7, with no rows it
			// is 0.
			return Convert.ToInt16( TnetSql.ExecuteScalar( @"select isnull((select max(CodLingua) from FW_Lingue), 0)" ) );
		}

		#endregion


		#region METODI DI UPDATE

		/// <summary>
		/// Adds the five parameters used by both the INSERT and the UPDATE text; null values become
		/// DBNull.Value, and each SqlDbType is set explicitly so NULL parameters still carry a
		/// column type. Parameter names must match the placeholders in GetInsertCommand and
		/// GetUpdateCommand.
		/// </summary>
		private void AddParameters( SqlCommand cmd )
		{
			SqlParameter par_CodLingua;
			if ( !CodLingua.HasValue )
			{
				par_CodLingua = new SqlParameter( "@CodLingua", DBNull.Value );
			}
			else
			{
				par_CodLingua = new SqlParameter( "@CodLingua", CodLingua );
			}
			par_CodLingua.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add( par_CodLingua );
			SqlParameter par_Descrizione;
			if ( Descrizione == null )
			{
				par_Descrizione = new SqlParameter( "@Descrizione", DBNull.Value );
			}
			else
			{
				par_Descrizione = new SqlParameter( "@Descrizione", Descrizione );
			}
			par_Descrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Descrizione );
			SqlParameter par_Sigla;
			if ( Sigla == null )
			{
				par_Sigla = new SqlParameter( "@Sigla", DBNull.Value );
			}
			else
			{
				par_Sigla = new SqlParameter( "@Sigla", Sigla );
			}
			par_Sigla.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add( par_Sigla );
			// FlItaliano is a non-nullable bool, so it is always sent as a bit value, never NULL.
			var par_FlItaliano = new SqlParameter( "@FlItaliano", FlItaliano );
			par_FlItaliano.SqlDbType = SqlDbType.Bit;
			cmd.Parameters.Add( par_FlItaliano );
			SqlParameter par_Ordine;
			if ( !Ordine.HasValue )
			{
				par_Ordine = new SqlParameter( "@Ordine", DBNull.Value );
			}
			else
			{
				par_Ordine = new SqlParameter( "@Ordine", Ordine );
			}
			par_Ordine.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add( par_Ordine );
		}

		public SqlCommand GetInsertCommand()
		{
			var cmd = new SqlCommand();
			AddParameters( cmd );
			cmd.CommandText = @"INSERT INTO FW_Lingue(CodLingua, Descrizione, Sigla, FlItaliano, Ordine)
  VALUES (@CodLingua, @Descrizione, @Sigla, @FlItaliano, @Ordine) ";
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
			// CodLingua appears only in the WHERE clause, so an update never changes a row's key.
			cmd.CommandText = @"UPDATE FW_Lingue SET 
 Descrizione = @Descrizione, Sigla = @Sigla, FlItaliano = @FlItaliano, Ordine = @Ordine 
WHERE CodLingua = @CodLingua";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery( GetUpdateCommand() );
		}


		/// <summary>
		/// Builds its own single parameter instead of calling AddParameters, since the DELETE needs
		/// only the key.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			var cmd = new SqlCommand();
			SqlParameter par_CodLingua;
			if ( !CodLingua.HasValue )
			{
				par_CodLingua = new SqlParameter( "@CodLingua", DBNull.Value );
			}
			else
			{
				par_CodLingua = new SqlParameter( "@CodLingua", CodLingua );
			}
			par_CodLingua.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add( par_CodLingua );
			cmd.CommandText = "DELETE FW_Lingue WHERE CodLingua = @CodLingua";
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
			// Objects built in code run INSERT and loaded ones run UPDATE; setting IsNew by hand
			// changes which statement runs.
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

		/// <summary>
		/// Returns true without checking any dependent table, unlike FW_Messaggi.Cancellabile.
		/// </summary>
		public bool Cancellabile()
		{
			return true;
		}

		#endregion //CANCELLABILE



		/// <summary>
		/// Crea una SqlCollection di tutte le lingue ad esclusione dell'italiano
		/// </summary>

		public static FW_Lingue_Collection GetAllNoIta()
		{
			// Returns the languages whose FlItaliano bit is 0; rows with FlItaliano NULL are left
			// out too, since NULL = 0 is not true in SQL.
			return GetByDataReader( new SqlCommand( "SELECT * FROM FW_Lingue where FlItaliano=0" ) );
		}

		#region Columns Struct

		/// <summary>
		/// Column names as constants; LANBERIA_fw_Lingue_Query uses them as keys when mapping
		/// columns to SqlDbType.
		/// </summary>
		public struct Columns
		{
			public const string CodLingua = "CodLingua";
			public const string Descrizione = "Descrizione";
			public const string Sigla = "Sigla";
			public const string FlItaliano = "FlItaliano";
			public const string Ordine = "Ordine";
		}
		#endregion

		#region Columns Struct

		/// <summary>
		/// Length limits of the two text columns; nothing in this class checks values against them.
		/// </summary>
		public struct MaxLen
		{
			public const short Descrizione = 50;
			public const short Sigla = 5;
		}
		#endregion

		/// <summary>
		/// Column names in table order, the same five as Columns and the INSERT column list.
		/// </summary>
		public static List<string> col = new List<string>() {
		"CodLingua"
		,"Descrizione"
		,"Sigla"
		,"FlItaliano"
		,"Ordine"
		};
	}
}
