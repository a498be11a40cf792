/*
 * Maps one row of FW_UtenteFunzioneAccessoRapido, which pairs a company code and login with a
 * quick-access function and a display order, and carries its own SQL. Static readers open a
 * connection, turn each row into an entity through GetByReaderRow and mark it not new. Instance
 * methods build parameterised INSERT, UPDATE and DELETE commands from the current fields and run
 * them through TnetSql, with IsNew deciding whether Save inserts or updates and Verifica checking
 * text lengths first. Extra static methods join this table with the function list and message
 * tables to build selection grids, and delete a user's rows in bulk.
 */
using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
		/// <summary>
		/// Summary description for FW_UtenteFunzioneAccessoRapido.
		/// </summary>
		public class FW_UtenteFunzioneAccessoRapido : EntityGeneric
		{
			#region CONSTRUCTORS

			public FW_UtenteFunzioneAccessoRapido()
			{
				_IsNew = true;
				// Ordine starts at 0 rather than null, so a new entry saved without an order is
				// stored with 0. GetByReaderRow also keeps this 0 when the column is NULL.
				_Ordine = 0;

			}
			#endregion

			#region PROPERTIES

			/// <summary>
			/// CodiceDitta, Login and ID_FunzioneAccessoRapido together identify a row: GetByPk,
			/// the UPDATE and the DELETE all match on these three.
			/// </summary>
			private string _CodiceDitta; 
			public string CodiceDitta
			{
				get {return _CodiceDitta; }
				set { 
					_CodiceDitta = value;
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

			
			private int? _ID_FunzioneAccessoRapido; 
			public int? ID_FunzioneAccessoRapido
			{
				get {return _ID_FunzioneAccessoRapido; }
				set { 
					_ID_FunzioneAccessoRapido = value;
				} 
			}

			
			private int? _Ordine; 
			public int? Ordine
			{
				get {return _Ordine; }
				set { 
					_Ordine = value;
				} 
			}

			/// <summary>
			/// restituisce il valore del campo, 0 se nullo
			/// </summary>
			public int NN_ID_FunzioneAccessoRapido
			{
				// When the nullable is empty, Convert.ToInt32 receives null and returns 0, so a
				// missing ID reads as 0. The catch returns 0 only if the conversion throws.
				get { try { return Convert.ToInt32(_ID_FunzioneAccessoRapido); } catch { return 0; }  }
			}

			/// <summary>
			/// restituisce il valore del campo, 0 se nullo
			/// </summary>
			public int NN_Ordine
			{
				// Same rule as NN_ID_FunzioneAccessoRapido: a null Ordine reads as 0.
				get { try { return Convert.ToInt32(_Ordine); } catch { return 0; }  }
			}


			/// <summary>
			/// True for objects built in code and false once GetByReaderRow has loaded them; Save
			/// and GetSaveCommand branch on it.
			/// </summary>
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
			/// Copies the current reader row into a new entity. A NULL column leaves the matching
			/// property at its constructor value, which is null, or 0 for Ordine. The reader must
			/// expose all four columns by name, because indexing a column that is absent from the
			/// result throws.
			/// </summary>
			private static FW_UtenteFunzioneAccessoRapido GetByReaderRow(SqlDataReader rd)
			{
				FW_UtenteFunzioneAccessoRapido myEntity = new FW_UtenteFunzioneAccessoRapido();
				if(rd["CodiceDitta"] != DBNull.Value)
				{
					myEntity.CodiceDitta = Convert.ToString(rd["CodiceDitta"]); 
				}

				if(rd["Login"] != DBNull.Value)
				{
					myEntity.Login = Convert.ToString(rd["Login"]); 
				}

				if(rd["ID_FunzioneAccessoRapido"] != DBNull.Value)
				{
					myEntity.ID_FunzioneAccessoRapido = Convert.ToInt32(rd["ID_FunzioneAccessoRapido"]); 
				}

				if(rd["Ordine"] != DBNull.Value)
				{
					myEntity.Ordine = Convert.ToInt32(rd["Ordine"]); 
				}

				// Rows read from the table count as stored, so a later Save on them runs an
				// UPDATE.
				myEntity.IsNew = false;
				return myEntity;
			}

			/// <summary>
			/// Keeps only letters, digits, underscore, space, comma, square brackets and dot, and
			/// drops every other character. For example, "[Login] DESC, Ordine" passes unchanged,
			/// while "Ordine(1)" becomes "Ordine1". A null input returns null, which the callers'
			/// string concatenation treats as empty.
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

			/// <summary>
			/// Doubles every single quote so the text can sit inside a quoted SQL literal; for
			/// example, a'b becomes a''b. A null value stays null and then concatenates as an empty
			/// string.
			/// </summary>
			private static string EscapeSql(string value)
			{
				return value == null ? null : value.Replace("'", "''");
			}
			#endregion

			#region "Public"
			public static FW_UtenteFunzioneAccessoRapido_Collection GetAllCollection()
			{
				// Reads the whole table with no filter and no defined row order.
				return GetByDataReader(new SqlCommand("SELECT * FROM FW_UtenteFunzioneAccessoRapido "));
			}

			public static FW_UtenteFunzioneAccessoRapido_Collection GetAllCollection_Ord(string ColsOrder)
			{
				// The caller's column list goes through SanitizeOrderBy before being pasted after
				// ORDER BY.
				return GetByDataReader(new SqlCommand("SELECT * FROM FW_UtenteFunzioneAccessoRapido ORDER BY " + SanitizeOrderBy(ColsOrder) + " "));
			}

			public static System.Data.DataTable GetAllDatatable()
			{
				// Returns the same rows as GetAllCollection, but as a DataTable from TnetSql,
				// without building entities.
				return TnetSql.ExecuteReader("SELECT * FROM FW_UtenteFunzioneAccessoRapido");
			}

			public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
			{
				return TnetSql.ExecuteReader("SELECT * FROM FW_UtenteFunzioneAccessoRapido ORDER BY " + SanitizeOrderBy(ColsOrder) + " ");
			}

			/// <summary>
			/// Runs any command whose result has the four entity columns and returns one entity per
			/// row, in the order the server sends them; an empty result gives an empty collection.
			/// The command is rebound to a new connection built from TnetSql.ConnectionString,
			/// which replaces any connection already set on cmd.
			/// </summary>
			public static FW_UtenteFunzioneAccessoRapido_Collection GetByDataReader(SqlCommand cmd)
			{
				FW_UtenteFunzioneAccessoRapido_Collection myCollection = new FW_UtenteFunzioneAccessoRapido_Collection();
				SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
		        SqlDataReader rd = null;

				cmd.Connection = conn;
                // The connection is opened before the try block, so an error while opening reaches
                // the caller as raised, not rewrapped.
                conn.Open();
				bool primaVolta = true;
				try
				{
					rd = cmd.ExecuteReader();
			        while (rd.Read())
					{
						// TotaleRighePerPaginazione is set to 0 on the first row. It is also 0
						// when no rows arrive, since the field starts at 0, so this method always
						// leaves it at 0.
						if(primaVolta)
						{
							primaVolta = false;
							try
							{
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
					// Both catch blocks rethrow a plain Exception with the same message and the
					// original as InnerException. Callers therefore see Exception, not
					// SqlException, at the top level.
					throw new Exception(sEx.Message, sEx);
				}
				catch(Exception ex)
				{
					throw new Exception(ex.Message, ex);
				}
				finally
				{
					// Runs on success and on failure: the reader is closed before its connection,
					// and the connection is then closed and disposed.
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
			/// Looks up one row by its three key values through the query class. It returns the
			/// first match, or null when none exists.
			/// </summary>
			public static FW_UtenteFunzioneAccessoRapido GetByPk(object par_CodiceDitta, object par_Login, object par_ID_FunzioneAccessoRapido)
			{
				FW_UtenteFunzioneAccessoRapido_Query myQuery = new FW_UtenteFunzioneAccessoRapido_Query();


				myQuery.AddWhereUguale("CodiceDitta", par_CodiceDitta);


				myQuery.AddWhereUguale("Login", par_Login);


				myQuery.AddWhereUguale("ID_FunzioneAccessoRapido", par_ID_FunzioneAccessoRapido);


				FW_UtenteFunzioneAccessoRapido_Collection myCollection = myQuery.GetCollection();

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

			/// <summary>
			/// Adds all four fields as typed parameters, turning a null field into DBNull.Value.
			/// INSERT uses all of them, and UPDATE uses Ordine in SET and the other three in WHERE,
			/// so one parameter set serves both commands.
			/// </summary>
			private void AddParameters(SqlCommand cmd)
			{
				SqlParameter myParam;

				if (_CodiceDitta == null)
				{
					myParam = new SqlParameter("@CodiceDitta", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@CodiceDitta", _CodiceDitta);
				}
				myParam.SqlDbType = SqlDbType.NVarChar;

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

				if (!_ID_FunzioneAccessoRapido.HasValue)
				{
					myParam = new SqlParameter("@ID_FunzioneAccessoRapido", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@ID_FunzioneAccessoRapido", _ID_FunzioneAccessoRapido);
				}
				myParam.SqlDbType = SqlDbType.Int;

				cmd.Parameters.Add(myParam);

				if (!_Ordine.HasValue)
				{
					myParam = new SqlParameter("@Ordine", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Ordine", _Ordine);
				}
				myParam.SqlDbType = SqlDbType.Int;

				cmd.Parameters.Add(myParam);
			}

		    /// <summary>
		    /// Restituisce il command di insert di un FW_UtenteFunzioneAccessoRapido
		    /// </summary>
		    /// <returns>il command di insert popolato coi dati di FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetInsertCommand()
			{
				// Verifica runs first, so an over-long text throws before any command is built.
				Verifica();

				SqlCommand myCommand = new SqlCommand();
				AddParameters(myCommand);

				myCommand.CommandText = "INSERT INTO FW_UtenteFunzioneAccessoRapido(CodiceDitta, Login, ID_FunzioneAccessoRapido, Ordine) VALUES (@CodiceDitta, @Login, @ID_FunzioneAccessoRapido, @Ordine)";

				return myCommand;
			}

		    /// <summary>
		    /// Inserisce il FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata
		    /// </summary>
		    /// <returns>Il numero di righe aggiornate</returns>
			public int Insert()
			{
				// Returns the count reported by TnetSql.ExecuteNonQuery. IsNew is left unchanged
				// here, so a repeated Save on the same new object issues another INSERT.
				return TnetSql.ExecuteNonQuery(GetInsertCommand());
			}
			#endregion

		#region UPDATE

		    /// <summary>
		    /// Restituisce il command di update di un FW_UtenteFunzioneAccessoRapido
		    /// </summary>
		    /// <returns>il command di update popolato coi dati di FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetUpdateCommand()
			{
				Verifica();

				SqlCommand myCommand = new SqlCommand();
				AddParameters(myCommand);

				// Only Ordine is written; the three key fields select the row. If any key was
				// changed after loading, the UPDATE hits a different row or none. A null key is
				// sent as NULL and matches nothing under the default ANSI_NULLS setting.
				myCommand.CommandText = "UPDATE FW_UtenteFunzioneAccessoRapido SET Ordine = @Ordine WHERE CodiceDitta = @CodiceDitta AND Login = @Login AND ID_FunzioneAccessoRapido = @ID_FunzioneAccessoRapido";

				return myCommand;
			}

		    /// <summary>
		    /// Aggiorna il FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata
		    /// </summary>
		    /// <returns>Il numero di righe aggiornate</returns>
			public int Update()
			{
				return TnetSql.ExecuteNonQuery(GetUpdateCommand());
			}
			#endregion

		#region DELETE
		
		    /// <summary>
		    /// Restituisce il command di delete di un FW_UtenteFunzioneAccessoRapido
		    /// </summary>
		    /// <returns>il command di delete popolato coi dati di FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata</returns>
			public SqlCommand GetDeleteCommand()
			{
				// Builds the same three key parameters as AddParameters, but without Ordine and
				// without calling Verifica.
				SqlCommand myCommand = new SqlCommand();

				SqlParameter myParam;

				if (_CodiceDitta == null)
				{
					myParam = new SqlParameter("@CodiceDitta", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@CodiceDitta", _CodiceDitta);
				}
				myParam.SqlDbType = SqlDbType.NVarChar;

                myCommand.Parameters.Add(myParam);

				if (_Login == null)
				{
					myParam = new SqlParameter("@Login", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@Login", _Login);
				}
				myParam.SqlDbType = SqlDbType.NVarChar;

                myCommand.Parameters.Add(myParam);

				if (!_ID_FunzioneAccessoRapido.HasValue)
				{
					myParam = new SqlParameter("@ID_FunzioneAccessoRapido", DBNull.Value);
				}
				else
				{
					myParam = new SqlParameter("@ID_FunzioneAccessoRapido", _ID_FunzioneAccessoRapido);
				}
				myParam.SqlDbType = SqlDbType.Int;

                myCommand.Parameters.Add(myParam);

				// A null key field is sent as NULL, and NULL = NULL is not true under the default
				// ANSI_NULLS setting, so such an entity deletes no row.
				myCommand.CommandText = "DELETE FW_UtenteFunzioneAccessoRapido WHERE CodiceDitta = @CodiceDitta AND Login = @Login AND ID_FunzioneAccessoRapido = @ID_FunzioneAccessoRapido";

				return myCommand;

			}

		    /// <summary>
		    /// Cancella il FW_UtenteFunzioneAccessoRapido su cui la funzione e' stata chiamata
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
					// IsNew picks INSERT for objects built in code and UPDATE for those read by
					// GetByReaderRow. The row count returned by either call is discarded.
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
					// Returns the command Save would run, without executing it. The command has no
					// connection, so the caller must attach one before running it.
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


				// Null and empty values skip the check. Otherwise CodiceDitta may hold at most 15
				// characters and Login at most 50, the same limits GetLength returns. The two
				// integer fields are not checked.
				if (! string.IsNullOrEmpty(_CodiceDitta))
				{
					if (_CodiceDitta.Length > 15)
					{
						throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
					}
				}


				if (! string.IsNullOrEmpty(_Login))
				{
					if (_Login.Length > 50)
					{
						throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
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

				// Exact, case-sensitive name match. Any other name, including the integer columns,
				// gives -1.
				if (campo == "CodiceDitta")
				{
					return 15;
				}

				if (campo == "Login")
				{
					return 50;
				}

				return -1;
            }
			#endregion
#region FunzioniPersonalizzate

		/// <summary>
		/// Works like GetByPk, but when no row matches all three values it repeats the lookup with
		/// only Login and ID_FunzioneAccessoRapido, accepting any company code. If several company
		/// codes have that pair, the result is whichever row GetCollection lists first.
		/// </summary>
		public static FW_UtenteFunzioneAccessoRapido GetByPk_All(object par_CodiceDitta, object par_Login,  object par_ID_FunzioneAccessoRapido)
		{
			FW_UtenteFunzioneAccessoRapido_Query myQuery = new FW_UtenteFunzioneAccessoRapido_Query();


			myQuery.AddWhereUguale("CodiceDitta", par_CodiceDitta);


			myQuery.AddWhereUguale("Login", par_Login);



			myQuery.AddWhereUguale("ID_FunzioneAccessoRapido", par_ID_FunzioneAccessoRapido);


			FW_UtenteFunzioneAccessoRapido_Collection myCollection = myQuery.GetCollection();

			if (myCollection.Count > 0)
			{
				return myCollection[0];
			}
			else
			{



			    // A fresh query object starts without the CodiceDitta condition added above.
			    myQuery = new FW_UtenteFunzioneAccessoRapido_Query();

			    myQuery.AddWhereUguale("Login", par_Login);



			    myQuery.AddWhereUguale("ID_FunzioneAccessoRapido", par_ID_FunzioneAccessoRapido);


			    myCollection = myQuery.GetCollection();

			    if (myCollection.Count > 0)
			    {
			        return myCollection[0];
			    }
			    else
			    {

			        return null;
                }
			}
		}


        /// <summary>
        /// Lists every row of FW_FunzioniAccessoRapido. isSelezionato is 'True' when the given
        /// company and login have a matching FW_UtenteFunzioneAccessoRapido row, and 'False'
        /// otherwise. Descrizione takes the message text in language par_CodLingua, else the base
        /// message text, else TestoAccessoRapido. The user conditions sit in the ON clause of a
        /// LEFT OUTER JOIN, so functions without a user row still appear, with the user columns
        /// NULL.
        /// </summary>
        public static DataTable GetFunzioniAcccessoRapidoByUtenteAndDitta(int par_CodLingua,string par_CodiceDitta, string par_Login)
        {
            DataTable dt = new DataTable();
        string mySqlComand = "  select CASE WHEN login IS NULL THEN 'False' ELSE 'True' END  as isSelezionato ,";
            mySqlComand += "        FW_FunzioniAccessoRapido.ID_FunzioneAccessoRapido as ID_Funz,";
            mySqlComand += "        isnull(isnull([FW_MessaggiLing].testo, [FW_Messaggi].testo),[FW_FunzioniAccessoRapido].TestoAccessoRapido) as Descrizione, ";
            mySqlComand += "        FW_UtenteFunzioneAccessoRapido.*";

            mySqlComand += "        from [dbo].[FW_FunzioniAccessoRapido] ";
            mySqlComand += "        left outer join [FW_Messaggi] on[FW_FunzioniAccessoRapido].IdMessaggio=[FW_Messaggi].IdMessaggio";
            // par_CodLingua is an int, so its text is a plain number and is pasted without quotes.
            mySqlComand +="        left outer join [FW_MessaggiLing] on[FW_Messaggi].IdMessaggio= FW_MessaggiLing.IdMessaggio and FW_MessaggiLing.[CodLingua]=" +par_CodLingua.ToString(); 

            mySqlComand += "         left outer join [FW_UtenteFunzioneAccessoRapido] on[FW_UtenteFunzioneAccessoRapido].ID_FunzioneAccessoRapido=[FW_FunzioniAccessoRapido].ID_FunzioneAccessoRapido ";
            // The company code and login go in as quoted literals, with their single quotes
            // doubled by EscapeSql.
            mySqlComand += "                         and [FW_UtenteFunzioneAccessoRapido].CodiceDitta='" + EscapeSql(par_CodiceDitta) + "' and[Login]='" + EscapeSql(par_Login) + "'";

            return TnetSql.ExecuteReader(mySqlComand);
        }

        /// <summary>
        /// Builds the same function list as GetFunzioniAcccessoRapidoByUtenteAndDitta but matches
        /// on login only, and a first query decides what isSelezionato means. If the login has any
        /// saved row, a function is selected when a row for that login exists. If the login has
        /// none, a function is selected unless VisualizzaDefault differs from 'S'. For example, a
        /// login with no saved rows and a function whose VisualizzaDefault is 'S' yields 'True' for
        /// that function.
        /// </summary>
        public static DataTable GetFunzioniAcccessoRapidoByUtente(int par_CodLingua,string par_Login)
        {

            string mySqlComand = "";
            DataTable dt = new DataTable();
            // This probe only decides the branch below by whether it returns rows; its table is
            // then replaced by the final result.
            mySqlComand = "select    *from[FW_UtenteFunzioneAccessoRapido]         where[Login]='" + EscapeSql(par_Login) + "'";
            dt = TnetSql.ExecuteReader(mySqlComand);
            if (dt != null && dt.Rows.Count > 0)
            {
                mySqlComand = "  select CASE WHEN login IS NULL THEN 'False' ELSE 'True' END  as isSelezionato ,";
                mySqlComand += "        FW_FunzioniAccessoRapido.ID_FunzioneAccessoRapido as ID_Funz,";
                mySqlComand += "        isnull(isnull([FW_MessaggiLing].testo, [FW_Messaggi].testo),[FW_FunzioniAccessoRapido].TestoAccessoRapido) as Descrizione, ";
                mySqlComand += "        FW_UtenteFunzioneAccessoRapido.*";

                mySqlComand += "        from [dbo].[FW_FunzioniAccessoRapido] ";
                mySqlComand += "        left outer join [FW_Messaggi] on[FW_FunzioniAccessoRapido].IdMessaggio=[FW_Messaggi].IdMessaggio";
                mySqlComand += "        left outer join [FW_MessaggiLing] on[FW_Messaggi].IdMessaggio= FW_MessaggiLing.IdMessaggio and FW_MessaggiLing.[CodLingua]=" + par_CodLingua.ToString();

                mySqlComand += "         left outer join [FW_UtenteFunzioneAccessoRapido] on[FW_UtenteFunzioneAccessoRapido].ID_FunzioneAccessoRapido=[FW_FunzioniAccessoRapido].ID_FunzioneAccessoRapido ";
                // There is no company code condition here, so a function saved for this login
                // under two company codes joins twice and appears twice.
                mySqlComand += "                          and[Login]='" + EscapeSql(par_Login) + "'";
            }
            else {
                // <> 'S' is false for 'S' and unknown for NULL, so both 'S' and a NULL
                // VisualizzaDefault fall to ELSE and give 'True'.
                mySqlComand = "  select CASE WHEN FW_FunzioniAccessoRapido.VisualizzaDefault <> 'S'  THEN 'False' ELSE 'True' END  as isSelezionato ,";
                mySqlComand += "        FW_FunzioniAccessoRapido.ID_FunzioneAccessoRapido as ID_Funz,";
                mySqlComand += "        isnull(isnull([FW_MessaggiLing].testo, [FW_Messaggi].testo),[FW_FunzioniAccessoRapido].TestoAccessoRapido) as Descrizione, ";
                mySqlComand += "        FW_UtenteFunzioneAccessoRapido.*";

                mySqlComand += "        from [dbo].[FW_FunzioniAccessoRapido] ";
                mySqlComand += "        left outer join [FW_Messaggi] on[FW_FunzioniAccessoRapido].IdMessaggio=[FW_Messaggi].IdMessaggio";
                mySqlComand += "        left outer join [FW_MessaggiLing] on[FW_Messaggi].IdMessaggio= FW_MessaggiLing.IdMessaggio and FW_MessaggiLing.[CodLingua]=" + par_CodLingua.ToString();

                mySqlComand += "         left outer join [FW_UtenteFunzioneAccessoRapido] on[FW_UtenteFunzioneAccessoRapido].ID_FunzioneAccessoRapido=[FW_FunzioniAccessoRapido].ID_FunzioneAccessoRapido ";
                mySqlComand += "                          and[Login]='" + EscapeSql(par_Login) + "'";
            }
            dt = TnetSql.ExecuteReader(mySqlComand);
            return dt;
        }


        /// <summary>
        /// Deletes every row for the login under all company codes and returns the affected row
        /// count. A null login is sent as NULL and deletes nothing under the default ANSI_NULLS
        /// setting.
        /// </summary>
        public static int DeleteAll(object _parLogin)
        {
            SqlCommand myCommand = new SqlCommand();

            SqlParameter myParam;

         
            if (_parLogin == null)
            {
                myParam = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                myParam = new SqlParameter("@Login", _parLogin);
            }
            myParam.SqlDbType = SqlDbType.NVarChar;

            myCommand.Parameters.Add(myParam);


            myCommand.CommandText = "DELETE FW_UtenteFunzioneAccessoRapido WHERE  Login = @Login";

            return TnetSql.ExecuteNonQuery(myCommand);

        }

        /// <summary>
        /// Same as DeleteAll, but limited to one company code, so rows for the login under other
        /// codes remain.
        /// </summary>
        public static int DeleteAllByDitta(object _parCodiceDitta, object _parLogin)
        {
            SqlCommand myCommand = new SqlCommand();

            SqlParameter myParam;


            if (_parCodiceDitta == null)
            {
                myParam = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                myParam = new SqlParameter("@CodiceDitta", _parCodiceDitta);
            }
            myParam.SqlDbType = SqlDbType.NVarChar;

            myCommand.Parameters.Add(myParam);


            if (_parLogin == null)
            {
                myParam = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                myParam = new SqlParameter("@Login", _parLogin);
            }
            myParam.SqlDbType = SqlDbType.NVarChar;

            myCommand.Parameters.Add(myParam);

            myCommand.CommandText = "DELETE FW_UtenteFunzioneAccessoRapido WHERE CodiceDitta = @CodiceDitta AND Login = @Login";

            return TnetSql.ExecuteNonQuery(myCommand);

        }
#endregion
		#region GestioneRecord
		/// <summary>
		/// Column name constants matching the names used in GetByReaderRow and in the SQL text,
		/// usable in place of literal strings.
		/// </summary>
		public struct Columns
		{
		
			public const string CodiceDitta = "CodiceDitta";
		
			public const string Login = "Login";
		
			public const string ID_FunzioneAccessoRapido = "ID_FunzioneAccessoRapido";
		
			public const string Ordine = "Ordine";
		}
		#endregion

    }
}
