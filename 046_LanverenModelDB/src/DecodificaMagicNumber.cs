using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Entità DecodificaMagicNumber
	/// </summary>
	public class DecodificaMagicNumber : EntityGeneric
	{
		private int? _Id; 
		private string _Tipo; 
		private string _MagicNumberHex; 
		private string _MagicNumberIso; 
		private int? _lunghezza; 
		private string _Sistema; 
		

		private bool _IsNew;

		/// <summary>
		/// Whitelist for sort clauses, because they are concatenated into ORDER BY and cannot be
		/// sent as parameters. It accepts comma-separated names made only of word characters, dots
		/// and square brackets, each with an optional ASC or DESC. For example, "Tipo DESC, [Id]"
		/// matches, while anything with quotes, semicolons or parentheses does not.
		/// </summary>
		private static readonly Regex _ordinamentoValido = new Regex(@"^\s*[\[\]\w\.]+(\s+(ASC|DESC))?(\s*,\s*[\[\]\w\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase);

		
        #region "Costanti"
		public struct Columns
		{
			public const string Id = "Id";
			public const string Tipo = "Tipo";
			public const string MagicNumberHex = "MagicNumberHex";
			public const string MagicNumberIso = "MagicNumberIso";
			public const string lunghezza = "lunghezza";
			public const string Sistema = "Sistema";
		}
		#endregion

		#region "Proprietà"
		public int? Id
		{
			get
			{
				return _Id;
			}
			set
			{ 
				_Id = value;
			}
		}
		public string Tipo
		{
			get
			{
				return _Tipo;
			}
			set
			{ 
				_Tipo = value;
			}
		}
		public string MagicNumberHex
		{
			get
			{
				return _MagicNumberHex;
			}
			set
			{ 
				_MagicNumberHex = value;
			}
		}
		public string MagicNumberIso
		{
			get
			{
				return _MagicNumberIso;
			}
			set
			{ 
				_MagicNumberIso = value;
			}
		}
		public int? lunghezza
		{
			get
			{
				return _lunghezza;
			}
			set
			{ 
				_lunghezza = value;
			}
		}
		public string Sistema
		{
			get
			{
				return _Sistema;
			}
			set
			{ 
				_Sistema = value;
			}
		}

		/// <summary>
		/// Returns 0 instead of null when Id has no value, for callers that need a plain int.
		/// </summary>
		public int NN_Id
		{
			get 
			{
				try
				{
					// A null int? is boxed as a null object, and Convert.ToInt32 turns that into
					// 0.
					return Convert.ToInt32(_Id);
				}
				catch
				{
					return 0;				
				}
			}
		}	public int NN_lunghezza
		{
			get 
			{
				try
				{
					// Same rule as NN_Id: a missing lunghezza reads as 0.
					return Convert.ToInt32(_lunghezza);
				}
				catch
				{
					return 0;				
				}
			}
		}
		
		public bool IsNew
		{
			get{
				return _IsNew;
			}
			set{
				_IsNew = value;
			}
		}
		#endregion
		
		#region "Costruttori"
		public DecodificaMagicNumber()
		{
			// A new instance is treated as not yet saved, so Save issues an INSERT.
			_IsNew = true;
			// The default "N" fits the one-character limit that Verifica enforces for Sistema.
			_Sistema = "N";
		}
		#endregion
		
		#region "Metodi statici"
        /// <summary>
        /// Si occupa di ritornare un oggetto riempito di tutto punto con i dati del datareader passato
        /// </summary>
        /// <param name="rd">Il SqlDataReader passato</param>
        /// <returns>Ritorna l'oggetto riempito</returns>
		private static DecodificaMagicNumber GetByReaderRow(SqlDataReader rd)
		{
			DecodificaMagicNumber entity = new DecodificaMagicNumber();
			// DBNull columns are skipped, so the matching property stays null (Sistema stays "N"
			// from the constructor).
			if(rd["Id"]!=DBNull.Value)
			{
				entity.Id = Convert.ToInt32(rd["Id"]);
			}
			if(rd["Tipo"]!=DBNull.Value)
			{
				entity.Tipo = Convert.ToString(rd["Tipo"]);
			}
			if(rd["MagicNumberHex"]!=DBNull.Value)
			{
				entity.MagicNumberHex = Convert.ToString(rd["MagicNumberHex"]);
			}
			if(rd["MagicNumberIso"]!=DBNull.Value)
			{
				entity.MagicNumberIso = Convert.ToString(rd["MagicNumberIso"]);
			}
			if(rd["lunghezza"]!=DBNull.Value)
			{
				entity.lunghezza = Convert.ToInt32(rd["lunghezza"]);
			}
			if(rd["Sistema"]!=DBNull.Value)
			{
				entity.Sistema = Convert.ToString(rd["Sistema"]);
			}
			// The row came from the database, so Save on this instance issues an UPDATE.
			entity.IsNew = false;
			return entity;
		}
        /// <summary>
        /// Verifica che l'ordinamento passato contenga solo nomi di campo con ASC o DESC
        /// </summary>
        /// <param name="ColsOrder">I campi per i quali ordinare la select</param>
        /// <returns>Ritorna l'ordinamento verificato</returns>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null value is returned unchanged. Any other value must match the whole pattern, or
			// an ArgumentException is thrown before the SQL is built.
			if (ColsOrder != null && !_ordinamentoValido.IsMatch(ColsOrder))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
        /// <summary>
        /// Restituisce la collection di tutte le Entità della tabella DecodificaMagicNumber
        /// </summary>
        /// <returns>Ritorna una Lista di DecodificaMagicNumber</returns>
		public static DecodificaMagicNumber_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM DecodificaMagicNumber "));
		}
        /// <summary>
        /// Restituisce la collection di tutte le Entità della tabella DecodificaMagicNumber ordinata per i campi passati
        /// </summary>
        /// <param name="ColsOrder">I campi per i quali ordinare la select</param>
        /// <returns>Ritorna una Lista di DecodificaMagicNumber</returns>
        public static DecodificaMagicNumber_Collection GetAllCollection_Ord(string ColsOrder)
        {
			return GetByDataReader(new SqlCommand("SELECT * FROM DecodificaMagicNumber ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }
        /// <summary>
        /// Popola una datatable con i risultati della select
        /// </summary>
        /// <returns>Ritorna una datatable con le tuple restituite dalla query</returns>
		public static DataTable GetAllDatatable()
		{
            return TnetSql.ExecuteReader("SELECT * FROM DecodificaMagicNumber");
		}
        /// <summary>
        /// Popola una datatable ordinata per i campi passati con i risultati della select
        /// </summary>
        /// <param name="ColsOrder">I campi per i quali ordinare la select</param>
        /// <returns>Ritorna una datatable ordinata per i campi passati</returns>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM DecodificaMagicNumber ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
		
		
		/// <summary>
		/// Restituisce la collection di Entità per i parametri passati al comando SqlCommand
		/// </summary>
        /// <param name="cmd">Il SqlCommand da eseguire</param>
        /// <returns>Ritorna una Lista di DecodificaMagicNumber</returns>
        public static DecodificaMagicNumber_Collection GetByDataReader(SqlCommand cmd)
        {
            DecodificaMagicNumber_Collection result = new DecodificaMagicNumber_Collection();
            // The connection is created here and closed in the finally block. The caller owns the
            // command but never its connection.
            SqlConnection dbConn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader dr = null;
            cmd.Connection = dbConn;
            dbConn.Open();

            bool prima = true;

            try
            {
                dr = cmd.ExecuteReader();
                while (dr.Read())
                {
                    //colonna totaleRigheQuery
                    if (prima)
                    {
                        prima = false;
                        // Unpaged queries have no totaleRigheQuery column. The failure is ignored
                        // and TotaleRighePerPaginazione stays 0.
                        try
                        {
                            result.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    
                    result.Add(GetByReaderRow(dr));
                }
            }
            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection, and only if ExecuteReader got far
                // enough to create it.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
                dbConn.Close();
                dbConn.Dispose();
            }

            return result;
        }		
		
        /// <summary>
        /// Restituisce l'Entità detentrice della chiave univoca passata alla funzione
        /// </summary>
        /// <param name="par_Id">Campo PrimaryKey del DB - campo Id Tabella DecodificaMagicNumber</param>
        /// <returns>Ritorna un oggetto del tipo DecodificaMagicNumber</returns>
		public static DecodificaMagicNumber GetByPk(object par_Id)
		{			
			DecodificaMagicNumber_Query query = new DecodificaMagicNumber_Query();
			query.AddWhereUguale(DecodificaMagicNumber.Columns.Id, par_Id);			
			DecodificaMagicNumber_Collection coll = query.GetCollection();
			// The key is unique, so at most one row is expected. No match returns null rather than
			// throwing.
			if (coll.Count>0)
			{
				return coll[0];
			}
			else
			{
				return null;
			}
		}

		
		/// <summary>
        /// Assegna i parametri al comando
        /// </summary>
        /// <param name="cmd">Il SqlCommand cui assegnare i parametri</param>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parId;
			// Each parameter gets an explicit SqlDbType so that a DBNull value still carries a
			// database type. Null properties are written as SQL NULL.
			if(!_Id.HasValue)
			{
				parId = new SqlParameter("@Id",DBNull.Value);
			}
			else
			{
				parId = new SqlParameter("@Id",_Id); 
			}
			parId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parId);
			SqlParameter parTipo;
			if(_Tipo==null)
			{
				parTipo = new SqlParameter("@Tipo",DBNull.Value);
			}
			else
			{
				parTipo = new SqlParameter("@Tipo",_Tipo); 
			}
			parTipo.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parTipo);
			SqlParameter parMagicNumberHex;
			if(_MagicNumberHex==null)
			{
				parMagicNumberHex = new SqlParameter("@MagicNumberHex",DBNull.Value);
			}
			else
			{
				parMagicNumberHex = new SqlParameter("@MagicNumberHex",_MagicNumberHex); 
			}
			parMagicNumberHex.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parMagicNumberHex);
			SqlParameter parMagicNumberIso;
			if(_MagicNumberIso==null)
			{
				parMagicNumberIso = new SqlParameter("@MagicNumberIso",DBNull.Value);
			}
			else
			{
				parMagicNumberIso = new SqlParameter("@MagicNumberIso",_MagicNumberIso); 
			}
			parMagicNumberIso.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parMagicNumberIso);
			SqlParameter parlunghezza;
			if(!_lunghezza.HasValue)
			{
				parlunghezza = new SqlParameter("@lunghezza",DBNull.Value);
			}
			else
			{
				parlunghezza = new SqlParameter("@lunghezza",_lunghezza); 
			}
			parlunghezza.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parlunghezza);
			SqlParameter parSistema;
			if(_Sistema==null)
			{
				parSistema = new SqlParameter("@Sistema",DBNull.Value);
			}
			else
			{
				parSistema = new SqlParameter("@Sistema",_Sistema); 
			}
			parSistema.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(parSistema);
		}
		/// <summary>
        /// Prepara il comando di Insert
        /// </summary>
        /// <returns>Ritorna il SqlCommand da eseguire'</returns>
		public SqlCommand GetInsertCommand()
		{
			// Lengths are checked before the command is built, so an oversized field throws and
			// nothing reaches the database.
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// Id is written explicitly, so the caller must set it before inserting.
			cmd.CommandText =  "INSERT INTO DecodificaMagicNumber" + "(Id, Tipo, MagicNumberHex, MagicNumberIso, lunghezza, Sistema) " + 
			"VALUES (@Id, @Tipo, @MagicNumberHex, @MagicNumberIso, @lunghezza, @Sistema)";
			return cmd;
		}
		/// <summary>
        /// Esegue il comando di Insert
        /// </summary>
        /// <returns>Ritorna il numero di tuple inserite'</returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand()); 
		}
		/// <summary>
        /// Prepara il comando di Update
        /// </summary>
        /// <returns>Ritorna il SqlCommand da eseguire'</returns>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// Id appears only in the WHERE clause. If no row has that Id, the update changes
			// nothing and returns 0.
			cmd.CommandText = "UPDATE DecodificaMagicNumber " + 
			"SET " +
				"Tipo = @Tipo," + 
				"MagicNumberHex = @MagicNumberHex," + 
				"MagicNumberIso = @MagicNumberIso," + 
				"lunghezza = @lunghezza," + 
				"Sistema = @Sistema" + 
			" WHERE " + 
				"Id = @Id";
			return cmd;
		}
		/// <summary>
        /// Esegue il comando di Update
        /// </summary>
        /// <returns>Ritorna il numero di tuple aggiornate'</returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand()); 
		}
		/// <summary>
        /// Prepara il comando di Delete
        /// </summary>
        /// <returns>Ritorna il SqlCommand da eseguire'</returns>
		public SqlCommand GetDeleteCommand()
		{
			// Only Id is needed here, so the other fields are neither validated nor sent.
			SqlCommand cmd = new SqlCommand();
			SqlParameter parId;
			if(!_Id.HasValue)
			{
				parId = new SqlParameter("@Id",DBNull.Value);
			}
			else
			{
				parId = new SqlParameter("@Id",_Id); 
			}
			parId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parId);
			cmd.CommandText = "DELETE DecodificaMagicNumber WHERE " + 
			"Id = @Id";
			return cmd;
		}
		/// <summary>
        /// Esegue il comando di Delete
        /// </summary>
        /// <returns>Ritorna il numero di tuple eliminate'</returns>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand()); 
		}
		
		/// <summary>
        /// Esegue un Insert se _IsNew=true altimenti esegue un Update
        /// </summary>
		public void Save()
		{
			// The choice depends only on IsNew. The affected-row count is discarded, so an update
			// that matched no row passes silently.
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
        /// Restituisce un Insert se _IsNew=true altimenti ritorna il comando di Update
        /// </summary>
        /// <returns>Ritorna il SqlCommand da eseguire'</returns>
		public SqlCommand GetSaveCommand()
		{
			// This follows the same IsNew rule as Save but returns the command unexecuted, for
			// example so the caller can run it inside its own transaction.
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
        /// Verifica la congruenza dei dati prima del salvataggio, sollevando un'eccezione
        /// se un campo supera la lunghezza consentita.
        /// </summary>
		private void Verifica()
		{
			// Null and empty strings skip the check. The limits (50, 50, 50, 1) must stay in step
			// with GetLength.
			if(!string.IsNullOrEmpty(_Tipo))
			{
				if(_Tipo.Length > 50)
					throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
			}

			if(!string.IsNullOrEmpty(_MagicNumberHex))
			{
				if(_MagicNumberHex.Length > 50)
					throw new Exception("Campo MagicNumberHex: la lunghezza eccede i 50 caratteri consentiti");
			}

			if(!string.IsNullOrEmpty(_MagicNumberIso))
			{
				if(_MagicNumberIso.Length > 50)
					throw new Exception("Campo MagicNumberIso: la lunghezza eccede i 50 caratteri consentiti");
			}

			if(!string.IsNullOrEmpty(_Sistema))
			{
				if(_Sistema.Length > 1)
					throw new Exception("Campo Sistema: la lunghezza eccede i 1 caratteri consentiti");
			}

		}
		
		/// <summary>
        /// Restituisce la lunghezza massima del campo passato per stringa
        /// </summary>
        /// <param name="campo">Nome del campo</param>
        /// <returns>Ritorna la lunghezza massima ammessa</returns>
		public static int GetLength(string campo)
		{
			// The comparison is case-sensitive and matches the Columns names exactly.
			if(campo=="Tipo")
			{
				return 50;
			}
			else if(campo=="MagicNumberHex")
			{
				return 50;
			}
			else if(campo=="MagicNumberIso")
			{
				return 50;
			}
			else if(campo=="Sistema")
			{
				return 1;
			}
		
			// Returns -1 for any name without a length limit, including Id, lunghezza and unknown
			// names.
			return -1;
		}
				
		#endregion
        #region "Funzioni di ricerca"
		/// <summary>
		/// Equality match on Tipo. The result can hold any number of rows, including none.
		/// </summary>
		public static DecodificaMagicNumber_Collection GetByTipo(object par_Tipo)
		{
			DecodificaMagicNumber_Query query = new DecodificaMagicNumber_Query();
			query.AddWhereUguale(DecodificaMagicNumber.Columns.Tipo ,par_Tipo);
			return query.GetCollection();
		}
		
		#endregion
		
	}
}
