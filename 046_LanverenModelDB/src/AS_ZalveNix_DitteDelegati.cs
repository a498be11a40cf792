using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;



namespace Lanveren.Model.DB
{
	/// <summary>
	///Class AS_ZalveNix_DitteDelegati.
	/// </summary>
	public class AS_ZalveNix_DitteDelegati : EntityGeneric
	{
		private string _CodiceAnagrafeDittaImprInf;
		private Nullable<int> _IdDelegato;
		private Nullable<DateTime> _DtInizioValDelegato;
		private Nullable<DateTime> _DtFineValDelegato;
		// Flag
		private bool _IsNew;

		/// <summary>
		/// Get and Set for FIELD: CodiceAnagrafeDittaImprInf, LUNGHEZZA MASSIMA PER FIELD: 20.
		/// </summary>
		public string CodiceAnagrafeDittaImprInf {
			get { return this._CodiceAnagrafeDittaImprInf; }
			set { this._CodiceAnagrafeDittaImprInf = value; }
		}
		/// <summary>
		/// Get and Set for FIELD: IdDelegato.
		/// </summary>
		public Nullable<int> IdDelegato {
			get { return this._IdDelegato; }
			set { this._IdDelegato = value; }
		}
		/// <summary>
		/// Get and Set for FIELD: DtInizioValDelegato.
		/// </summary>
		public Nullable<DateTime> DtInizioValDelegato {
			get { return this._DtInizioValDelegato; }
			set { this._DtInizioValDelegato = value; }
		}
		/// <summary>
		/// Get and Set for FIELDFIX: DtInizioValDelegato_Str.
		/// </summary>
		public string DtInizioValDelegato_Str {
			get { return TnetConvert.ToDataString(this._DtInizioValDelegato); }
			// An unparsable or empty string stores null here, as ToDatetimeOrNull's name says; it
			// does not throw.
			set { this._DtInizioValDelegato = TnetConvert.ToDatetimeOrNull(value); }
		}
		/// <summary>
		/// Get and Set for FIELD: DtFineValDelegato.
		/// </summary>
		public Nullable<DateTime> DtFineValDelegato {
			get { return this._DtFineValDelegato; }
			set { this._DtFineValDelegato = value; }
		}
		/// <summary>
		/// Get and Set for FIELDFIX: DtFineValDelegato_Str.
		/// </summary>
		public string DtFineValDelegato_Str {
			get { return TnetConvert.ToDataString(this._DtFineValDelegato); }
			// Setting this string replaces DtFineValDelegato, so it and DtFineValDelegato share
			// one backing field.
			set { this._DtFineValDelegato = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Get Not nullable per il campo: IdDelegato.
		/// </summary>
		public Int32 NN_IdDelegato {
			get {
				try {
					// Convert.ToInt32 of a null Nullable<int> returns 0, so an unset IdDelegato
					// reads as 0 and cannot be told apart from a real id of 0.
					return Convert.ToInt32(this._IdDelegato);
				} catch {
					return 0;
				}
			} 
		}
		/// <summary>
		/// Get Not nullable per il campo: DtInizioValDelegato.
		/// </summary>
		public System.DateTime NN_DtInizioValDelegato {
			get {
				try {
					// A null value falls back to the 1900-01-01 sentinel, whether through Convert
					// or through the catch.
					return Convert.ToDateTime(this._DtInizioValDelegato);
				} catch {
					// 1900-01-01 is the sentinel callers receive for an unset start date.
					return new DateTime(1900, 1, 1);
				}
			} 
		}
		/// <summary>
		/// Get Not nullable per il campo: DtFineValDelegato.
		/// </summary>
		public System.DateTime NN_DtFineValDelegato {
			get {
				try {
					return Convert.ToDateTime(this._DtFineValDelegato);
				} catch {
					// An unset end date also reads as 1900-01-01, so a comparison with this value
					// must treat it as missing, not as an expiry in the past.
					return new DateTime(1900, 1, 1);
				}
			} 
		}
		
		/// <summary>
		/// Get and Set FLAG.<br />
		/// True se l´entità è nuova, false se l´entità esiste già sul database.
		/// </summary>		
		public bool IsNew {
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}
				
		/// <summary>
		/// Costruttore Base di <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		public AS_ZalveNix_DitteDelegati()
		{
			// New instances default to INSERT on Save, and every read path sets this flag to
			// false.
			this._IsNew = true;
		}
		
		/// <summary>
		/// Restituisce un <see cref="List"></see> di tipo <see cref="AS_ZalveNix_DitteDelegati"></see> passando una stringa SQL.
		/// Il parametro passato deve ritornare una select su tutti i campi della tabella AS_ZalveNix_DitteDelegati:
		/// <code>
		/// SELECT * FROM TABLENAME
		/// WHERE WHERE (COLUMN_1 = VALUE_1) [AND (COLUMN_n = VALUE_n)]
		/// </code>
		/// </summary>
		/// <param name="sql">Stringa SQL</param>
		/// <returns>Lista con oggetti serializzati</returns>
		public static List<AS_ZalveNix_DitteDelegati> GetBySerialization(string sql)
		{
			 SqlCommand cmd = new SqlCommand(sql);
       		 return GetBySerialization(cmd);
		}
		
		/// <summary>
		/// Restituisce un <see cref="List"></see> di tipo <see cref="AS_ZalveNix_DitteDelegati"></see> passando un oggetto di tipo System.Data.SqlClient.SqlCommand.
		/// </summary>
		/// <param name="cmd">Oggetto di tipo System.Data.SqlClient.SqlCommand contenente la query.</param>
		/// <returns>Lista con oggetti serializzati</returns>
		/// <example>
		/// <code>
		/// SqlCommand cmd = new SqlCommand();
		/// cmd.CommandText = "SELECT * FROM AS_ZalveNix_DitteDelegati WHERE (COLUMN_1 = @VALUE_1) [AND (COLUMN_n = @VALUE_n)]";
		/// cmd.Parameters.Add(new SqlParameter("@VALUE_1", value1));
		/// cmd.Parameters.Add(new SqlParameter("@VALUE_n", value_n));
		/// </code>
		/// </example>
		public static List<AS_ZalveNix_DitteDelegati> GetBySerialization(SqlCommand cmd)
		{
		    // The caller's SELECT is embedded as a subquery with FOR XML RAW, ELEMENTS, so the
		    // query must not already contain FOR XML or a trailing ORDER BY without TOP. ISNULL
		    // turns an empty result into '', which yields an empty array element.
		    cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_DitteDelegati>' " +
                "+ ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_DitteDelegati'), ELEMENTS), '') " +
                "+ '</ArrayOfAS_ZalveNix_DitteDelegati>' array";
		    // The whole result comes back as one scalar string, so a very large result set is
		    // built as a single value in memory.
		    string queryResult = Convert.ToString(TnetSql.ExecuteScalar(cmd));
			
			// The XML element names must match the serializer's names for
			// List<AS_ZalveNix_DitteDelegati>, which is why the root is
			// ArrayOfAS_ZalveNix_DitteDelegati and each row is AS_ZalveNix_DitteDelegati.
			List<AS_ZalveNix_DitteDelegati> list = (List<AS_ZalveNix_DitteDelegati>) TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_DitteDelegati>), queryResult);
			
			// The serializer calls the constructor, which sets IsNew to true, so each loaded item
			// is reset here so that Save issues an UPDATE.
			list.ForEach(delegate(AS_ZalveNix_DitteDelegati el) { el.IsNew = false; });
			
			return list;
		}
		
		/// <summary>
		/// Restituisce un <see cref="List"></see> di tipo <see cref="AS_ZalveNix_DitteDelegati"></see> passando una stringa SQL.
		/// Il parametro passato deve ritornare una select su tutti i campi della tabella AS_ZalveNix_DitteDelegati:
		/// <code>
		/// SELECT * FROM TABLENAME
		/// WHERE WHERE (COLUMN_1 = VALUE_1) [AND (COLUMN_n = VALUE_n)]
		/// </code>
		/// </summary>
		/// <param name="sql">Stringa SQL</param>
		/// <returns>Lista con oggetti serializzati</returns>
		public static List<AS_ZalveNix_DitteDelegati> GetBySerializationNoTimeout(string sql)
		{
			 SqlCommand cmd = new SqlCommand(sql);
       		 return GetBySerializationNoTimeout(cmd);
		}
		
		/// <summary>
		/// Restituisce un <see cref="List"></see> di tipo <see cref="AS_ZalveNix_DitteDelegati"></see> passando un oggetto di tipo System.Data.SqlClient.SqlCommand.
		/// </summary>
		/// <param name="cmd">Oggetto di tipo System.Data.SqlClient.SqlCommand contenente la query.</param>
		/// <returns>Lista con oggetti serializzati</returns>
		/// <example>
		/// <code>
		/// SqlCommand cmd = new SqlCommand();
		/// cmd.CommandText = "SELECT * FROM AS_ZalveNix_DitteDelegati WHERE (COLUMN_1 = @VALUE_1) [AND (COLUMN_n = @VALUE_n)]";
		/// cmd.Parameters.Add(new SqlParameter("@VALUE_1", value1));
		/// cmd.Parameters.Add(new SqlParameter("@VALUE_n", value_n));
		/// </code>
		/// </example>
		public static List<AS_ZalveNix_DitteDelegati> GetBySerializationNoTimeout(SqlCommand cmd)
		{
		    // This wraps the query the same way as GetBySerialization; only the execute call
		    // differs.
		    cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_DitteDelegati>' " +
                "+ ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_DitteDelegati'), ELEMENTS), '') " +
                "+ '</ArrayOfAS_ZalveNix_DitteDelegati>' array";
		    string queryResult = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			
			List<AS_ZalveNix_DitteDelegati> list = (List<AS_ZalveNix_DitteDelegati>) TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_DitteDelegati>), queryResult);
			
			list.ForEach(delegate(AS_ZalveNix_DitteDelegati el) { el.IsNew = false; });
			
			return list;
		}

		/// <summary>
		/// Restituisce un oggetto di tipo <see cref="AS_ZalveNix_DitteDelegati"></see> da una riga di <see cref="SqlDataReader"></see>.
		/// </summary>
		/// <param name="rd">Riga del datareader da convertire.</param>
		/// <returns>Oggetto <see cref="AS_ZalveNix_DitteDelegati"></see>.</returns>
		private static AS_ZalveNix_DitteDelegati GetByReaderRow(SqlDataReader rd)
		{
			AS_ZalveNix_DitteDelegati tbl = new AS_ZalveNix_DitteDelegati();
			
			
			// A DBNull column leaves the field at its default null, so null in the database stays
			// null in the entity.
			if (!(rd["CodiceAnagrafeDittaImprInf"] == DBNull.Value))
                tbl.CodiceAnagrafeDittaImprInf = Convert.ToString(rd["CodiceAnagrafeDittaImprInf"]);
            if (!(rd["IdDelegato"] == DBNull.Value))
                tbl.IdDelegato = Convert.ToInt32(rd["IdDelegato"]);
            if (!(rd["DtInizioValDelegato"] == DBNull.Value))
                tbl.DtInizioValDelegato = Convert.ToDateTime(rd["DtInizioValDelegato"]);
            if (!(rd["DtFineValDelegato"] == DBNull.Value))
                tbl.DtFineValDelegato = Convert.ToDateTime(rd["DtFineValDelegato"]);
			
			
			// Rows read from the database are marked existing, so Save updates instead of
			// inserting a duplicate.
			tbl.IsNew = false;
			
			return tbl;
		}
		/// <summary>
		/// Restituisce tutti i valori dalla tabella <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.
		/// </summary>
		/// <returns>Lista tipizzata di valori.</returns>
		public static AS_ZalveNix_DitteDelegati_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_DitteDelegati "));
		}
		/// <summary>
		/// Restituisce tutti i valori dalla tabella <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.
		/// </summary>
		/// <param name="ColsOrder">Stringa di ordinamento.</param>
		/// <returns>Lista tipizzata di valori.</returns>
		public static AS_ZalveNix_DitteDelegati_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is spliced into the SQL text, so it goes through CheckColsOrder first. A
			// null or empty value passes the check and leaves a bare ORDER BY, which SQL Server
			// rejects.
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_DitteDelegati " + "ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}
		/// <summary>
		/// Restituisce tutti i valori dalla tabella <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.
		/// </summary>
		/// <returns>Tabella con tutti i valori.</returns>
		public static DataTable GetAllDatatable()
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_DitteDelegati");
		}
		/// <summary>
		/// Restituisce tutti i valori dalla tabella <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.
		/// </summary>
		/// <param name="ColsOrder">Stringa di ordinamento.</param>
		/// <returns>Tabella con tutti i valori.</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_DitteDelegati " + "ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Verifica che la stringa di ordinamento contenga solo nomi di colonna, eventualmente seguiti da ASC o DESC.
		/// </summary>
		/// <param name="ColsOrder">Stringa di ordinamento.</param>
		/// <returns>La stringa di ordinamento verificata.</returns>
		private static string CheckColsOrder(string ColsOrder)
		{
			// Only comma-separated identifiers, optionally dotted or bracketed, each with an
			// optional ASC or DESC, are accepted. For example "IdDelegato DESC,
			// [DtInizioValDelegato]" passes, while "IdDelegato; DROP" throws.
			if (!string.IsNullOrEmpty(ColsOrder) &&
				!Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Stringa di ordinamento non valida.", "ColsOrder");
			}
			return ColsOrder;
		}
	
		/// <summary>
		/// Restituisce un list di elementi Collection per istanza come risultato di una query sciclando il SqlDataReader.
		/// </summary>
		/// <param name="cmd"><see cref="SqlCommand" /> eseguita sul DB.</param>		
		/// <returns>Oggetto <see cref="AS_ZalveNix_DitteDelegati_Collection"></see>.</returns>		
		public static AS_ZalveNix_DitteDelegati_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_ZalveNix_DitteDelegati_Collection coll = new AS_ZalveNix_DitteDelegati_Collection();
			
			using (SqlConnection conn = new SqlConnection(TnetSql.ConnectionString))
			{
				SqlDataReader rd = null;
				// The command passed in is bound to this new connection, so any connection it
				// already had is replaced.
				cmd.Connection = conn;

				conn.Open();
				try
				{
					//il primo popolamento della collection ci prende anche il totale delle righe disponibili su query
					bool first = true;
					rd = cmd.ExecuteReader();
					while (rd.Read())
					{
						if (first) {
							first = false;
							try {
                            	// Only paged queries return totaleRigheQuery. When the column is
                            	// absent, the cast throws and is swallowed, so the total stays 0.
                            	coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                            } catch {
                            
                            }
						}
                        coll.Add(GetByReaderRow(rd));
                    }
                    
                    return coll;
				}
				catch(SqlException SQLexc) 
				{
					// The SqlException is kept as the inner exception, but callers catching
					// SqlException will not catch this outer Exception.
					throw new Exception(SQLexc.Message, SQLexc);
			    }
				catch(Exception exc)      
				{
					throw new Exception(exc.Message, exc); 
				}
				finally
				{
					if (rd != null && !rd.IsClosed) { 
						rd.Close();
					}
					// The using block would also dispose the connection; the explicit Close and
					// Dispose run again harmlessly.
					conn.Close();
					conn.Dispose();
				}
			}
		}	
		/// <summary>
		/// Restituisce un <see cref="AS_ZalveNix_DitteDelegati"></see> come risultato della ricerca su Primari Keys.
		/// </summary>
		
		/// <returns>Singolo valore di <see cref="AS_ZalveNix_DitteDelegati"></see> se approssimando il risultato si ottiene
		/// un solo risultato.
		/// Null nel caso di nessun risultato o di più di un risultato.
		/// </returns>
		/// <remarks>Nota: l´oggetto, passando come parametri i suoi valori di Primary Keys, nel caso in cui
		///  sia presente nel database viene esteso con i valori del database e gli viene assegnato il 
		/// Flag di oggetto esistente, in pratica:/// 		
		/// Da <see cref="AS_ZalveNix_DitteDelegati" /> culled from database.<IsNew> = True
		/// 
		/// A <see cref="AS_ZalveNix_DitteDelegati" /> culled from database.<IsNew> = False
		/// 
		/// Cosi facendo si ha la certezza di non avere problemi quando si effetua la SAVE, questo perchè il metodo utilizzato per il
		/// salvataggio effetua una query sul be.
		/// </remarks>
		public static AS_ZalveNix_DitteDelegati GetByPk(object par_CodiceAnagrafeDittaImprInf, object par_IdDelegato)
		{
			// This filters on both key columns. When more than one row matches, the first is
			// returned.
			AS_ZalveNix_DitteDelegati_Query qry = new AS_ZalveNix_DitteDelegati_Query();			

			qry.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceAnagrafeDittaImprInf);
			qry.AddWhereUguale("IdDelegato", par_IdDelegato);

			AS_ZalveNix_DitteDelegati_Collection coll = qry.GetCollection();
			// The null result here is for no match; matching rows yield coll[0].
			if (coll.Count > 0) return coll[0]; else return null;
		}
		
		/// <summary>
		/// Aggiunge i campi di <see cref="AS_ZalveNix_DitteDelegati"></see> a <see cref="SqlCommand.Parameters"></see>.
		/// </summary>
		/// <param name="cmd"><see cref="SqlCommand" /> da riempire con i valori.</param>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter CodiceAnagrafeDittaImprInfParam;
			// A null string is sent as DBNull because SqlParameter does not accept a C# null as a
			// value.
			if (this._CodiceAnagrafeDittaImprInf == null)
			{
				CodiceAnagrafeDittaImprInfParam = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			}
			else
			{
				CodiceAnagrafeDittaImprInfParam = new SqlParameter("@CodiceAnagrafeDittaImprInf", this._CodiceAnagrafeDittaImprInf);
			}
			// The type is fixed explicitly because a DBNull value gives no type to infer, and
			// NVarChar matches the query's mapping for this column.
			CodiceAnagrafeDittaImprInfParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(CodiceAnagrafeDittaImprInfParam); 
			SqlParameter IdDelegatoParam;
			if (!this._IdDelegato.HasValue)
			{
				IdDelegatoParam = new SqlParameter("@IdDelegato", DBNull.Value);
			}
			else
			{
				IdDelegatoParam = new SqlParameter("@IdDelegato", this._IdDelegato);
			}
			IdDelegatoParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(IdDelegatoParam); 
			SqlParameter DtInizioValDelegatoParam;
			if (!this._DtInizioValDelegato.HasValue)
			{
				DtInizioValDelegatoParam = new SqlParameter("@DtInizioValDelegato", DBNull.Value);
			}
			else
			{
				DtInizioValDelegatoParam = new SqlParameter("@DtInizioValDelegato", this._DtInizioValDelegato);
			}
			DtInizioValDelegatoParam.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(DtInizioValDelegatoParam); 
			SqlParameter DtFineValDelegatoParam;
			if (!this._DtFineValDelegato.HasValue)
			{
				DtFineValDelegatoParam = new SqlParameter("@DtFineValDelegato", DBNull.Value);
			}
			else
			{
				DtFineValDelegatoParam = new SqlParameter("@DtFineValDelegato", this._DtFineValDelegato);
			}
			DtFineValDelegatoParam.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(DtFineValDelegatoParam); 
		}

		///<summary>
		/// Restituisce un <see cref="SqlCommand"></see> per SAVE con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns><see cref="SqlCommand"></see> per INSERT con valori da <see cref="AS_ZalveNix_DitteDelegati"></see>.</returns>
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before the command is built, so an overlong code throws before
			// anything reaches the database.
			Verifica ();
			SqlCommand cmd = new SqlCommand();
			// The parameters cover all four columns, so every one is written, including null
			// dates.
			this.AddParameters(cmd);

			cmd.CommandText = "INSERT INTO AS_ZalveNix_DitteDelegati(" 
                + "CodiceAnagrafeDittaImprInf" + ", "
                + "IdDelegato" + ", "
                + "DtInizioValDelegato" + ", "
                + "DtFineValDelegato"
                + ") VALUES (" 
                + "@CodiceAnagrafeDittaImprInf" + ", "
                + "@IdDelegato" + ", "
                + "@DtInizioValDelegato" + ", "
                + "@DtFineValDelegato"
                + ")";
			return cmd;
		}

		///<summary>
		/// Esegue INSERT con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns>Numero di record inseriti (1 se esegue l’inserimento).</returns>
		public int Insert()
		{
			int result = TnetSql.ExecuteNonQuery(this.GetInsertCommand());
            return result;
		}

		///<summary>
		/// Restituisce un <see cref="SqlCommand"></see> per update con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns><see cref="SqlCommand"></see> per update compilata con i valori da <see cref="AS_ZalveNix_DitteDelegati"></see>.</returns>
		public SqlCommand GetUpdateCommand()
		{
			Verifica ();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);

			// Only the dates are updated. The two key columns identify the row and cannot be
			// changed through Update.
			cmd.CommandText = "UPDATE AS_ZalveNix_DitteDelegati SET " 
                + "DtInizioValDelegato = @DtInizioValDelegato" + ","
                + "DtFineValDelegato = @DtFineValDelegato"
                + " WHERE " 
                + "CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf" + " AND "
                + "IdDelegato = @IdDelegato";

			return cmd;
		}

		///<summary>
		/// Esegue UPDATE con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns>Numero di righe aggiornate sul database.</returns>
		public int Update()
		{
			// A result of 0 means no row had this key, for example when IsNew was false but the
			// row was never inserted.
			int result = TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
            return result;
		}
		
		///<summary>
		/// Restituisce un <see cref="SqlCommand"></see> per DELETE con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns><see cref="SqlCommand"></see> per DELETE compilata con i valori da <see cref="AS_ZalveNix_DitteDelegati"></see>.</returns>
		public SqlCommand GetDeleteCommand()
		{
			// Only the key parameters are added, so the delete needs no date values and skips
			// Verifica.
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter CodiceAnagrafeDittaImprInfParam;
			if (this._CodiceAnagrafeDittaImprInf == null)
			{
				CodiceAnagrafeDittaImprInfParam = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			}
			else
			{
				CodiceAnagrafeDittaImprInfParam = new SqlParameter("@CodiceAnagrafeDittaImprInf", this._CodiceAnagrafeDittaImprInf);
			}
			CodiceAnagrafeDittaImprInfParam.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(CodiceAnagrafeDittaImprInfParam);
			SqlParameter IdDelegatoParam;
			if (!this._IdDelegato.HasValue)
			{
				IdDelegatoParam = new SqlParameter("@IdDelegato", DBNull.Value);
			}
			else
			{
				IdDelegatoParam = new SqlParameter("@IdDelegato", this._IdDelegato);
			}
			IdDelegatoParam.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(IdDelegatoParam);

			// When either key is null, the equality with NULL matches no row, and the delete
			// returns 0.
			cmd.CommandText = "DELETE AS_ZalveNix_DitteDelegati WHERE " +
			"CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf" + " AND "+
			"IdDelegato = @IdDelegato";

			return cmd;
		}
		
		///<summary>
		/// Esegue DELETE con valori nella tabella <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// </summary>
		/// <returns>Numero di righe rimosse sul database, (0 in caso di problemi/non trovato, >=1 in caso di comando eseguito).</returns>
		public int Delete()
		{
			int result = TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
            return result;
		}
		

		///<summary>
		/// Esegue in automatico l´istruzione di INSERT o UPDATE in base alla variabile di stato dell´entità _isNew.
		/// </summary>		
		public void Save()
		{
			// Save relies only on IsNew and does not check the database, so a stale flag causes a
			// duplicate-key insert or an update of 0 rows.
			if (this.IsNew)
				this.Insert();
			else			
				this.Update();
		}

		///<summary>
		/// Restituisce in automatico il <see cref="SqlCommand"></see> per INSERT o UPDATE in base alla variabile di stato dell´entità _isNew.
		/// </summary>
		/// <returns>Restituisce un <see cref="SqlCommand"></see> per INSERT o UPDATE in base alla variabile di stato dell´entità _isNew.</returns>		
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew)
				return this.GetInsertCommand();
			else			
				return this.GetUpdateCommand();
		}
		
		private void Verifica()
		{
			// The limit of 20 matches GetLength and the column documentation. Null and empty
			// values pass.
			if (!string.IsNullOrEmpty(this._CodiceAnagrafeDittaImprInf) && this._CodiceAnagrafeDittaImprInf.Length > 20)
				throw new Exception("Campo CodiceAnagrafeDittaImprInf: la lunghezza eccede i 20 caratteri consentiti");
		}
		
		/// <param name="campo">Nome del campo della classe di cui conoscere la lunghezza.</param>
		/// <returns>Lunghezza campo.</returns>
		public static int GetLength(string campo)
		{
			// Only CodiceAnagrafeDittaImprInf has a length limit here; every other name, including
			// unknown ones, returns -1.
			if (campo == "CodiceAnagrafeDittaImprInf")
				return 20;
            else
                return -1;
		}
		
		// GENERATO AUTOMATICAMENTE
        
        // GeneratedQueryFromFk/Pk
		/// <summary>
		/// <strong>Ricerca per chiave esterna:</strong> GetByIdDelegato.
		/// </summary>
		
		/// <returns>Istanza di AS_ZalveNix_DitteDelegati</returns>
		public static AS_ZalveNix_DitteDelegati_Collection GetByIdDelegato(object par_IdDelegato)
		{
            AS_ZalveNix_DitteDelegati_Query qry = new AS_ZalveNix_DitteDelegati_Query();			

			qry.AddWhereUguale("IdDelegato", par_IdDelegato);

			AS_ZalveNix_DitteDelegati_Collection coll = qry.GetCollection();
			// This returns null instead of an empty collection when nothing matches, so callers
			// must check for null before iterating.
			if (coll.Count > 0) return coll; else return null;
		}
		/// <summary>
		/// <strong>Ricerca per chiave esterna:</strong> GetByCodiceDittaAS.
		/// </summary>
		
		/// <returns>Istanza di AS_ZalveNix_DitteDelegati</returns>
		public static AS_ZalveNix_DitteDelegati_Collection GetByCodiceDittaAS(object par_CodiceDittaAS)
		{
            AS_ZalveNix_DitteDelegati_Query qry = new AS_ZalveNix_DitteDelegati_Query();			

			// The parameter name says CodiceDittaAS, but the filter is on
			// CodiceAnagrafeDittaImprInf.
			qry.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceDittaAS);

			AS_ZalveNix_DitteDelegati_Collection coll = qry.GetCollection();
			// As with GetByIdDelegato, no match yields null rather than an empty collection.
			if (coll.Count > 0) return coll; else return null;
		}
	
		/// <summary>
		/// Struct identificativo delle colonne della table <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// Utilizzare questa struttura come parametro dalla classe di tipo <see cref="EntityQuery"></see>
		///  per identificare i nomi delle colonne.
		/// </summary>
		public struct Columns
		{			
			/// <summary>
			/// Colonna CodiceAnagrafeDittaImprInf della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// Lunghezza massima consentita per il campo: 20
			/// </summary>
			public const string CodiceAnagrafeDittaImprInf = "CodiceAnagrafeDittaImprInf";
			/// <summary>
			/// Colonna IdDelegato della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// </summary>
			public const string IdDelegato = "IdDelegato";
			/// <summary>
			/// Colonna DtInizioValDelegato della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// </summary>
			public const string DtInizioValDelegato = "DtInizioValDelegato";
			/// <summary>
			/// Colonna DtFineValDelegato della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// </summary>
			public const string DtFineValDelegato = "DtFineValDelegato";
		}
		
		/// <summary>
		/// Struct identificativo delle colonne della table <see cref="AS_ZalveNix_DitteDelegati"></see>.
		/// Utilizzare questa struttura come parametro dalla classe di tipo <see cref="EntityQuery"></see>
		///  per identificare i nomi delle colonne.
		/// </summary>
		public struct ColumnsFix
		{
			/// <summary>
			/// Colonna DtInizioValDelegato della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// </summary>
			public const string DtInizioValDelegato_Str = "DtInizioValDelegato_Str";
			/// <summary>
			/// Colonna DtFineValDelegato della tabella <see cref="AS_ZalveNix_DitteDelegati"></see> (FIELD).<br />
			/// </summary>
			public const string DtFineValDelegato_Str = "DtFineValDelegato_Str";
		}		
	}
}
