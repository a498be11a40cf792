/*
 * Maps one row of GDPR_ElencoPassword (an integer Id, a login and a stored password string) and
 * carries its own SQL. Static readers fetch rows through GetByDataReader, which builds entities
 * with GetByReaderRow and marks them not new. Instance methods build parameterised INSERT, UPDATE
 * and DELETE commands keyed on Id and run them through TnetSql, with IsNew choosing between insert
 * and update on Save. The INSERT writes whatever Id the object holds; GetMax reports the current
 * highest. PasswordUsata compares a given value with the most recent entries for a login.
 */
using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
		/// <summary>
		/// Summary description for GDPR_ElencoPassword.
		/// </summary>
		public class GDPR_ElencoPassword : EntityGeneric
		{
			#region CONSTRUCTORS

			public GDPR_ElencoPassword()
			{
				// New objects start with IsNew true and every field null, so Id must be set before
				// Insert, or a NULL Id is sent.
				_IsNew = true;

			}
			#endregion

			#region PROPERTIES

			private int? _Id; 
			public int? Id
			{
				get {return _Id; }
				set { 
					_Id = value;
				} 
			}

			
			private string _Login; 
			public string Login
			{
				get {return _Login; }
				set { 
					_Login = value;
				} 
			}

			
			private string _Password; 
			public string Password
			{
				get {return _Password; }
				set { 
					_Password = value;
				} 
			}

			/// <summary>
			/// restituisce il valore del campo, 0 se nullo
			/// </summary>
			public int NN_Id
			{
				// A null Id reads as 0, because Convert.ToInt32 receives null and returns 0.
				get { try { return Convert.ToInt32(_Id); } catch { return 0; }  }
			}


			private bool _IsNew;
			public bool IsNew
			{
				get { return _IsNew; }
				set { _IsNew = value; }
			}

			#endregion

			#region SELECT

			#region "Private"
			/// <summary>
			/// Copies Id, Login and Password from the current row, leaving a field null when its
			/// column is NULL, then clears IsNew so that Save updates.
			/// </summary>
			private static GDPR_ElencoPassword GetByReaderRow(SqlDataReader rd)
			{
				GDPR_ElencoPassword myEntity = new GDPR_ElencoPassword();
				if(rd["Id"] != DBNull.Value)
				{
					myEntity.Id = Convert.ToInt32(rd["Id"]); 
				}

				if(rd["Login"] != DBNull.Value)
				{
					myEntity.Login = Convert.ToString(rd["Login"]); 
				}

				if(rd["Password"] != DBNull.Value)
				{
					myEntity.Password = Convert.ToString(rd["Password"]); 
				}

				myEntity.IsNew = false;
				return myEntity;
			}

			/// <summary>
			/// Same filter as in the other entities: keeps letters, digits, underscore, space,
			/// comma, brackets and dot. For example, "Id DESC" passes unchanged and "Id(x)" becomes
			/// "Idx".
			/// </summary>
			private static string SanitizeOrderBy(string cols)
			{
				if (cols == null) return null;
				StringBuilder sb = new StringBuilder();
				foreach (char ch in cols)
				{
					if (char.IsLetterOrDigit(ch) || ch == '_' || ch == ' ' || ch == ',' || ch == '[' || ch == ']' || ch == '.')
						sb.Append(ch);
				}
				return sb.ToString();
			}
			#endregion

			#region "Public"
			public static GDPR_ElencoPassword_Collection GetAllCollection()
			{
				return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ElencoPassword "));
			}

			public static GDPR_ElencoPassword_Collection GetAllCollection_Ord(string ColsOrder)
			{
				return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ElencoPassword ORDER BY " + SanitizeOrderBy(ColsOrder) + " "));
			}

			public static System.Data.DataTable GetAllDatatable()
			{
				return TnetSql.ExecuteReader("SELECT * FROM GDPR_ElencoPassword");
			}

			public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
			{
				return TnetSql.ExecuteReader("SELECT * FROM GDPR_ElencoPassword ORDER BY " + SanitizeOrderBy(ColsOrder) + " ");
			}

			/// <summary>
			/// Same reading loop as in the other entities: one entity per row in server order,
			/// errors rethrown as Exception with the original as InnerException, and the reader and
			/// connection closed in finally. The command gets a fresh connection from
			/// TnetSql.ConnectionString.
			/// </summary>
			public static GDPR_ElencoPassword_Collection GetByDataReader(SqlCommand cmd)
			{
				GDPR_ElencoPassword_Collection myCollection = new GDPR_ElencoPassword_Collection();
				SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
		        SqlDataReader rd = null;

				cmd.Connection = conn;
                conn.Open();
				bool primaVolta = true;
				try
				{
					rd = cmd.ExecuteReader();
			        while (rd.Read())
					{
						if(primaVolta)
						{
							primaVolta = false;
							try
							{
								// TotaleRighePerPaginazione stays 0 whether or not rows arrive.
								myCollection.TotaleRighePerPaginazione = 0;
							}
							catch
							{
							}
						}
						myCollection.Add(GetByReaderRow(rd));
                    }
				}
				catch(SqlException sEx)
				{
					throw new Exception(sEx.Message, sEx);
				}
				catch(Exception ex)
				{
					throw new Exception(ex.Message, ex);
				}
				finally
				{
					if (rd != null && !rd.IsClosed) rd.Close();
					conn.Close();
					conn.Dispose();
				}

				return myCollection;
			}
		
			#endregion

			#endregion

			#region PrimaryKey

			/// <summary>
			/// Returns the row with the given Id, or null when none matches.
			/// </summary>
			public static GDPR_ElencoPassword GetByPk(object par_Id)
			{
				GDPR_ElencoPassword_Query myQuery = new GDPR_ElencoPassword_Query();


				myQuery.AddWhereUguale("Id", par_Id);


				GDPR_ElencoPassword_Collection myCollection = myQuery.GetCollection();

				if (myCollection.Count > 0)
				{
					return myCollection[0];
				}
				else
				{
					return null;
				}
			}
		#endregion

		#region INSERT

			private void AddParameters(SqlCommand cmd)
			{
				SqlParameter myParam;

				if (!_Id.HasValue)
				{
					myParam = new SqlParameter("@Id", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Id", _Id);
				}
				myParam.SqlDbType = SqlDbType.Int;

				cmd.Parameters.Add(myParam);

				if (_Login == null)
				{
					myParam = new SqlParameter("@Login", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Login", _Login);
				}
				myParam.SqlDbType = SqlDbType.NVarChar;

				cmd.Parameters.Add(myParam);

				if (_Password == null)
				{
					myParam = new SqlParameter("@Password", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Password", _Password);
				}
				myParam.SqlDbType = SqlDbType.NVarChar;

				cmd.Parameters.Add(myParam);
			}

		    /// <summary>
		    /// Restituisce il command di insert di un GDPR_ElencoPassword
		    /// </summary>
		    /// <returns>il command di insert popolato coi dati di GDPR_ElencoPassword su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetInsertCommand()
			{
				Verifica();

				SqlCommand myCommand = new SqlCommand();
				AddParameters(myCommand);

				myCommand.CommandText = "INSERT INTO GDPR_ElencoPassword(Id, Login, Password) VALUES (@Id, @Login, @Password)";

				return myCommand;
			}

		    /// <summary>
		    /// Inserisce il GDPR_ElencoPassword su cui la funzione e' stata chiamata
		    /// </summary>
		    /// <returns>Il numero di righe aggiornate</returns>
			public int Insert()
			{
				return TnetSql.ExecuteNonQuery(GetInsertCommand());
			}
			#endregion

		#region UPDATE

		    /// <summary>
		    /// Restituisce il command di update di un GDPR_ElencoPassword
		    /// </summary>
		    /// <returns>il command di update popolato coi dati di GDPR_ElencoPassword su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetUpdateCommand()
			{
				Verifica();

				SqlCommand myCommand = new SqlCommand();
				AddParameters(myCommand);

				// Rewrites Login and Password of the row with this Id. A null Id is sent as NULL,
				// matches no row under the default ANSI_NULLS setting, and the returned count is
				// then 0.
				myCommand.CommandText = "UPDATE GDPR_ElencoPassword SET Login = @Login,Password = @Password WHERE Id = @Id";

				return myCommand;
			}

		    /// <summary>
		    /// Aggiorna il GDPR_ElencoPassword su cui la funzione e' stata chiamata
		    /// </summary>
		    /// <returns>Il numero di righe aggiornate</returns>
			public int Update()
			{
				return TnetSql.ExecuteNonQuery(GetUpdateCommand());
			}
			#endregion

		#region DELETE
		
		    /// <summary>
		    /// Restituisce il command di delete di un GDPR_ElencoPassword
		    /// </summary>
		    /// <returns>il command di delete popolato coi dati di GDPR_ElencoPassword su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetDeleteCommand()
			{
				SqlCommand myCommand = new SqlCommand();

				SqlParameter myParam;

				// Deleting needs only Id, and Verifica is not called.
				if (!_Id.HasValue)
				{
					myParam = new SqlParameter("@Id", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Id", _Id);
				}
				myParam.SqlDbType = SqlDbType.Int;

                myCommand.Parameters.Add(myParam);

				myCommand.CommandText = "DELETE GDPR_ElencoPassword WHERE Id = @Id";

				return myCommand;

			}

		    /// <summary>
		    /// Cancella il GDPR_ElencoPassword su cui la funzione e' stata chiamata
		    /// </summary>
		    /// <returns>Il numero di righe aggiornate</returns>
			public int Delete()
			{
				return TnetSql.ExecuteNonQuery(GetDeleteCommand());
			}
			#endregion

		#region SAVE
			
				/// <summary>
				/// Salva l'oggetto
				/// </summary>
				public void Save()
				{
					// Insert does not clear IsNew, so repeating Save on a new object sends another
					// INSERT with the same Id.
					if(IsNew)
					{
						Insert();
					}
					else
					{
						Update();
					}
				}

				/// <summary>
				/// Restituisce il command di save
				/// </summary>
				public SqlCommand GetSaveCommand()
				{
					// The command comes back without a connection; the caller attaches one before
					// running it.
					if(IsNew)
					{
						return GetInsertCommand();
					}
					else
					{
						return GetUpdateCommand();
					}				
				}
			#endregion

		#region VERIFICA

		    /// <summary>
		    /// viene invocato prima di update e insert e verifica la validita' dei dati
		    /// </summary>
			private void Verifica()
			{


				// Null or empty values skip the checks. Otherwise Login may hold 50 characters and
				// Password 500, the same numbers GetLength returns.
				if (! string.IsNullOrEmpty(_Login))
				{
					if (_Login.Length > 50)
					{
						throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
					}
				}


				if (! string.IsNullOrEmpty(_Password))
				{
					if (_Password.Length > 500)
					{
						throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
					}
				}


			}

			/// <summary>
			/// COLUMN LENGTH
            /// recupera la lunghezza massima di un certo campo
			/// </summary>
			/// <param name="campo">nome del campo</param>
			/// <returns>la lunghezza del campo</returns>
            public static int GetLength(string campo)
            {

				// Exact, case-sensitive match; Id and any other name give -1.
				if (campo == "Login")
				{
					return 50;
				}

				if (campo == "Password")
				{
					return 500;
				}

				return -1;
            }
			#endregion
#region FunzioniPersonalizzate

		public static int GetMax()
		{
			DataTable myDataTable = new DataTable();
			// isnull turns the NULL that MAX returns over an empty table into 0, and the aggregate
			// always yields exactly one row, so Rows[0] exists.
			string myQuery = " SELECT  isnull(max([id]),0) AS massimo FROM  GDPR_ElencoPassword ";

			myDataTable = TnetSql.ExecuteReader(myQuery);


			// Field<int> requires the column to be an int; the value is turned into text and
			// parsed back, giving the same number.
			return System.Convert.ToInt32(myDataTable.Rows[0].Field<int>(0).ToString());



		}

		/// <summary>
		/// Returns every entry for the login, in the order GetCollection yields; the collection may
		/// be empty.
		/// </summary>
		public static GDPR_ElencoPassword_Collection GetBylogin(object par_login)
		{
			GDPR_ElencoPassword_Query myQuery = new GDPR_ElencoPassword_Query();


			myQuery.AddWhereUguale("Login", par_login);



			return myQuery.GetCollection();
		}


		/// <summary>
		/// Reports whether pwdCriptata equals one of the newest numeroPasswordUtilizzate entries
		/// for the login, where newest means highest Id. The count is clamped to the entries
		/// present. With 5 stored and a count of 3, only the three highest Ids are compared; with 2
		/// stored and a count of 5, both are compared. A count of 0 or less compares nothing and
		/// returns false.
		/// </summary>
		public static bool PasswordUsata(object par_login, int  numeroPasswordUtilizzate,string pwdCriptata)
		{
			GDPR_ElencoPassword_Query myQuery = new GDPR_ElencoPassword_Query();

			myQuery.AddWhereUguale("Login", par_login);

			 // Descending Id puts the latest entries first, which the loop below depends on when
			 // it takes the first numeroUtilizzati items.
			 myQuery.AddOrderByDesc("Id");

			GDPR_ElencoPassword_Collection elenco = myQuery.GetCollection();

			if (elenco == null)
				return false;

			int numeroUtilizzati = numeroPasswordUtilizzate;

			if (numeroUtilizzati > elenco.Count)
			{
				numeroUtilizzati = elenco.Count;
			}


			for (int i = 0; i < numeroUtilizzati; i++)
			{
				// Exact, case-sensitive string equality against the stored value.
				if(elenco[i].Password== pwdCriptata)
				return true;

			}


			return false;
		}
#endregion
		#region GestioneRecord
		/// <summary>
		/// Column name constants for Id, Login and Password, matching the names in the SQL text.
		/// </summary>
		public struct Columns
		{
		
			public const string Id = "Id";
		
			public const string Login = "Login";
		
			public const string Password = "Password";
		}
		#endregion

    }
}
