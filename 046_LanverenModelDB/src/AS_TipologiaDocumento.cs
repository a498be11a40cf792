/*
 * Maps rows of AS_TipologiaDocumento, keyed by the string Tipologiadocumentale, to objects and
 * writes them back. The static getters build SELECT commands and pass them to GetByDataReader,
 * which opens its own connection and turns each row into an object through GetByReaderRow. GetByPk
 * goes through AS_TipologiaDocumento_Query. The GetBySerialization pair instead has SQL Server
 * return the rows as one XML string, which is then deserialized. Insert and Update share
 * AddParameters, and Save chooses between them from IsNew: the constructor sets it to true, and
 * every load path shown sets it to false.
 */
using System.Data;
using System.Data.SqlClient;
using System;
using System.Collections.Generic;

namespace Lanveren.Model.DB {
    public class AS_TipologiaDocumento : EntityGeneric
	{
        /// <summary>
        /// Column names as constants, matching the literals used in the SQL text and reader lookups
        /// below.
        /// </summary>
        public struct Columns
        {
			public const string Tipologiadocumentale = "Tipologiadocumentale";
			public const string Descrizione = "Descrizione";
		}

		private string _Tipologiadocumentale;
		public string Tipologiadocumentale { get { return _Tipologiadocumentale; } set { _Tipologiadocumentale = value; } }
		private string _Descrizione;
		public string Descrizione { get { return _Descrizione; } set { _Descrizione = value; } }

		/// <summary>
		/// Decides whether Save and GetSaveCommand insert or update.
		/// </summary>
		private bool _IsNew;

		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        /// <summary>
        /// A freshly built object counts as unsaved, so its first Save runs an INSERT.
        /// </summary>
        public AS_TipologiaDocumento(){
		    this.IsNew = true;
		}


		#region Serialization



		public static List<AS_TipologiaDocumento> GetBySerialization(string sql) {
			// Wraps the text in a parameterless SqlCommand.
			return AS_TipologiaDocumento.GetBySerialization(new SqlCommand(sql));
		}

		public static List<AS_TipologiaDocumento> GetBySerialization(SqlCommand cmd) {
			// The caller's query must be a bare SELECT with no FOR XML of its own. Each row
			// becomes an AS_TipologiaDocumento element with the columns as child elements, and
			// NULL columns are left out. ISNULL keeps zero rows from turning the whole string into
			// NULL, so the result is still an empty ArrayOfAS_TipologiaDocumento document.
			cmd.CommandText = "SELECT '<ArrayOfAS_TipologiaDocumento>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipologiaDocumento'), ELEMENTS), '') + '</ArrayOfAS_TipologiaDocumento>' array";
			string s = Convert.ToString(TnetSql.ExecuteScalar(cmd));
            
			List<AS_TipologiaDocumento> l = (List<AS_TipologiaDocumento>)TnetByteArray.StringToObject(typeof(List<AS_TipologiaDocumento>), s);
			// Items read back from the database are existing rows, so they are flagged as not new
			// and a later Save updates them.
			l.ForEach(delegate(AS_TipologiaDocumento a){ a.IsNew = false;}); 
			return l;
		}

		public static List<AS_TipologiaDocumento> GetBySerializationNoTimeout(string sql) {
			return AS_TipologiaDocumento.GetBySerializationNoTimeout(new SqlCommand(sql));
		}

		/// <summary>
		/// Same steps as GetBySerialization, except the scalar runs through
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<AS_TipologiaDocumento> GetBySerializationNoTimeout(SqlCommand cmd) {
			cmd.CommandText = "SELECT '<ArrayOfAS_TipologiaDocumento>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipologiaDocumento'), ELEMENTS), '') + '</ArrayOfAS_TipologiaDocumento>' array";
			string s = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			List<AS_TipologiaDocumento> l = (List<AS_TipologiaDocumento>)TnetByteArray.StringToObject(typeof(List<AS_TipologiaDocumento>), s);
			l.ForEach(delegate(AS_TipologiaDocumento a){ a.IsNew = false;});
			return l;
		}




		#endregion

		#region Helper methods



		/// <summary>
		/// Reads the reader's current row by column name. A NULL column leaves its property null.
		/// The reader must expose both columns, or the indexer throws IndexOutOfRangeException.
		/// </summary>
		private static AS_TipologiaDocumento GetByReaderRow(SqlDataReader rd)
		{

			AS_TipologiaDocumento obj = new AS_TipologiaDocumento();
			if (rd["Tipologiadocumentale"] != System.DBNull.Value)
            {
                obj.Tipologiadocumentale = Convert.ToString(rd["Tipologiadocumentale"]);
            }
			if (rd["Descrizione"] != System.DBNull.Value)
            {
                obj.Descrizione = Convert.ToString(rd["Descrizione"]);
            }
			obj.IsNew = false;

			return obj;
		}

		/// <summary>
		/// Only a comma-separated list of column names (plain, dotted or bracketed), each optionally
		/// followed by ASC or DESC, is allowed, since the text is put straight into ORDER BY. Null or empty passes through, which leaves a bare
		/// ORDER BY in the callers.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new Exception("Ordinamento non valido");
			}
			return ColsOrder;
		}

		public static AS_TipologiaDocumento_Collection GetAllCollection()
		{
			// Returns every row in whatever order the server chooses.
			SqlCommand cmd = new SqlCommand("SELECT *" + 
							" FROM AS_TipologiaDocumento " );
			
			return AS_TipologiaDocumento.GetByDataReader(cmd);

		}

		public static AS_TipologiaDocumento_Collection GetAllCollection_Ord( string ColsOrder )
		{
			// For example, ColsOrder "Descrizione DESC" yields "SELECT * FROM
			// AS_TipologiaDocumento  ORDER BY Descrizione DESC ".
			SqlCommand cmd = new SqlCommand("SELECT *" + 
							" FROM AS_TipologiaDocumento " +
							" ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");

			return AS_TipologiaDocumento.GetByDataReader(cmd);

		}

		public static DataTable GetAllDatatable()
		{
			// Same queries as the collection getters, but loaded into a DataTable, with no mapping
			// to objects and no IsNew.
			return TnetSql.ExecuteReader("SELECT *" + 
							" FROM AS_TipologiaDocumento " + 
							"");
		}

		public static DataTable GetAllDatatable_Ord( string ColsOrder )
		{
			return TnetSql.ExecuteReader("SELECT *" + 
							" FROM AS_TipologiaDocumento " +
							" ORDER BY " + VerificaOrdinamento(ColsOrder) + " " + 
							"");
		}

		/// <summary>
		/// Takes over the command's connection: it sets a new one built from
		/// TnetSql.ConnectionString, and closes and disposes it before returning. Every failure
		/// inside the try is rethrown with the same message and the original as InnerException.
		/// </summary>
		public static AS_TipologiaDocumento_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_TipologiaDocumento_Collection collection = new AS_TipologiaDocumento_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			// The connection opens outside the try, so a failure to connect surfaces unwrapped.
			cn.Open();
			bool trovatoTotale = true;
			try
			{
				

				rd = cmd.ExecuteReader();
				
			    while (rd.Read())
			    {
					// Only the first row is checked for a totaleRigheQuery column. If the column
					// is missing, or its value is not exactly an int, the empty catch swallows the
					// error and TotaleRighePerPaginazione stays 0, as it does for the plain SELECT
					// * getters.
					if(trovatoTotale)
					{
						trovatoTotale = false;
						try
						{
							collection.TotaleRighePerPaginazione =  
													(int) rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					collection.Add(AS_TipologiaDocumento.GetByReaderRow(rd));
                }
			}
			catch (System.Data.SqlClient.SqlException sex) 
			{
				throw new Exception(sex.Message, sex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// The reader is closed before its connection.
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}

			return collection;
		}

		/// <summary>
		/// Filters on the key through the query class. It returns null when nothing matches, and
		/// the first row if there are several.
		/// </summary>
		public static AS_TipologiaDocumento GetByPk(object par_Tipologiadocumentale)
		{
		    AS_TipologiaDocumento_Query  q=  new AS_TipologiaDocumento_Query();
		    q.AddWhereUguale("Tipologiadocumentale", par_Tipologiadocumentale);
		    AS_TipologiaDocumento_Collection coll = q.GetCollection();
		    
		    if (coll.Count > 0) {
		        return coll[0];
		    }
		    return null;		
		}



		#region CRUD methods





		private void AddParameters(SqlCommand cmd)
		{

			
				
			SqlParameter paramTipologiadocumentale; 
			
			if(this._Tipologiadocumentale == null)
            {
				paramTipologiadocumentale = new SqlParameter("@Tipologiadocumentale", System.DBNull.Value);
			}
			else
			{
				paramTipologiadocumentale = new SqlParameter("@Tipologiadocumentale", this._Tipologiadocumentale);
			}
			paramTipologiadocumentale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramTipologiadocumentale);
			
				
				
			SqlParameter paramDescrizione; 
			
			if(this._Descrizione == null)
            {
				paramDescrizione = new SqlParameter("@Descrizione", System.DBNull.Value);
			}
			else
			{
				paramDescrizione = new SqlParameter("@Descrizione", this._Descrizione);
			}
			paramDescrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramDescrizione);
			

		}
		

		public SqlCommand GetInsertCommand() 
		{
			// Length checks run before any command is built, so a value that is too long throws
			// without reaching the database.
			this.Verifica();	
			SqlCommand cmd = new SqlCommand();
			

			this.AddParameters(cmd);

			
			cmd.CommandText = "INSERT INTO AS_TipologiaDocumento(Tipologiadocumentale, Descrizione) VALUES (@Tipologiadocumentale, @Descrizione)";			

			return cmd;			
			
		}

		public int Insert() {
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		

		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			
			this.AddParameters(cmd);
			
			// The key is only used to find the row, so Update cannot change Tipologiadocumentale.
			// If no row has that key, the statement changes nothing.
			cmd.CommandText = "UPDATE AS_TipologiaDocumento SET Descrizione = @Descrizione WHERE Tipologiadocumentale = @Tipologiadocumentale";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		

		/// <summary>
		/// Builds only the key parameter and skips Verifica.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramTipologiadocumentale; 
			
			if(this._Tipologiadocumentale == null)
            {
				paramTipologiadocumentale = new SqlParameter("@Tipologiadocumentale", System.DBNull.Value);
			}
			else
			{
				paramTipologiadocumentale = new SqlParameter("@Tipologiadocumentale", this._Tipologiadocumentale);
			}
			paramTipologiadocumentale.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramTipologiadocumentale);
			
			cmd.CommandText = "DELETE AS_TipologiaDocumento " + "WHERE Tipologiadocumentale = @Tipologiadocumentale";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand()); 
		}


		/// <summary>
		/// The count of affected rows is discarded. IsNew is not changed after Insert, so a second
		/// Save on the same new object runs a second INSERT.
		/// </summary>
		public void Save()
		{
			if ( this.IsNew ) 
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}
		
		/// <summary>
		/// Builds the same command that Save would run, without executing it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if ( this.IsNew ) 
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
			
		}
		
		/// <summary>
		/// Null or empty values pass. A 201-character Tipologiadocumentale or a 501-character
		/// Descrizione throws. The limits match GetLength.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(this._Tipologiadocumentale) && this._Tipologiadocumentale.Length > 200)
			{
				throw new Exception("Campo Tipologiadocumentale: la lunghezza eccede i 200 caratteri consentiti");			
			}

			if (!String.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length > 500)
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 500 caratteri consentiti");			
			}

		}
		
		#endregion
		
		/// <summary>
		/// The name comparison is case-sensitive, so "descrizione" and any unknown name return -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo == "Tipologiadocumentale")
			{
				return 200;
			}			
			if(campo == "Descrizione")
			{
				return 500;
			}			
			return -1;
		}




		#endregion



}
}
