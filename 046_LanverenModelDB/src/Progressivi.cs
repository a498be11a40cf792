/*
 * Maps rows of the Progressivi table (a string Tipologia, an optional integer Codice and an
 * integer Progressivo) to entity objects, and builds the SQL commands that read, insert, update
 * and delete them. TrovaProgressivo increments the counter for a given type in a single batch and
 * returns the new value. It uses GetByPk or GetByTipologia only to pick an error message when no
 * value comes back. Reads go through GetByDataReader, which turns each reader row into an entity
 * through GetByReaderRow and marks it IsNew false, and Save uses that flag to choose between
 * UPDATE and INSERT.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace Lanveren.Model.DB
{
	/// <summary>
	/// Each instance stands for one row, identified by Tipologia plus Codice, as the WHERE clauses
	/// of the update and delete commands show.
	/// </summary>
	public class Progressivi : EntityGeneric
	{
		private string _Tipologia;
		private int? _Codice;
		private int? _Progressivo;

		/// <summary>
		/// Set to true by the constructor and to false by GetByReaderRow; Save and GetSaveCommand
		/// read it to choose between insert and update.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// Column names; VerificaOrdinamento also uses them as the only names it accepts in an
		/// ORDER BY string.
		/// </summary>
		public struct Columns
		{
			public const string Tipologia = "Tipologia";
			public const string Codice = "Codice";
			public const string Progressivo = "Progressivo";
		}

        #region BEGIN METHOD emendamento 20210128
        /// <summary>
        /// Builds but does not run a DELETE for the RC or RT counter of one code. Any other enum
        /// value leaves tipologia empty, so the WHERE clause then matches Tipologia=''. The command
        /// has no connection attached, so the caller must supply one when executing it.
        /// </summary>
        public static SqlCommand EliminaProgressivo(BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo enumTipologiaProgressivo, int codice)
        {
            string tipologia = string.Empty;

            if (enumTipologiaProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RC)
                tipologia = "RC";
            else if (enumTipologiaProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RT)
                tipologia = "RT";

            return new SqlCommand("DELETE FROM Progressivi WHERE Tipologia='" + tipologia + "' AND Codice=" + codice.ToString());
        }
        #endregion END METHOD emendamento 20210128

        #region BEGIN METHOD 20210106
        /// <summary>
        /// Filters only on Tipologia and returns the first matching row, or null when there is
        /// none; suits types that keep a single counter row whatever the code.
        /// </summary>
        public static Progressivi GetByTipologia(object par_Tipologia)
        {
            Progressivi_Query qry = new Progressivi_Query();
            qry.AddWhereUguale("Tipologia", par_Tipologia);
            Progressivi_Collection coll = qry.GetCollection();

            if (coll.Count > 0) return coll[0];

            return null;
        }

        /// <summary>
        /// Returns true with iProgressivo set to the incremented counter. On false, iProgressivo
        /// holds 0 or the -1 read back from the batch, and errore explains the failure or stays
        /// empty. Any exception is caught and reported through errore rather than thrown.
        /// </summary>
        public static bool TrovaProgressivo(BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo tipoProgressivo, int? codice, out int iProgressivo, out string errore)
        {
            // 20210108 emendamento solo sul comando RC
            iProgressivo = 0;
            errore = string.Empty;

            string Query_Preliminare = "";
            try
            {
                string tipologia = string.Empty;

                switch (tipoProgressivo)
                {
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.T:
                        tipologia = "T";
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RT:
                        tipologia = "RT";
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.C:
                        tipologia = "C";
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RC:
                        tipologia = "RC";
                        // For RC only, prepended to the main batch. If no RC row exists for the
                        // code, one is created, seeded with the largest idcampo (0 when the table
                        // is empty) of the table named 'P_' plus the Descrizione of the matching
                        // testataprospettiva row. Dynamic SQL is used because that table name
                        // varies. Example: code 5, max idcampo 41 inserts ('RC',5,41), and the
                        // update below then makes it 42. A null codice makes .Value throw, which
                        // the catch turns into an error message.
                        Query_Preliminare = " declare @codCategoria INT "
                                            + " set @codCategoria = " + codice.Value.ToString()
                                            + " IF NOT EXISTS(select * from progressivi where Tipologia = 'RC' and codice = @codCategoria) "
                                            + "   begin "
                                            + "     declare @nomeCategoria VARCHAR(500) "
                                            + "     SELECT  @nomeCategoria = QUOTENAME('P_' + Descrizione) FROM testataprospettiva "
                                            + " WHERE  codice = @codCategoria "
                                            + "     declare @sql_ins VARCHAR(MAX)  "
                                            + "     set @sql_ins='insert into progressivi(tipologia,codice,progressivo)SELECT ''RC'','+ CAST(@codCategoria AS varchar(10))  +',isnull (Max(idcampo),0) from '+@nomeCategoria "
                                            + "     EXEC(@sql_ins) "
		                                    + "   End" + Environment.NewLine;
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.F:
                        tipologia = "F";
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.B:
                        tipologia = "B";
                        break;
                    case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.L:
                        tipologia = "L";
                        break;
                }

                bool codiceIsNeeded = false;

                // Only RC and RT keep one counter per code. All other types are matched on
                // Tipologia alone and ignore codice.
                if (tipoProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RC || tipoProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RT)
                {
                    codiceIsNeeded = true;
                }



                string wh_select = "where  Tipologia='" + tipologia + "'";
                if (codiceIsNeeded)
                {
                    wh_select += " and codice=" + codice;
                }

                DataTable dt;

                // A single batch that increments and reads back the counter when the row exists,
                // and otherwise selects -1. Example: a stored progressivo of 7 becomes 8, and 8 is
                // returned. When the row is missing and the table is empty, the else branch yields
                // no rows at all, which the check below also treats as failure.
                dt = TnetSql.ExcuteTransactionDataReader(new SqlCommand(Query_Preliminare + " IF EXISTS (select * from progressivi " + wh_select + " ) "
                                                                            + "begin "
                                                                            + "  update progressivi set progressivo=progressivo+1 " + wh_select
                                                                            + "  select progressivo from progressivi " + wh_select
                                                                            + " end "
                                                                            + " " + "else "
                                                                            + "begin "
                                                                            + " select top 1 -1  as progressivo from progressivi "
                                                                            + " end "));

                //Prendo il progressivo aggiornato dalla query di controllo se sono riuscito ad aggiornare oppure no
                if (dt != null && dt.Rows.Count > 0 && int.TryParse(dt.Rows[0]["progressivo"].ToString(), out iProgressivo) && iProgressivo > 0)
                {
                    return true;
                }

                // Reached whenever no positive value was read. This lookup only chooses the
                // message: if the row does exist (say the counter came back as 0 or less), errore
                // stays empty and the method still returns false.
                Progressivi prog = null;

                if (tipoProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RC || tipoProgressivo == BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RT)
                {
                    prog = GetByPk(tipologia, codice);
                }
                else
                {
                    prog = GetByTipologia(tipologia);
                }

                if (prog == null)
                {
                    switch (tipoProgressivo)
                    {
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.T:
                            errore = "Il progressivo per le tabelle di base non è stato inizializzato!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RT:
                            errore = "Il progressivo per i record tabella di base non esiste. La categoria potrebbe essere stata cancellata dal sistema!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.C:
                            errore = "Il progressivo per le categorie non è stato inizializzato!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.RC:
                            errore = "Il progressivo per i record categoria non esiste. La categoria potrebbe essere stata cancellata dal sistema!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.F:
                            errore = "Il progressivo per i fascicoli non è stato inizializzato!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.B:
                            errore = "Il progressivo per la tabella di mappatura file archiviati da gestionale non è stato inizializzato!";
                            break;
                        case BusinessObject.Utilities.Utility.ClsStrutture.enumTipologiaProgressivo.L:
                            errore = "Il progressivo per il codice lotto non è stato inizializzato!";
                            break;
                    }
                }

                return false;

            }
            catch (Exception ex)
            {
                // The full exception text, including its stack trace, goes into the message.
                errore = "Si è verificata la seguente eccezione nella routine di ricerca progressivo: " + ex.ToString();
                return false;
            }
        }
        #endregion

        public string Tipologia
		{
			get { return _Tipologia; }
			set { _Tipologia = value; }
		}

		public int? Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}

		public int? Progressivo
		{
			get { return _Progressivo; }
			set { _Progressivo = value; }
		}

		/// <summary>
		/// Convert.ToInt32 on a null int? returns 0, so a missing code reads as 0; the catch also
		/// returns 0 on a conversion failure.
		/// </summary>
		public int NN_Codice
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Codice);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Same conversion as NN_Codice: a null or unconvertible counter reads as 0.
		/// </summary>
		public int NN_Progressivo
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Progressivo);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		/// <summary>
		/// New entities start as new with Progressivo 0, so an insert that never sets it writes 0
		/// rather than NULL.
		/// </summary>
		public Progressivi()
		{
			_IsNew = true;
			_Progressivo = 0;
		}

		/// <summary>
		/// The reader must expose all three columns by name. A DBNull leaves the property at its
		/// constructor value, so a NULL Progressivo loads as 0, not null.
		/// </summary>
		private static Progressivi GetByReaderRow(SqlDataReader rd)
		{
			Progressivi ent = new Progressivi();
			if (rd["Tipologia"] != DBNull.Value)
			{
				ent.Tipologia = System.Convert.ToString(rd["Tipologia"]);
			}
			if (rd["Codice"] != DBNull.Value)
			{
				ent.Codice = System.Convert.ToInt32(rd["Codice"]);
			}
			if (rd["Progressivo"] != DBNull.Value)
			{
				ent.Progressivo = System.Convert.ToInt32(rd["Progressivo"]);
			}
			ent.IsNew = false;
			return ent;
		}

		/// <summary>
		/// Restituisce la collezione di tutte le righe della tabella
		/// </summary>
		public static Progressivi_Collection GetAllCollection()
		{
			// Loaded through GetByDataReader, so every row comes back with IsNew false.
			return GetByDataReader(new SqlCommand("SELECT * FROM Progressivi "));
		}

		/// <summary>
		/// Restituisce la collezione di tutte le righe della tabella con ordinamento
		/// </summary>
		public static Progressivi_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The caller's text goes into ORDER BY only after VerificaOrdinamento has accepted it.
			return GetByDataReader(new SqlCommand("SELECT * FROM Progressivi ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Restituisce la lista di tutte le righe della tabella
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader(@"SELECT * FROM Progressivi");
		}

		/// <summary>
		/// Restituisce la lista di tutte le righe della tabella con ordinamento
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader(@"SELECT * FROM Progressivi ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Each comma-separated part must be a known column name, optionally in square brackets,
		/// optionally followed by ASC or DESC, compared case-insensitively. Anything else throws
		/// ArgumentException. Example: "Codice DESC, [Tipologia]" passes and is returned unchanged.
		/// Null or empty input gives one part with no tokens and throws, as does a trailing comma.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			string[] colonne = { Columns.Tipologia, Columns.Codice, Columns.Progressivo };
			foreach (string parte in (ColsOrder ?? string.Empty).Split(','))
			{
				// A null separator array splits on whitespace, so extra spaces around names and
				// directions are tolerated.
				string[] token = parte.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length < 1 || token.Length > 2)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string nome = token[0];
				// The length check keeps "[]" from being stripped to an empty name.
				if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
					nome = nome.Substring(1, nome.Length - 2);
				if (!Array.Exists(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase)))
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				if (token.Length == 2 && !string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Restituisce la collezione estraendo i record attraverso un comando SqlCommand specificato
		/// </summary>
		public static Progressivi_Collection GetByDataReader(SqlCommand cmd)
		{
			// Opens its own connection from TnetSql.ConnectionString and assigns it to cmd,
			// replacing any connection already set. The reader and the connection are closed in
			// finally whether reading succeeds or not.
			Progressivi_Collection coll = new Progressivi_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool firstpass = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					// TotaleRighePerPaginazione is reset only when at least one row arrives; an
					// empty result leaves it at whatever the new collection starts with.
					if(firstpass)
					{
						firstpass = false;
						try
						{
							coll.TotaleRighePerPaginazione = 0;
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both handlers rethrow as a plain Exception that keeps the message and the
				// original as the inner exception.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return coll;
		}

		/// <summary>
		/// Restituisce il record della tabella attraverso la chiave primaria
		/// </summary>
		public static Progressivi GetByPk(object par_Tipologia, object par_Codice)
		{
			// Filters on both key columns; returns the first match or null.
			Progressivi_Query qry = new Progressivi_Query();
			qry.AddWhereUguale("Tipologia", par_Tipologia);
			qry.AddWhereUguale("Codice", par_Codice);
			Progressivi_Collection coll = qry.GetCollection();

			if (coll.Count > 0) return coll[0];

			return null;
		}

		/// <summary>
		/// Shared by insert and update so both bind the same three parameters, with a null field
		/// sent as DBNull.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			#region Parameters Declarations
			SqlParameter prmTipologia;
			if(_Tipologia == null)
				prmTipologia = new SqlParameter("@Tipologia", DBNull.Value);
			else 
				prmTipologia = new SqlParameter("@Tipologia", _Tipologia);
			prmTipologia.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(prmTipologia);

			SqlParameter prmCodice;
			if(!_Codice.HasValue)
				prmCodice = new SqlParameter("@Codice", DBNull.Value);
			else 
				prmCodice = new SqlParameter("@Codice", _Codice);
			prmCodice.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodice);

			SqlParameter prmProgressivo;
			if(!_Progressivo.HasValue)
				prmProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
			else 
				prmProgressivo = new SqlParameter("@Progressivo", _Progressivo);
			prmProgressivo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmProgressivo);

			#endregion
		}
		public SqlCommand GetInsertCommand()
		{
			// Runs before any command is built, so an invalid Tipologia throws without creating a
			// command.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Progressivi(Tipologia, Codice, Progressivo) VALUES (@Tipologia, @Codice, @Progressivo)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			#region Update Command Text
			// Only Progressivo is written. The key fields pick the row, so changing Tipologia or
			// Codice on a loaded entity makes Update target a different row, or none.
			cmd.CommandText = "UPDATE Progressivi SET Progressivo = @Progressivo WHERE Tipologia = @Tipologia AND Codice = @Codice";
			#endregion
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		/// <summary>
		/// Binds only the key parameters and, unlike insert and update, skips Verifica.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			#region Parameters
			SqlParameter prmTipologia;
			if(_Tipologia == null)
				prmTipologia = new SqlParameter("@Tipologia", DBNull.Value);
			else 
				prmTipologia = new SqlParameter("@Tipologia", _Tipologia);
			prmTipologia.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(prmTipologia);

			SqlParameter prmCodice;
			if(!_Codice.HasValue)
				prmCodice = new SqlParameter("@Codice", DBNull.Value);
			else 
				prmCodice = new SqlParameter("@Codice", _Codice);
			prmCodice.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodice);

			#endregion
			#region Delete Command Text
			cmd.CommandText = "DELETE Progressivi WHERE Tipologia = @Tipologia AND Codice = @Codice";
			#endregion

			return cmd;

		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// The affected-row counts are discarded, and IsNew is not changed here, so calling Save
		/// again on the same new entity issues a second insert.
		/// </summary>
		public void Save()
		{
			if(IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

		/// <summary>
		/// Only the length of Tipologia is checked. The limit of 2 matches GetLength("Tipologia"),
		/// and null or empty values pass.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(this.Tipologia) && this.Tipologia.Length > 2)
			{
				throw new Exception("Campo Tipologia: la lunghezza eccede i 2 caratteri consentiti");
			}
		}
		/// <summary>
		/// Returns -1 for any name other than Tipologia, including the two integer columns; the
		/// match is case-sensitive.
		/// </summary>
		public static int GetLength(string campo)
		{
			switch (campo)
			{
				case "Tipologia":
					return 2;
				default:
					return -1;
			}
		}
    }
}
