#pragma warning disable 1591

namespace Lanveren.Model.DB
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using System.Text.RegularExpressions;
	using Lanveren.Model.DB;

	/// <summary>
	/// Represents the entity 'RecentLayout'.
	/// </summary>
	public class RecentLayout : EntityGeneric
	{
		
		/// <summary>
		/// Column name constants; they match the reader keys in GetByReaderRow and the names
		/// registered in RecentLayout_Query, so renaming one means changing all three.
		/// </summary>
		public struct Columns
		{
         			public const string Utente = "Utente";
			public const string Ditta = "Ditta";
			public const string Identificatico = "Identificatico";
			public const string LayoutStr = "LayoutStr";
}	

		#region Private Fields
		private string _Utente;
		private string _Ditta;
		private string _Identificatico;
		private string _LayoutStr;
		/// <summary>
		/// True until the record is known to exist in the table; Save and GetSaveCommand use it to
		/// choose INSERT or UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Public Properties

		public string Utente
		{
		    get { return _Utente; }
		    set { _Utente = value; }
		}

		public string Ditta
		{
		    get { return _Ditta; }
		    set { _Ditta = value; }
		}

		public string Identificatico
		{
		    get { return _Identificatico; }
		    set { _Identificatico = value; }
		}

		public string LayoutStr
		{
		    get { return _LayoutStr; }
		    set { _LayoutStr = value; }
		}

		public bool IsNew
		{
		    get { return _IsNew; }
		    set { _IsNew = value; }
		}
        
		#endregion
		
		#region Construction
		/// <summary>
		/// A new instance counts as unsaved, so Save inserts it unless IsNew is cleared first.
		/// </summary>
		public RecentLayout()
		{            
		    _IsNew = true;
		}
		#endregion

        #region Private Methods
        /// <summary>
        /// Builds one entity from the current reader row; a NULL column leaves the property null,
        /// and the result is marked as existing so a later Save runs an UPDATE.
        /// </summary>
        private static RecentLayout GetByReaderRow(SqlDataReader rd)
        {
            RecentLayout rw = new RecentLayout();
            if (rd["Utente"] != DBNull.Value)
                rw.Utente = Convert.ToString(rd["Utente"]);
            if (rd["Ditta"] != DBNull.Value)
                rw.Ditta = Convert.ToString(rd["Ditta"]);
            if (rd["Identificatico"] != DBNull.Value)
                rw.Identificatico = Convert.ToString(rd["Identificatico"]);
            if (rd["LayoutStr"] != DBNull.Value)
                rw.LayoutStr = Convert.ToString(rd["LayoutStr"]);
            rw.IsNew = false;
            return rw;

        }

        /// <summary>
        /// The sort text goes straight into the SQL, so only a comma-separated list of column names
        /// (plain, dotted or bracketed), each optionally followed by ASC or DESC, is accepted, e.g.
        /// "Ditta DESC, [Utente]". Null or empty
        /// passes unchanged, which leaves a bare ORDER BY and makes the SQL fail.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }
        #endregion
        
        #region Public Methods

        
        public static RecentLayout_Collection GetAllCollection()
        {
            string sqlQuery = "SELECT * FROM RecentLayout ";
            return GetByDataReader(new SqlCommand(sqlQuery));
        }
        public static RecentLayout_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // Throws ArgumentException before any SQL runs if the sort text holds other
            // characters.
            string sqlQuery = "SELECT * FROM RecentLayout ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return GetByDataReader(new SqlCommand(sqlQuery));
        }
        public static DataTable GetAllDatatable()
        {
            string sqlQuery = "SELECT * FROM RecentLayout";
            return TnetSql.ExecuteReader(sqlQuery);
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            string sqlQuery = "SELECT * FROM RecentLayout ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return TnetSql.ExecuteReader(sqlQuery);
        }
        /// <summary>
        /// Runs the command on its own connection, which is always closed and disposed, even on
        /// error. Any failure is rethrown as a plain Exception with the original as InnerException.
        /// </summary>
        public static RecentLayout_Collection GetByDataReader(SqlCommand cmd)
        {
            RecentLayout_Collection collection = new RecentLayout_Collection();
            SqlConnection myConnection = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = myConnection;
            myConnection.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // For this table the paging total is set to zero on the first row, so it never
                    // reports a total row count; with no rows it keeps its default of zero.
                    if(firstRow) { firstRow = false; try { collection.TotaleRighePerPaginazione = 0 ; } catch { } }
                    collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx)
			{
				throw new Exception(sqlEx.Message, sqlEx); 
			}  
            catch (Exception ex)
			{
				throw new Exception(ex.Message, ex); 
			} 
			finally
			{
				if(rd != null && !rd.IsClosed)
				{ 
					rd.Close();
				}
				myConnection.Close();
				myConnection.Dispose();
			}                   
            return collection;
        }
        
		
		/// <summary>
		/// Restituisce il record utilizzando la sua PK.
		/// </summary>
		/// <returns>Oggetto RecentLayout Richiesto (se non esiste, restituisce NULL).</returns>
public static RecentLayout GetByPk(object par_Utente, object par_Ditta, object par_Identificatico)
{
RecentLayout_Query qry = new RecentLayout_Query();
qry.AddWhereUguale("Utente", par_Utente);
qry.AddWhereUguale("Ditta", par_Ditta);
qry.AddWhereUguale("Identificatico", par_Identificatico);
RecentLayout_Collection items = qry.GetCollection();
if (items.Count > 0) return items[0];
return null;
}
		/// <summary>
		/// Restituisce i record con l'Identificatico indicato.
		/// </summary>
		/// <returns>Collection di RecentLayout (se non esiste alcun record, restituisce NULL).</returns>
		public static RecentLayout_Collection GetByPk(object par_Identificatico)
		{
		    RecentLayout_Query qry = new RecentLayout_Query();
		    qry.AddWhereUguale("Identificatico", par_Identificatico);
		    RecentLayout_Collection items = qry.GetCollection();
		    if (items.Count > 0) return items;
		    return null;
		}
/// <summary>
/// Shared by insert and update; the four parameter names must match the placeholders in both SQL
/// texts. A null field is sent as DBNull, so the database stores NULL.
/// </summary>
private void AddParameters(SqlCommand cmd)
{
SqlParameter UtenteParameter;
if (_Utente==null) UtenteParameter = new SqlParameter("@Utente", DBNull.Value);
else UtenteParameter = new SqlParameter("@Utente", _Utente);
UtenteParameter.SqlDbType = SqlDbType.VarChar;
cmd.Parameters.Add(UtenteParameter);
SqlParameter DittaParameter;
if (_Ditta==null) DittaParameter = new SqlParameter("@Ditta", DBNull.Value);
else DittaParameter = new SqlParameter("@Ditta", _Ditta);
DittaParameter.SqlDbType = SqlDbType.VarChar;
cmd.Parameters.Add(DittaParameter);
SqlParameter IdentificaticoParameter;
if (_Identificatico==null) IdentificaticoParameter = new SqlParameter("@Identificatico", DBNull.Value);
else IdentificaticoParameter = new SqlParameter("@Identificatico", _Identificatico);
IdentificaticoParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(IdentificaticoParameter);
SqlParameter LayoutStrParameter;
if (_LayoutStr==null) LayoutStrParameter = new SqlParameter("@LayoutStr", DBNull.Value);
else LayoutStrParameter = new SqlParameter("@LayoutStr", _LayoutStr);
LayoutStrParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(LayoutStrParameter);
}
		/// <summary>
		/// Crea un comando per l'aggiunta di un record tabella RecentLayout.
		/// </summary>
public SqlCommand GetInsertCommand()
{
// Length check runs before any parameter is built, so an oversized key throws here without
// touching the database.
Verifica();
SqlCommand cmd = new SqlCommand();
AddParameters(cmd);
cmd.CommandText = "INSERT INTO RecentLayout(Utente, Ditta, Identificatico, LayoutStr) VALUES (@Utente, @Ditta, @Identificatico, @LayoutStr)";
return cmd;
}
		/// <summary>
		/// Inserisce un record aggiungendolo alla tabella dei record.
		/// </summary>
		/// <returns>Un intero indicante il numero di record inseriti che di solito vale 1.</returns>
public int Insert()
{
return TnetSql.ExecuteNonQuery(GetInsertCommand());
}
		/// <summary>
		/// Crea un comando per l'aggiornamento di un record nella tabella RecentLayout.
		/// </summary>
public SqlCommand GetUpdateCommand()
{
Verifica();
SqlCommand cmd = new SqlCommand();
AddParameters(cmd);
// Only LayoutStr changes; the three key columns pick the row. If no row matches, the returned
// count is 0 and nothing is inserted.
cmd.CommandText = "UPDATE RecentLayout SET LayoutStr = @LayoutStr WHERE Utente = @Utente AND Ditta = @Ditta AND Identificatico = @Identificatico";
return cmd;
 }
		/// <summary>
		/// Aggiorna i campi di un record sul database.
		/// </summary>
		/// <returns>Un intero indicante il numero di record aggiornati che di solito vale 1.</returns>
public int Update()
{
return TnetSql.ExecuteNonQuery(GetUpdateCommand());
}
		/// <summary>
		/// Restituisce un comando per la cancellazione del record.
		/// </summary>
public SqlCommand GetDeleteCommand()
{
// Binds only the key columns, since LayoutStr plays no part in the delete.
SqlCommand cmd = new SqlCommand();
SqlParameter UtenteParameter;
if (_Utente==null) UtenteParameter = new SqlParameter("@Utente", DBNull.Value);
else UtenteParameter = new SqlParameter("@Utente", _Utente);
UtenteParameter.SqlDbType = SqlDbType.VarChar;
cmd.Parameters.Add(UtenteParameter);
SqlParameter DittaParameter;
if (_Ditta==null) DittaParameter = new SqlParameter("@Ditta", DBNull.Value);
else DittaParameter = new SqlParameter("@Ditta", _Ditta);
DittaParameter.SqlDbType = SqlDbType.VarChar;
cmd.Parameters.Add(DittaParameter);
SqlParameter IdentificaticoParameter;
if (_Identificatico==null) IdentificaticoParameter = new SqlParameter("@Identificatico", DBNull.Value);
else IdentificaticoParameter = new SqlParameter("@Identificatico", _Identificatico);
IdentificaticoParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(IdentificaticoParameter);
cmd.CommandText = "DELETE RecentLayout WHERE Utente = @Utente AND Ditta = @Ditta AND Identificatico = @Identificatico";
return cmd;
}
		/// <summary>
		/// Cancella il record dal database.
		/// </summary>
		/// <returns>Un intero indicante il numero di record cancellati che di solito vale 1.</returns>
public int Delete()
{
return TnetSql.ExecuteNonQuery(GetDeleteCommand());
}
		/// <summary>
		/// Salva il record sul DB decidendo in autonomia se eseguire un Insert o un Update.
		/// </summary>
		public void Save()
		{
		    // Runs INSERT or UPDATE according to IsNew only, without checking the table, and
		    // ignores the affected-row count.
		    if (IsNew)
		    {
		        Insert();
		        return;
		    }
		    Update();
		}
		
		/// <summary>
		/// Ottiene un comando per salvare la modifica/creazione di un record nella tabella RecentLayout.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
		    if (IsNew)
		        return GetInsertCommand();
		    return GetUpdateCommand();
		}
		
		///<summary>
		///Verifica che la lunghezza dei campi non ecceda il massimo consentito e lancia una eccezione in caso contrario.
		///</summary>
		private void Verifica() 
		{ 
			if (!string.IsNullOrEmpty(_Utente) && _Utente.Length > 50)
				throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti"); 
								if (!string.IsNullOrEmpty(_Ditta) && _Ditta.Length > 15)
				throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti"); 
								if (!string.IsNullOrEmpty(_Identificatico) && _Identificatico.Length > 255)
				throw new Exception("Campo Identificatico: la lunghezza eccede i 255 caratteri consentiti"); 

		}
		#endregion
		
		/// <summary>
		/// Restituisce la lunghezza massima di un campo.
		/// </summary>
		/// <returns>Valore intero con la lunghezza massima del campo specificato, altrimenti -1.</returns>
		public static int GetLength(string campo)
		{ 
		// Values match the limits in Verifica; LayoutStr gives 0 because it has no enforced
		// length, and an unknown name gives -1.
		switch(campo) 
		{ 
			case "Utente": 
				return 50; 
			case "Ditta": 
				return 15; 
			case "Identificatico": 
				return 255; 
			case "LayoutStr": 
				return 0; 
 		}
 		return -1;
		} 
	}
}
#pragma warning restore 1591
