#pragma warning disable 1591

namespace Lanveren.Model.DB
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using System.Collections.Generic;
	using System.Text.RegularExpressions;
	using Lanveren.Model.DB;

	/// <summary>
	/// Represents the entity 'RecentValore'.
	/// </summary>
	public class RecentValore : EntityGeneric
	{
		
		/// <summary>
		/// Column name constants; they match the reader keys in GetByReaderRow and the names
		/// registered in RecentValore_Query.
		/// </summary>
		public struct Columns
		{
         			public const string Utente = "Utente";
			public const string NomeOggettoPadre = "NomeOggettoPadre";
			public const string NomeOggetto = "NomeOggetto";
			public const string Valore = "Valore";
}	

		#region Private Fields
		private string _Utente;
		private string _NomeOggettoPadre;
		private string _NomeOggetto;
		private string _Valore;
		/// <summary>
		/// True until the record is known to exist; Save and GetSaveCommand use it to choose INSERT
		/// or UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Public Properties

		public string Utente
		{
		    get { return _Utente; }
		    set { _Utente = value; }
		}

		public string NomeOggettoPadre
		{
		    get { return _NomeOggettoPadre; }
		    set { _NomeOggettoPadre = value; }
		}

		public string NomeOggetto
		{
		    get { return _NomeOggetto; }
		    set { _NomeOggetto = value; }
		}

		public string Valore
		{
		    get { return _Valore; }
		    set { _Valore = value; }
		}

		public bool IsNew
		{
		    get { return _IsNew; }
		    set { _IsNew = value; }
		}
        
		#endregion
		
		#region Construction
		public RecentValore()
		{            
		    _IsNew = true;
		}
		#endregion

        #region Private Methods
        /// <summary>
        /// Builds one entity from the current reader row; a NULL column leaves the property null,
        /// and the result is marked as existing.
        /// </summary>
        private static RecentValore GetByReaderRow(SqlDataReader rd)
        {
            RecentValore rw = new RecentValore();
            if (rd["Utente"] != DBNull.Value)
                rw.Utente = Convert.ToString(rd["Utente"]);
            if (rd["NomeOggettoPadre"] != DBNull.Value)
                rw.NomeOggettoPadre = Convert.ToString(rd["NomeOggettoPadre"]);
            if (rd["NomeOggetto"] != DBNull.Value)
                rw.NomeOggetto = Convert.ToString(rd["NomeOggetto"]);
            if (rd["Valore"] != DBNull.Value)
                rw.Valore = Convert.ToString(rd["Valore"]);
            rw.IsNew = false;
            return rw;

        }

        /// <summary>
        /// Only a comma-separated list of column names (plain, dotted or bracketed), each optionally
        /// followed by ASC or DESC, is allowed, because the text goes straight into ORDER BY. Null or empty passes unchanged.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }
        #endregion
        
        #region Public Methods
        
        public static List<RecentValore> GetBySerialization(string sql)
        {
            return GetBySerialization(new SqlCommand(sql));
        }

        /// <summary>
        /// Wraps the caller's SELECT in FOR XML RAW with ELEMENTS so the server returns one XML
        /// string that deserializes as a list. ISNULL turns an empty result into an empty root
        /// element, so the list is empty rather than null.
        /// </summary>
        public static List<RecentValore> GetBySerialization(SqlCommand cmd)
        {
            // The caller's text must be a SELECT that FOR XML can be appended to; one that already
            // ends in ORDER BY or FOR XML breaks the wrapping.
            cmd.CommandText = "SELECT '<ArrayOfLANBERIA_RecentValore>' + ISNULL(("+cmd.CommandText+" FOR XML RAW ('RecentValore'), ELEMENTS), '') + '</ArrayOfLANBERIA_RecentValore>' array";
            string res = Convert.ToString(TnetSql.ExecuteScalar(cmd));
            List<RecentValore> vet = (List<RecentValore>) TnetByteArray.StringToObject(typeof(List<RecentValore>), res);
            // Deserialized rows already exist in the table, so they are marked not new and Save
            // updates them.
            vet.ForEach(delegate(RecentValore x) { x.IsNew = false; });
            return vet;
        }

        public static List<RecentValore> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }
        /// <summary>
        /// Same XML wrapping as GetBySerialization, but runs through the no-timeout scalar call,
        /// for queries that may exceed the default command timeout.
        /// </summary>
        public static List<RecentValore> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfLANBERIA_RecentValore>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('RecentValore'), ELEMENTS), '') + '</ArrayOfLANBERIA_RecentValore>' array";
            string res = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
            List<RecentValore> vet = (List<RecentValore>)TnetByteArray.StringToObject(typeof(List<RecentValore>), res);
            vet.ForEach(delegate(RecentValore x) { x.IsNew = false; });
            return vet;
        }
        public static RecentValore_Collection GetAllCollection()
        {
            string sqlQuery = "SELECT * FROM RecentValore ";
            return GetByDataReader(new SqlCommand(sqlQuery));
        }
        public static RecentValore_Collection GetAllCollection_Ord(string ColsOrder)
        {
            string sqlQuery = "SELECT * FROM RecentValore ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return GetByDataReader(new SqlCommand(sqlQuery));
        }
        public static DataTable GetAllDatatable()
        {
            string sqlQuery = "SELECT * FROM RecentValore";
            return TnetSql.ExecuteReader(sqlQuery);
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            string sqlQuery = "SELECT * FROM RecentValore ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return TnetSql.ExecuteReader(sqlQuery);
        }
        /// <summary>
        /// Runs the command on its own connection, which is always closed and disposed. Errors are
        /// rethrown as Exception with the original as InnerException.
        /// </summary>
        public static RecentValore_Collection GetByDataReader(SqlCommand cmd)
        {
            RecentValore_Collection collection = new RecentValore_Collection();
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
                    // Reads the total from the column totaleRigheQuery on the first row only. When
                    // that column is missing, as in plain queries, the empty catch leaves the
                    // total at 0.
                    if(firstRow) { firstRow = false; try { collection.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"]; } catch { } }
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
		/// <returns>Oggetto RecentValore Richiesto (se non esiste, restituisce NULL).</returns>
public static RecentValore GetByPk(object par_Utente, object par_NomeOggettoPadre, object par_NomeOggetto)
{
RecentValore_Query qry = new RecentValore_Query();
qry.AddWhereUguale("Utente", par_Utente);
qry.AddWhereUguale("NomeOggettoPadre", par_NomeOggettoPadre);
qry.AddWhereUguale("NomeOggetto", par_NomeOggetto);
RecentValore_Collection items = qry.GetCollection();
if (items.Count > 0) return items[0];
return null;
}
/// <summary>
/// Shared by insert and update; all four values go as NVarChar, with null sent as DBNull.
/// </summary>
private void AddParameters(SqlCommand cmd)
{
SqlParameter UtenteParameter;
if (_Utente==null) UtenteParameter = new SqlParameter("@Utente", DBNull.Value);
else UtenteParameter = new SqlParameter("@Utente", _Utente);
UtenteParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(UtenteParameter);
SqlParameter NomeOggettoPadreParameter;
if (_NomeOggettoPadre==null) NomeOggettoPadreParameter = new SqlParameter("@NomeOggettoPadre", DBNull.Value);
else NomeOggettoPadreParameter = new SqlParameter("@NomeOggettoPadre", _NomeOggettoPadre);
NomeOggettoPadreParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(NomeOggettoPadreParameter);
SqlParameter NomeOggettoParameter;
if (_NomeOggetto==null) NomeOggettoParameter = new SqlParameter("@NomeOggetto", DBNull.Value);
else NomeOggettoParameter = new SqlParameter("@NomeOggetto", _NomeOggetto);
NomeOggettoParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(NomeOggettoParameter);
SqlParameter ValoreParameter;
if (_Valore==null) ValoreParameter = new SqlParameter("@Valore", DBNull.Value);
else ValoreParameter = new SqlParameter("@Valore", _Valore);
ValoreParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(ValoreParameter);
}
		/// <summary>
		/// Crea un comando per l'aggiunta di un record tabella RecentValore.
		/// </summary>
public SqlCommand GetInsertCommand()
{
// Key lengths are checked first, so an oversized value throws before any SQL is built.
Verifica();
SqlCommand cmd = new SqlCommand();
AddParameters(cmd);
cmd.CommandText = "INSERT INTO RecentValore(Utente, NomeOggettoPadre, NomeOggetto, Valore) VALUES (@Utente, @NomeOggettoPadre, @NomeOggetto, @Valore)";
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
		/// Crea un comando per l'aggiornamento di un record nella tabella RecentValore.
		/// </summary>
public SqlCommand GetUpdateCommand()
{
Verifica();
SqlCommand cmd = new SqlCommand();
AddParameters(cmd);
// Only Valore changes; the three key columns pick the row. If no row matches, the count is 0 and
// nothing is inserted.
cmd.CommandText = "UPDATE RecentValore SET Valore = @Valore WHERE Utente = @Utente AND NomeOggettoPadre = @NomeOggettoPadre AND NomeOggetto = @NomeOggetto";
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
// Binds only the key columns used by the WHERE clause.
SqlCommand cmd = new SqlCommand();
SqlParameter UtenteParameter;
if (_Utente==null) UtenteParameter = new SqlParameter("@Utente", DBNull.Value);
else UtenteParameter = new SqlParameter("@Utente", _Utente);
UtenteParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(UtenteParameter);
SqlParameter NomeOggettoPadreParameter;
if (_NomeOggettoPadre==null) NomeOggettoPadreParameter = new SqlParameter("@NomeOggettoPadre", DBNull.Value);
else NomeOggettoPadreParameter = new SqlParameter("@NomeOggettoPadre", _NomeOggettoPadre);
NomeOggettoPadreParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(NomeOggettoPadreParameter);
SqlParameter NomeOggettoParameter;
if (_NomeOggetto==null) NomeOggettoParameter = new SqlParameter("@NomeOggetto", DBNull.Value);
else NomeOggettoParameter = new SqlParameter("@NomeOggetto", _NomeOggetto);
NomeOggettoParameter.SqlDbType = SqlDbType.NVarChar;
cmd.Parameters.Add(NomeOggettoParameter);
cmd.CommandText = "DELETE RecentValore WHERE Utente = @Utente AND NomeOggettoPadre = @NomeOggettoPadre AND NomeOggetto = @NomeOggetto";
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
		    // Chooses by IsNew alone and ignores the affected-row count.
		    if (IsNew)
		    {
		        Insert();
		        return;
		    }
		    Update();
		}
		
		/// <summary>
		/// Ottiene un comando per salvare la modifica/creazione di un record nella tabella RecentValore.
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
			if (!string.IsNullOrEmpty(_Utente) && _Utente.Length > 100)
				throw new Exception("Campo Utente: la lunghezza eccede i 100 caratteri consentiti"); 
								if (!string.IsNullOrEmpty(_NomeOggettoPadre) && _NomeOggettoPadre.Length > 100)
				throw new Exception("Campo NomeOggettoPadre: la lunghezza eccede i 100 caratteri consentiti"); 
								if (!string.IsNullOrEmpty(_NomeOggetto) && _NomeOggetto.Length > 100)
				throw new Exception("Campo NomeOggetto: la lunghezza eccede i 100 caratteri consentiti"); 

		}
		#endregion
		
		/// <summary>
		/// Restituisce la lunghezza massima di un campo.
		/// </summary>
		/// <returns>Valore intero con la lunghezza massima del campo specificato, altrimenti -1.</returns>
		public static int GetLength(string campo)
		{ 
		// Matches the limits in Verifica; Valore and unknown names give -1.
		switch(campo) 
		{ 
			case "Utente": 
				return 100; 
			case "NomeOggettoPadre": 
				return 100; 
			case "NomeOggetto": 
				return 100; 
 		}
 		return -1;
		} 
	}
}
#pragma warning restore 1591
