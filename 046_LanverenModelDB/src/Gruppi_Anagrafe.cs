/*
 * Maps rows of the Gruppi_Anagrafe table to objects and builds the SQL commands that read, insert,
 * update and delete them. Reads either run a command through a reader loop that fills one fresh
 * object per row, or wrap a caller's query in FOR XML and deserialize the returned string into a
 * list. Every read path sets IsNew to false, and Save and GetSaveCommand rely on that flag to
 * choose UPDATE over INSERT. Writes go through Verifica for length checks and then AddParameters,
 * which binds all four fields. Comma-separated group codes become numbered parameters, and sort
 * strings are accepted only if they name a listed column.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Model.DB
{
	#region Gruppi_Anagrafe
	public class Gruppi_Anagrafe : EntityGeneric
	{
		#region Constructors
		/// <summary>
		/// A new object starts with IsNew true, an empty description, flag "N" and watermark false,
		/// so an insert writes these values unless the caller changes them.
		/// </summary>
		public Gruppi_Anagrafe()
		{
			_IsNew = true;
			_DescrizioneEstesa = "";
			_flagAmministratore = "N";
			_AbilitaWatermark = false;
		}
		#endregion

		#region Private Variables
		private string _CodGruppo;
		private string _DescrizioneEstesa;
		private string _flagAmministratore;
		private Nullable<bool> _AbilitaWatermark; //se true nel documentale abilita il wm
		/// <summary>
		/// Chooses between INSERT and UPDATE in Save and GetSaveCommand. It is true only for
		/// objects built here by the constructor and not yet marked by a reader.
		/// </summary>
		private bool _IsNew;
		#endregion

		#region Custom Methods

		/// <summary>
		/// Returns objects that carry only flagAmministratore, because the query selects just that
		/// column. With ordinary alphabetical collation, DESC puts any 'S' row ahead of 'N' rows,
		/// so the first item shows whether any listed group is an administrator group.
		/// </summary>
		public static Gruppi_Anagrafe_Collection GetBy_Gruppi(string strGruppi)
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText = "SELECT flagAmministratore FROM Gruppi_Anagrafe WHERE CodGruppo IN (" + AggiungiParametriGruppi(cmd, strGruppi) + ")ORDER BY flagAmministratore DESC ";
			return GetCollectionCustom(cmd);
		}

		private static string AggiungiParametriGruppi(SqlCommand cmd, string gruppi)
		{
			List<string> nomi = new List<string>();
			foreach (string parte in gruppi.Split(','))
			{
				string codice = parte.Trim();
				// Only the N prefix is removed here. The quote stays so the next check can unwrap
				// it.
				if (codice.StartsWith("N'", StringComparison.OrdinalIgnoreCase))
					codice = codice.Substring(1);
				// The length check stops a lone "'" from being treated as both an opening and a
				// closing quote.
				if (codice.Length >= 2 && codice.StartsWith("'") && codice.EndsWith("'"))
					codice = codice.Substring(1, codice.Length - 2).Replace("''", "'");
				// Deriving the name from the running count keeps every parameter name unique
				// within the command.
				string nome = "@CodGruppo" + nomi.Count;
				cmd.Parameters.Add(nome, SqlDbType.NVarChar).Value = codice;
				nomi.Add(nome);
			}
			return string.Join(",", nomi);
		}

		/// <summary>
		/// Rebuilds an ORDER BY list from caller text, using only the four known columns. For
		/// example, "descrizioneestesa desc, [CodGruppo]" becomes "[DescrizioneEstesa] DESC,
		/// [CodGruppo]". An empty or blank string throws ArgumentException. So does an empty
		/// segment (as in "A,,B" or a trailing comma), an unknown column, a direction other than
		/// ASC or DESC, or more than two words in a segment.
		/// </summary>
		private static string ComponiOrdinamento(string colsOrder)
		{
			string[] colonne = { Columns.CodGruppo, Columns.DescrizioneEstesa, Columns.flagAmministratore, Columns.AbilitaWatermark };
			if (string.IsNullOrWhiteSpace(colsOrder))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			List<string> parti = new List<string>();
			foreach (string parte in colsOrder.Split(','))
			{
				string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (tokens.Length == 0 || tokens.Length > 2)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string col = tokens[0].Trim('[', ']');
				// The output uses the spelling from the column list, not the caller's text, so the
				// caller's text never reaches the SQL.
				string trovata = Array.Find(colonne, c => string.Equals(c, col, StringComparison.OrdinalIgnoreCase));
				if (trovata == null)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string verso = "";
				if (tokens.Length == 2)
				{
					if (string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase))
						verso = " ASC";
					else if (string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
						verso = " DESC";
					else
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}
				parti.Add("[" + trovata + "]" + verso);
			}
			return string.Join(", ", parti);
		}

        /// <summary>
        /// Returns how many rows have this code with flag 'S', so 0 means the group is not an
        /// administrator group. A null code is sent as an empty string, not as DBNull.
        /// </summary>
        public static int IsGruppoAmministratore(string codGruppi)
        {
            SqlCommand cmd = new SqlCommand("SELECT COUNT(*) FROM Gruppi_Anagrafe where CodGruppo = @CodGruppo AND flagAmministratore ='S'");
            cmd.Parameters.AddWithValue("@CodGruppo", codGruppi ?? "");
            int gruppoAmm = Convert.ToInt32(TnetSql.ExecuteScalar(cmd));
            return gruppoAmm;
        }


        /// <summary>
        /// Returns null, not an empty collection, when no non-administrator group exists.
        /// </summary>
        public static Gruppi_Anagrafe_Collection GetByNotAmministratore()
        {
            Gruppi_Anagrafe_Query Qy = new Gruppi_Anagrafe_Query();
            Qy.AddWhereUguale("flagAmministratore", "N");
            Gruppi_Anagrafe_Collection coll = Qy.GetCollection();

            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

		/// <summary>
		/// Reads only flagAmministratore, matching the single column GetBy_Gruppi selects. Asking
		/// this reader for any other column by name would throw.
		/// </summary>
		private static Gruppi_Anagrafe GetByReaderRowCustom(SqlDataReader rd)
		{
			Gruppi_Anagrafe obj = new Gruppi_Anagrafe();
			
			if (rd["flagAmministratore"] != System.DBNull.Value)
				obj.flagAmministratore = Convert.ToString(rd["flagAmministratore"]);
						
			obj.IsNew = false;
			return obj;
		}


		/// <summary>
		/// Opens its own connection for the command and maps each row with the flag-only reader.
		/// The paging total is fixed at 0 because the custom query carries no count column. Any
		/// failure is rethrown as a plain Exception that keeps the message and the inner exception.
		/// Reader and connection are closed in finally even when mapping throws.
		/// </summary>
		public static Gruppi_Anagrafe_Collection GetCollectionCustom(SqlCommand cmd)
		{
			Gruppi_Anagrafe_Collection coll = new Gruppi_Anagrafe_Collection();
			SqlConnection _conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = _conn;
			_conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
                    if (first)
                    {
                        first = false;//solo la prima volta verra' eseguito
                        try
                        {
                            coll.TotaleRighePerPaginazione = 0;
                        }
                        catch
                        {
                        }
                    }
					coll.Add(GetByReaderRowCustom(rd));
				}
			}
			catch (SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();
				_conn.Close();
				_conn.Dispose();
			}

			return coll;
		}
		#endregion	
	
		#region Public Properties
		public string CodGruppo
		{
			get { return _CodGruppo; }
			set { _CodGruppo = value; }
		}
		public string DescrizioneEstesa
		{
			get { return _DescrizioneEstesa; }
			set { _DescrizioneEstesa = value; }
		}
		public string flagAmministratore
		{
			get { return _flagAmministratore; }
			set { _flagAmministratore = value; }
		}

        public Nullable<bool> AbilitaWatermark
        {
            get { return _AbilitaWatermark; }
            set { _AbilitaWatermark = value; }
        }
     
        /// <summary>
        /// Converts the nullable flag to a plain bool, so an unset value reads as false.
        /// </summary>
        public bool NN_AbilitaWatermark
        {
            get
            {
                try
                {
                    return Convert.ToBoolean(_AbilitaWatermark);
                }
                catch
                {
                    return false;
                }
            }
        }
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

        public static List<Gruppi_Anagrafe> GetBySerialization(string sql)
        {

            return GetBySerialization(new SqlCommand(sql));
        }

        /// <summary>
        /// Wraps the caller's SELECT in FOR XML RAW('Gruppi_Anagrafe'), ELEMENTS, giving one
        /// element per row with one child per column, inside a root named ArrayOfGruppi_Anagrafe.
        /// That root name is the default XmlSerializer name for List&lt;Gruppi_Anagrafe&gt;. When
        /// there are no rows, ISNULL turns the subquery into '', the root is empty and the result
        /// is an empty list. The caller's text must be a SELECT that still works when placed inside
        /// parentheses.
        /// </summary>
        public static List<Gruppi_Anagrafe> GetBySerialization(SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfGruppi_Anagrafe>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('Gruppi_Anagrafe'), ELEMENTS), '') + '</ArrayOfGruppi_Anagrafe>' array";
            string retVal = Convert.ToString(TnetSql.ExecuteScalar(cmd));

            // deserializzo
            List<Gruppi_Anagrafe> risultati = (List<Gruppi_Anagrafe>)TnetByteArray.StringToObject(
                typeof(List<Gruppi_Anagrafe>), retVal);

            // in teoria le classi valorizzate sono nuove.
            // ma se succedesse e non viene impostato IsNew=false, rischio di corrompere il dati
            risultati.ForEach(a => { a.IsNew = false; });

            return risultati;
        }

        public static List<Gruppi_Anagrafe> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }

        /// <summary>
        /// Same wrapping and deserialization as GetBySerialization, but runs through
        /// TnetSql.ExecuteScalarNoTimeout.
        /// </summary>
        public static List<Gruppi_Anagrafe> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfGruppi_Anagrafe>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('Gruppi_Anagrafe'), ELEMENTS), '') + '</ArrayOfGruppi_Anagrafe>' array";
            string retVal = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));

            // deserializzo
            List<Gruppi_Anagrafe> risultati = (List<Gruppi_Anagrafe>)TnetByteArray.StringToObject(
                typeof(List<Gruppi_Anagrafe>), retVal);

            // in teoria le classi valorizzate sono nuove.
            // ma se succedesse e non viene impostato IsNew=false, rischio di corrompere il dati
            risultati.ForEach(a => { a.IsNew = false; });

            return risultati;
        }

        #region GetByReaderRow
        /// <summary>
        /// Expects all four columns in the result. A missing column throws. A DBNull value leaves
        /// the constructor default in place, so a null AbilitaWatermark becomes false, not null,
        /// and a null flag stays "N".
        /// </summary>
        private static Gruppi_Anagrafe GetByReaderRow(SqlDataReader rd)
		{
			Gruppi_Anagrafe obj = new Gruppi_Anagrafe();
			if (rd["CodGruppo"] != System.DBNull.Value)
				obj.CodGruppo = System.Convert.ToString(rd["CodGruppo"]);
			if (rd["DescrizioneEstesa"] != System.DBNull.Value)
				obj.DescrizioneEstesa = System.Convert.ToString(rd["DescrizioneEstesa"]);
			if (rd["flagAmministratore"] != System.DBNull.Value)
				obj.flagAmministratore = System.Convert.ToString(rd["flagAmministratore"]);
			if (rd["AbilitaWatermark"] != System.DBNull.Value)
				obj.AbilitaWatermark = Convert.ToBoolean(rd["AbilitaWatermark"]);


			obj.IsNew = false;
			return obj;
		}
		#endregion

		#region GetAllCollection()
		/// <summary>
		/// Torna la Collection corrispondente (eventualmente filtrata con il Where e le condizioni inserite
		/// ed eventualmente paginata
		/// </summary>
		public static Gruppi_Anagrafe_Collection GetAllCollection()
		{
			// SELECT * must keep returning every column that GetByReaderRow reads by name.
			return GetByDataReader(new SqlCommand("SELECT * FROM Gruppi_Anagrafe "));
		}

        /// <summary>
        /// Torna la Collection corrispondente (eventualmente filtrata con il Where e le condizioni inserite
        /// ed eventualmente paginata, ordinata per colonna
        /// </summary>
        /// <param name="ColsOrder">Colonne su cui ordinare, separate da virgola .  Aggiungere DESC per ordinamento discendente</param>
        public static Gruppi_Anagrafe_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ComponiOrdinamento validates ColsOrder before any connection is opened, so bad input
            // throws ArgumentException without touching the database.
            return GetByDataReader(new SqlCommand("SELECT * FROM Gruppi_Anagrafe ORDER BY " + ComponiOrdinamento(ColsOrder) + " "));
        }

        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Gruppi_Anagrafe");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Gruppi_Anagrafe ORDER BY " + ComponiOrdinamento(ColsOrder) + " ");
        }
        #endregion

        #region GetByDataReader
        /// <summary>
        /// Torna la Collection recuperata tramite dataReader passato come parametro
        /// </summary>
        public static Gruppi_Anagrafe_Collection GetByDataReader(SqlCommand cmd)
		{
			Gruppi_Anagrafe_Collection coll = new Gruppi_Anagrafe_Collection();
			SqlConnection _conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = _conn;
			_conn.Open();
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (first)
					{
						first = false;//solo la prima volta verra' eseguito
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							//la query non ha impostato il totale righe quindi non faccio nulla
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();
				_conn.Close();
				_conn.Dispose();
			}

			return coll;
		}
		#endregion

		#region GetByPk
		/// <summary>
		/// Metodo che torna una classe popolata tramite parametri di chiave
		/// </summary>
		public static Gruppi_Anagrafe GetByPk(object par_CodGruppo)
		{
			Gruppi_Anagrafe_Query Qy = new Gruppi_Anagrafe_Query();
			Qy.AddWhereUguale("CodGruppo", par_CodGruppo);
			Gruppi_Anagrafe_Collection coll = Qy.GetCollection();

			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		
		}
		#endregion

        /// <summary>
        /// Deletes rows in dependent tables whose CodGruppo no longer exists in Gruppi_Anagrafe.
        /// Each statement has its own try with an empty catch, so a failure on one table is not
        /// reported and the following statements still run.
        /// </summary>
        public static void DeleteOggettiCollegatiGruppiCancellati()
        {
            string strSQL;

            // DirittiGruppiDitta
            strSQL = "delete   from DirittiGruppiDitta  where CodGruppo in (select DirittiGruppiDitta.CodGruppo" +
                     "  from DirittiGruppiDitta left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=DirittiGruppiDitta.CodGruppo " +
                     " where Gruppi_Anagrafe.CodGruppo is null )";
            try
            {
                TnetSql.ExecuteScalar(strSQL);
            }
            catch (Exception ex)
            {

            }
            //Gruppi_AssociazioneUtenti

            strSQL = "delete  from Gruppi_AssociazioneUtenti where CodGruppo in (select Gruppi_AssociazioneUtenti.CodGruppo " +
                     " from Gruppi_AssociazioneUtenti left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=Gruppi_AssociazioneUtenti.CodGruppo where Gruppi_Anagrafe.CodGruppo is null)";
            try
            {
                TnetSql.ExecuteReader(strSQL);
            }
            catch (Exception ex)
            {

            }

            // AS_DirittiLotti
            strSQL = "delete  from AS_DirittiLotti where CodGruppo in (select AS_DirittiLotti.CodGruppo " +
                     " from AS_DirittiLotti left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=AS_DirittiLotti.CodGruppo where Gruppi_Anagrafe.CodGruppo is null)";
            try
            {
                TnetSql.ExecuteReader(strSQL);
            }
            catch (Exception ex)
            {

            }

            // TipiFileGestiti
            strSQL = "delete  from TipiFileGestiti where CodGruppo in (select TipiFileGestiti.CodGruppo " +
                     " from TipiFileGestiti left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=TipiFileGestiti.CodGruppo where Gruppi_Anagrafe.CodGruppo is null)";
            try
            {
                TnetSql.ExecuteReader(strSQL);
            }
            catch (Exception ex)
            {

            }
            // DirittiGruppi
            strSQL = "delete  from DirittiGruppi where CodGruppo in (select DirittiGruppi.CodGruppo " +
                     " from DirittiGruppi left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=DirittiGruppi.CodGruppo where Gruppi_Anagrafe.CodGruppo is null)";
            try
            {
                TnetSql.ExecuteReader(strSQL);
            }
            catch (Exception ex)
            {

            }
            // DirittiGruppiDitta
            strSQL = "delete  from DirittiGruppiDitta where CodGruppo in (select DirittiGruppiDitta.CodGruppo " +
                     " from DirittiGruppiDitta left outer " +
                     " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=DirittiGruppiDitta.CodGruppo where Gruppi_Anagrafe.CodGruppo is null)";
            try
            {
                TnetSql.ExecuteReader(strSQL);
            }
            catch (Exception ex)
            {

            }
        }

		#region AddParameters
		/// <summary>
		/// Binds all four fields, using DBNull for null strings and for an unset watermark. Each
		/// SqlDbType is set on index Count - 1, so it must directly follow the Add it belongs to.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			if (_CodGruppo == null)
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", _CodGruppo));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.NVarChar;
			if (_DescrizioneEstesa == null)
				cmd.Parameters.Add(new SqlParameter("@DescrizioneEstesa", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@DescrizioneEstesa", _DescrizioneEstesa));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.NVarChar;
			if (_flagAmministratore == null)
				cmd.Parameters.Add(new SqlParameter("@flagAmministratore", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@flagAmministratore", _flagAmministratore));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.NVarChar;
			if (_AbilitaWatermark.HasValue == false)
				cmd.Parameters.Add(new SqlParameter("@AbilitaWatermark", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@AbilitaWatermark", _AbilitaWatermark));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.Bit;
		}
		#endregion

		#region GetInsertCommand
		/// <summary>
		/// Verifica runs first, so an over-long field throws before a command exists. The command
		/// is returned without a connection, and Insert or the caller executes it.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO Gruppi_Anagrafe(CodGruppo, DescrizioneEstesa, flagAmministratore, AbilitaWatermark) VALUES (@CodGruppo, @DescrizioneEstesa, @flagAmministratore, @AbilitaWatermark)";

			return cmd;
		}
		#endregion

		#region Insert
		/// <summary>
		/// inserimento delle modifiche sulla tabella
		/// </summary>
		/// <returns>Torna il numero di righe coinvolte nell'insert</returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion

		#region GetUpdateCommand
		/// <summary>
		/// CodGruppo appears only in the WHERE clause, so a group's code cannot be changed through
		/// an update. If no row has that code, the update affects 0 rows and nothing is inserted.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			AddParameters(cmd);

            cmd.CommandText = "UPDATE Gruppi_Anagrafe SET DescrizioneEstesa = @DescrizioneEstesa,flagAmministratore = @flagAmministratore,AbilitaWatermark = @AbilitaWatermark WHERE CodGruppo = @CodGruppo";
			
			return cmd;
		}
		#endregion

		#region Update
		/// <summary>
		/// aggiornamento delle modifiche sulla tabella
		/// </summary>
		/// <returns>Torna il numero di righe coinvolte nell'update</returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion

		#region GetDeleteCommand
		/// <summary>
		/// Binds only the key and skips Verifica. Only the Gruppi_Anagrafe row with this code is
		/// targeted.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			
			if (_CodGruppo == null)
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", System.DBNull.Value));
			else
				cmd.Parameters.Add(new SqlParameter("@CodGruppo", _CodGruppo));
			cmd.Parameters[cmd.Parameters.Count - 1].SqlDbType = System.Data.SqlDbType.NVarChar;
			
			cmd.CommandText = "DELETE Gruppi_Anagrafe WHERE CodGruppo = @CodGruppo";

			return cmd;
		}
		#endregion

		#region Delete
		/// <summary>
		/// Cancellazione della riga corrente
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion

		#region Save
		/// <summary>
		/// Insert does not reset IsNew, so a second Save on the same object inserts again unless
		/// the caller has set IsNew to false.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}
		#endregion

		#region GetSaveCommand
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion

		#region Verifica
		/// <summary>
		/// Verifica che i campi possano contenere i dati, come da tabella Gruppi_Anagrafe
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50)
				throw (new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti"));
			if (!string.IsNullOrEmpty(_DescrizioneEstesa) && _DescrizioneEstesa.Length > 255)
				throw (new Exception("Campo DescrizioneEstesa: la lunghezza eccede i 255 caratteri consentiti"));
			if (!string.IsNullOrEmpty(_flagAmministratore) && _flagAmministratore.Length > 1)
				throw (new Exception("Campo flagAmministratore: la lunghezza eccede i 1 caratteri consentiti"));
		}
		#endregion

		#region GetLength
		/// <summary>
		/// The field name must match exactly, including case. Any other name, AbilitaWatermark
		/// included, returns -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodGruppo")
				return 50;
			if (campo == "DescrizioneEstesa")
				return 255;
			if (campo == "flagAmministratore")
				return 1;
			return -1;			
		}
		#endregion

		#region Columns Struct
		/// <summary>
		/// ComponiOrdinamento builds its list of allowed sort columns from these names.
		/// </summary>
		public struct Columns
		{
			
			public const string CodGruppo = "CodGruppo";
			public const string DescrizioneEstesa = "DescrizioneEstesa";
			public const string flagAmministratore = "flagAmministratore";
			public const string AbilitaWatermark = "AbilitaWatermark";
		}

		#endregion
	}

	#endregion
}
