/*
 * Maps rows of the FE_Consolle_Notifiche table to objects and back, and offers lookups over that
 * table. Reads take one of two paths: GetByDataReader builds each object with GetByReaderRow,
 * while GetBySerialization has SQL Server return the rows as one XML string that is turned into a
 * typed list. Finders build an FE_Consolle_Notifiche_Query and call GetCollection. Writes share
 * AddParameters, which binds every field before Insert, Update or Save picks a statement, and
 * Verifica checks string lengths first. IsNew chooses between insert and update: the constructor
 * sets it to true, and the row reader and the serialization loaders set it to false.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// One notification row. Each nullable field mirrors a column, and null stands for a database
	/// NULL both when a row is read and when it is written.
	/// </summary>
	public class FE_Consolle_Notifiche: EntityGeneric
	{
		#region Variables
		/// <summary>
		/// Key column. GetByPk and the UPDATE and DELETE WHERE clauses match on it. The INSERT
		/// omits it, so the database generates it and Insert returns it.
		/// </summary>
		private int? _Id_Notifica;
		private int? _ID_Record;
		private int? _CodiceCategoria;
		private int? _ChiaveRecordCategoria;
		private string _Tipo;
		private DateTime? _DataArrivoMail;
		private string _FileXml;
		private short? _TipoPec;
		private string _Oggetto;
		private short? _TipoSDI;
		private string _Errori;
		private string _Descrizione;
		private string _U_IdNotifica;
		private string _MessaggeId;
		private string _Obsoleta;
		private string _SyncroPec;
		private string _NomeFileOriginale;
		private string _FileXML64;
		/// <summary>
		/// Save and GetSaveCommand read this flag to choose INSERT (true) or UPDATE (false).
		/// </summary>
		private bool _IsNew;
        #endregion
		#region Properties
		public int? Id_Notifica { get { return _Id_Notifica; } set { _Id_Notifica = value; } }
		public int? ID_Record { get { return _ID_Record; } set { _ID_Record = value; } }
		public int? CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }
		public int? ChiaveRecordCategoria { get { return _ChiaveRecordCategoria; } set { _ChiaveRecordCategoria = value; } }
		public string Tipo { get { return _Tipo; } set { _Tipo = value; } }
		public DateTime? DataArrivoMail { get { return _DataArrivoMail; } set { _DataArrivoMail = value; } }
        /// <summary>
        /// Reads and writes the same backing field as DataArrivoMail, so setting either one changes
        /// both.
        /// </summary>
        public string DataArrivoMail_Str { get { return TnetConvert.ToDataString(_DataArrivoMail); } set { _DataArrivoMail = TnetConvert.ToDatetimeOrNull(value); } }
		public string FileXml { get { return _FileXml; } set { _FileXml = value; } }
		public short? TipoPec { get { return _TipoPec; } set { _TipoPec = value; } }
		public string Oggetto { get { return _Oggetto; } set { _Oggetto = value; } }
		public short? TipoSDI { get { return _TipoSDI; } set { _TipoSDI = value; } }
		public string Errori { get { return _Errori; } set { _Errori = value; } }
		public string Descrizione { get { return _Descrizione; } set { _Descrizione = value; } }
		public string U_IdNotifica { get { return _U_IdNotifica; } set { _U_IdNotifica = value; } }
		public string MessaggeId { get { return _MessaggeId; } set { _MessaggeId = value; } }
		public string Obsoleta { get { return _Obsoleta; } set { _Obsoleta = value; } }
		public string SyncroPec { get { return _SyncroPec; } set { _SyncroPec = value; } }
		public string NomeFileOriginale { get { return _NomeFileOriginale; } set { _NomeFileOriginale = value; } }
		/// <summary>
		/// Insert(FE_Consolle, ...) fills this from FileXml when it is empty before the row is
		/// written.
		/// </summary>
		public string FileXML64 { get { return _FileXML64; } set { _FileXML64 = value; } }
		#endregion
		#region Not Nullable Properties
		/// <summary>
		/// A null field yields 0: the nullable is boxed to a null object, and Convert.ToInt32 maps
		/// a null object to 0. The catch also falls back to 0.
		/// </summary>
		public int NN_Id_Notifica { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt32(_Id_Notifica); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		public int NN_ID_Record { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt32(_ID_Record); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		public int NN_CodiceCategoria { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt32(_CodiceCategoria); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		public int NN_ChiaveRecordCategoria { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt32(_ChiaveRecordCategoria); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		/// <summary>
		/// A null field yields DateTime.MinValue, because Convert.ToDateTime maps a null object to
		/// it. The value in the catch is returned only if the conversion itself throws.
		/// </summary>
		public DateTime NN_DataArrivoMail { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToDateTime(_DataArrivoMail); 
		        } 
		        catch 
		        { 
		            return new DateTime (1900, 1, 1); 
		        } 
		    } 
		}
		/// <summary>
		/// As with the int wrappers, a null TipoPec gives 0 through Convert.ToInt16 on a null
		/// object.
		/// </summary>
		public short NN_TipoPec { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt16(_TipoPec); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		public short NN_TipoSDI { 
		    get 
		    { 
		        try 
		        { 
		            return Convert.ToInt16(_TipoSDI); 
		        } 
		        catch 
		        { 
		            return 0; 
		        } 
		    } 
		}
		#endregion
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#region Private SubClass
		
		/// <summary>
		/// New instances count as unsaved, so Save on a freshly built object issues an INSERT.
		/// </summary>
		public FE_Consolle_Notifiche()
		{
			_IsNew = true;
		}
		#endregion
		
		#region Serialization
		/// <summary>
		/// The text must be a plain SELECT with no FOR XML clause, because the command overload
		/// appends one.
		/// </summary>
		public static List<FE_Consolle_Notifiche> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
		}

		#region GetBySerialization
		public static List<FE_Consolle_Notifiche> GetBySerialization(SqlCommand cmd)
		{
			// The caller's SELECT becomes a scalar subquery with FOR XML RAW
			// ('FE_Consolle_Notifiche'), ELEMENTS. Each row turns into an FE_Consolle_Notifiche
			// element with one child per non-NULL column, and NULL columns are simply left out.
			// With zero rows the subquery is NULL, and ISNULL turns it into '', so the result is
			// still a valid empty root element rather than NULL.
			cmd.CommandText = "SELECT '<ArrayOfFE_Consolle_Notifiche>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('FE_Consolle_Notifiche'), ELEMENTS), '') + '</ArrayOfFE_Consolle_Notifiche>' array";
			
			string str = Convert.ToString(TnetSql.ExecuteScalar(cmd));

            // The root name ArrayOfFE_Consolle_Notifiche is the default name XmlSerializer gives a
            // List of this type. Child element names come from the selected column names, so
            // aliases must match property names for values to land.
            List<FE_Consolle_Notifiche> ret =  (List<FE_Consolle_Notifiche>)TnetByteArray.StringToObject(typeof(List<FE_Consolle_Notifiche>), str);
            // Rows built from the database are existing records, so a later Save on them runs
            // UPDATE.
            ret.ForEach(delegate(FE_Consolle_Notifiche a) { a.IsNew = false; });

            return ret;
        }
		#endregion

        #region Get_With_NoTimeout
        public static List<FE_Consolle_Notifiche> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }

        #region GetBySerialization
        /// <summary>
        /// Same XML wrapping as GetBySerialization, executed through ExecuteScalarNoTimeout. A
        /// change to one SQL template needs the same change in the other.
        /// </summary>
        public static List<FE_Consolle_Notifiche> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfFE_Consolle_Notifiche>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('FE_Consolle_Notifiche'), ELEMENTS), '') + '</ArrayOfFE_Consolle_Notifiche>' array";

            string str = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));

            List<FE_Consolle_Notifiche> ret = (List<FE_Consolle_Notifiche>)TnetByteArray.StringToObject(typeof(List<FE_Consolle_Notifiche>), str);
            ret.ForEach(delegate(FE_Consolle_Notifiche a) { a.IsNew = false; });

            return ret;
        }
        #endregion
        #endregion



        #endregion
		
        #region Read
        /// <summary>
        /// Copies each column into the matching property, skipping DBNull so a NULL column leaves
        /// the property null. All eighteen columns are read by name, and the SqlDataReader indexer
        /// throws IndexOutOfRangeException for a missing name. Any query fed to GetByDataReader
        /// must therefore select every column of the table.
        /// </summary>
        static private FE_Consolle_Notifiche GetByReaderRow( SqlDataReader rd)
        {
            FE_Consolle_Notifiche ret = new FE_Consolle_Notifiche();

			if (rd["Id_Notifica"] != System.DBNull.Value) ret.Id_Notifica = Convert.ToInt32(rd["Id_Notifica"]);
			if (rd["ID_Record"] != System.DBNull.Value) ret.ID_Record = Convert.ToInt32(rd["ID_Record"]);
			if (rd["CodiceCategoria"] != System.DBNull.Value) ret.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			if (rd["ChiaveRecordCategoria"] != System.DBNull.Value) ret.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]);
			if (rd["Tipo"] != System.DBNull.Value) ret.Tipo = Convert.ToString(rd["Tipo"]);
			if (rd["DataArrivoMail"] != System.DBNull.Value) ret.DataArrivoMail = Convert.ToDateTime(rd["DataArrivoMail"]);
			if (rd["FileXml"] != System.DBNull.Value) ret.FileXml = Convert.ToString(rd["FileXml"]);
			if (rd["TipoPec"] != System.DBNull.Value) ret.TipoPec = Convert.ToInt16(rd["TipoPec"]);
			if (rd["Oggetto"] != System.DBNull.Value) ret.Oggetto = Convert.ToString(rd["Oggetto"]);
			if (rd["TipoSDI"] != System.DBNull.Value) ret.TipoSDI = Convert.ToInt16(rd["TipoSDI"]);
			if (rd["Errori"] != System.DBNull.Value) ret.Errori = Convert.ToString(rd["Errori"]);
			if (rd["Descrizione"] != System.DBNull.Value) ret.Descrizione = Convert.ToString(rd["Descrizione"]);
			if (rd["U_IdNotifica"] != System.DBNull.Value) ret.U_IdNotifica = Convert.ToString(rd["U_IdNotifica"]);
			if (rd["MessaggeId"] != System.DBNull.Value) ret.MessaggeId = Convert.ToString(rd["MessaggeId"]);
			if (rd["Obsoleta"] != System.DBNull.Value) ret.Obsoleta = Convert.ToString(rd["Obsoleta"]);
			if (rd["SyncroPec"] != System.DBNull.Value) ret.SyncroPec = Convert.ToString(rd["SyncroPec"]);
			if (rd["NomeFileOriginale"] != System.DBNull.Value) ret.NomeFileOriginale = Convert.ToString(rd["NomeFileOriginale"]);
			if (rd["FileXML64"] != System.DBNull.Value) ret.FileXML64 = Convert.ToString(rd["FileXML64"]);
            
            //valori di default
            ret.IsNew = false;
			
            return ret;
        }
        
        #region GetAll

        /// <summary>
        /// No ORDER BY, so row order is whatever the database returns.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection GetAllCollection()
        {
            return GetByDataReader (new SqlCommand ("SELECT * FROM FE_Consolle_Notifiche ")); 
        }
        
        /// <summary>
        /// ColsOrder is never concatenated raw: ComponiOrdinamento rebuilds it from known column
        /// names, or throws ArgumentException.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader (new SqlCommand ("SELECT * FROM FE_Consolle_Notifiche ORDER BY " + ComponiOrdinamento(ColsOrder) + " ")); 
        }

        /// <summary>
        /// Validates a comma-separated sort list and rebuilds it in canonical form. Each term may
        /// hold only a column name and an optional ASC or DESC. For example, "tipo desc,
        /// [id_notifica]" becomes "[Tipo] DESC, [Id_Notifica]". Null or blank input, an empty term
        /// such as the trailing one in "Tipo,", three tokens, an unknown column or any other
        /// direction word throws ArgumentException.
        /// </summary>
        private static string ComponiOrdinamento(string ColsOrder)
        {
            if (String.IsNullOrWhiteSpace(ColsOrder)) throw new ArgumentException("Ordinamento non indicato", "ColsOrder");
            // Only names in this array can be sorted on. It must list the same names as the
            // Columns struct, or new columns will be rejected.
            string[] colonne = { Columns.Id_Notifica, Columns.ID_Record, Columns.CodiceCategoria, Columns.ChiaveRecordCategoria, Columns.Tipo, Columns.DataArrivoMail, Columns.FileXml, Columns.TipoPec, Columns.Oggetto, Columns.TipoSDI, Columns.Errori, Columns.Descrizione, Columns.U_IdNotifica, Columns.MessaggeId, Columns.Obsoleta, Columns.SyncroPec, Columns.NomeFileOriginale, Columns.FileXML64 };
            List<string> parti = new List<string>();
            foreach (string termine in ColsOrder.Split(','))
            {
                // Splitting on spaces, tabs and line breaks with RemoveEmptyEntries means "  Tipo
                // DESC " yields exactly two tokens.
                string[] token = termine.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (token.Length < 1 || token.Length > 2) throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
                // Square brackets are stripped so that both "Tipo" and "[Tipo]" are accepted. The
                // brackets are put back when the term is rebuilt.
                string col = token[0].Trim('[', ']');
                // The case-insensitive match returns the canonical spelling from the array, or
                // null when nothing matches.
                string nome = Array.Find(colonne, c => String.Equals(c, col, StringComparison.OrdinalIgnoreCase));
                if (nome == null) throw new ArgumentException("Colonna di ordinamento non valida: " + token[0], "ColsOrder");
                string dir = "";
                if (token.Length == 2)
                {
                    // The direction is uppercased, so "desc" is emitted as " DESC". With no second
                    // token, dir stays empty and SQL Server's default ascending order applies.
                    if (String.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || String.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)) dir = " " + token[1].ToUpperInvariant();
                    else throw new ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
                }
                parti.Add("[" + nome + "]" + dir);
            }
            // Terms are joined with ", " in the order given, so the first term is the primary sort
            // key.
            return String.Join(", ", parti);
        }
        
        
        /// <summary>
        /// Restituisce tutti i record di questa tabella in Datatable.
        /// </summary>
        /// <returns>DataTable.</returns>

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader ("SELECT * FROM FE_Consolle_Notifiche"); 
        }
        
        /// <summary>
        /// Same validated ORDER BY as GetAllCollection_Ord, but returns an untyped DataTable.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader ("SELECT * FROM FE_Consolle_Notifiche ORDER BY " + ComponiOrdinamento(ColsOrder) + " "); 
        }
        #endregion
        #endregion

		
		#region GetByDataReader
		/// <summary>
		/// Restituisce tutti i record in questa tabella scorrendo un datareader.
		/// </summary>
		/// <returns>FE_Consolle_Notifiche_Collection.</returns>

		public static FE_Consolle_Notifiche_Collection GetByDataReader(SqlCommand cmd)
		{
		    // The method opens its own connection from TnetSql.ConnectionString and overwrites any
		    // connection already set on cmd.
		    FE_Consolle_Notifiche_Collection ret = new FE_Consolle_Notifiche_Collection();
		    SqlConnection conn = new SqlConnection (TnetSql.ConnectionString);
		    SqlDataReader rd = null;
            
            cmd.Connection = conn;
		    conn.Open(); 
            
            bool bPrimo = true;
		    
		    try 
		    { 
		        rd = cmd.ExecuteReader();
		        while (rd.Read() ) 
		        {
                    // Only the first row is probed for the paging total.
                    if (bPrimo) 
                    { 
                        bPrimo = false;
                        // A value that is not a boxed int also lands in the empty catch and leaves
                        // TotaleRighePerPaginazione unchanged.
                        try { ret.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch {} } //Capita se non si restituiscono tutte le colonne della tabella
                        // This runs for every row, not only the first: the if block's closing
                        // brace ends the line above.
                        ret.Add(GetByReaderRow(rd) ); 
                } 
                
		        // Returning from inside try still runs the finally block, so the reader and
		        // connection are closed on success too.
		        return ret;
		    } 
		    catch (SqlException SqlEx) 
		    { throw new Exception(SqlEx.Message, SqlEx); } 
		    catch (Exception Ex)  
		    { throw new Exception(Ex.Message, Ex); } 
            finally {
                // IsClosed is checked because the reader may already be closed, or null if
                // ExecuteReader threw.
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                conn.Close(); 
                conn.Dispose();
            }
		}
		#endregion

        #region Read By PrimaryKey
        /// <summary>
		/// Restituisce il record in base alla primary key.
		/// </summary>
        /// <returns>FE_Consolle_Notifiche</returns>
		public static FE_Consolle_Notifiche GetByPk(object par_Id_Notifica)
		{ 
		    // Filters on Id_Notifica equality. The column name is passed as text, so it must match
		    // the table column.
		    FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
		    q.AddWhereUguale("Id_Notifica", par_Id_Notifica);   

		    FE_Consolle_Notifiche_Collection coll = q.GetCollection();
		    
		    // Returns the first match, or null when the key is absent. Callers must check for
		    // null.
		    if (coll.Count > 0) { return coll[0]; }
		    else { return null; }
		}
        #endregion


		#region Insert, Delete, Update
		private void  AddParameters(SqlCommand cmd)
		{
			if(_Id_Notifica.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@Id_Notifica", _Id_Notifica);
                Param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Id_Notifica", DBNull.Value);
                Param.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(Param);			
			}
			
			if(_ID_Record.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@ID_Record", _ID_Record);
                Param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@ID_Record", DBNull.Value);
                Param.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(Param);			
			}
			
			if(_CodiceCategoria.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@CodiceCategoria", _CodiceCategoria);
                Param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@CodiceCategoria", DBNull.Value);
                Param.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(Param);			
			}
			
			if(_ChiaveRecordCategoria.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@ChiaveRecordCategoria", _ChiaveRecordCategoria);
                Param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@ChiaveRecordCategoria", DBNull.Value);
                Param.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(Param);			
			}
			
			if(_Tipo != null ) 
			{
				SqlParameter Param = new SqlParameter ("@Tipo", _Tipo);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Tipo", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_DataArrivoMail.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@DataArrivoMail", _DataArrivoMail);
                Param.SqlDbType = SqlDbType.DateTime;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@DataArrivoMail", DBNull.Value);
                Param.SqlDbType = SqlDbType.DateTime;
				cmd.Parameters.Add(Param);			
			}
			
			if(_FileXml != null ) 
			{
				SqlParameter Param = new SqlParameter ("@FileXml", _FileXml);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@FileXml", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_TipoPec.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@TipoPec", _TipoPec);
                Param.SqlDbType = SqlDbType.SmallInt;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@TipoPec", DBNull.Value);
                Param.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(Param);			
			}
			
			if(_Oggetto != null ) 
			{
				SqlParameter Param = new SqlParameter ("@Oggetto", _Oggetto);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Oggetto", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_TipoSDI.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@TipoSDI", _TipoSDI);
                Param.SqlDbType = SqlDbType.SmallInt;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@TipoSDI", DBNull.Value);
                Param.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(Param);			
			}
			
			if(_Errori != null ) 
			{
				SqlParameter Param = new SqlParameter ("@Errori", _Errori);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Errori", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_Descrizione != null ) 
			{
				SqlParameter Param = new SqlParameter ("@Descrizione", _Descrizione);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Descrizione", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_U_IdNotifica != null ) 
			{
				SqlParameter Param = new SqlParameter ("@U_IdNotifica", _U_IdNotifica);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@U_IdNotifica", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_MessaggeId != null ) 
			{
				SqlParameter Param = new SqlParameter ("@MessaggeId", _MessaggeId);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@MessaggeId", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_Obsoleta != null ) 
			{
				SqlParameter Param = new SqlParameter ("@Obsoleta", _Obsoleta);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Obsoleta", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_SyncroPec != null ) 
			{
				SqlParameter Param = new SqlParameter ("@SyncroPec", _SyncroPec);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@SyncroPec", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_NomeFileOriginale != null ) 
			{
				SqlParameter Param = new SqlParameter ("@NomeFileOriginale", _NomeFileOriginale);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@NomeFileOriginale", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
			
			if(_FileXML64 != null ) 
			{
				SqlParameter Param = new SqlParameter ("@FileXML64", _FileXML64);
                Param.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@FileXML64", DBNull.Value);
                Param.SqlDbType = SqlDbType.NVarChar;
				cmd.Parameters.Add(Param);			
			}
		}
		
		/// <summary>
		/// Verifica runs first, so an oversized string throws before any command exists. The
		/// command has no connection and is meant to be run by TnetSql or added to a transaction
		/// batch.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
			// Seventeen columns are written, leaving Id_Notifica to the database. The trailing
			// SELECT @@IDENTITY makes the batch's scalar result the newly generated key.
			cmd.CommandText = "INSERT INTO FE_Consolle_Notifiche(ID_Record, CodiceCategoria, ChiaveRecordCategoria, Tipo, DataArrivoMail, FileXml, TipoPec, Oggetto, TipoSDI, Errori, Descrizione, U_IdNotifica, MessaggeId, Obsoleta, SyncroPec, NomeFileOriginale, FileXML64) VALUES (@ID_Record, @CodiceCategoria, @ChiaveRecordCategoria, @Tipo, @DataArrivoMail, @FileXml, @TipoPec, @Oggetto, @TipoSDI, @Errori, @Descrizione, @U_IdNotifica, @MessaggeId, @Obsoleta, @SyncroPec, @NomeFileOriginale, @FileXML64) SELECT @@IDENTITY " ;
			return cmd;
		}
		
		public int Insert()
		{
			// @@IDENTITY comes back as a decimal. It goes through ToString and then
			// Convert.ToInt32, so 42M becomes "42" and then 42. The key is returned but not stored
			// in Id_Notifica, and IsNew stays true on this object.
			return Convert.ToInt32(TnetSql.ExecuteScalar (GetInsertCommand()).ToString()); 
		}
		
		/// <summary>
		/// Every non-key column is overwritten from this object, nulls included. An object loaded
		/// with only some fields set will blank the others. If Id_Notifica is null, the WHERE
		/// compares with NULL, matches no row, and Update returns 0.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
			cmd.CommandText = "UPDATE FE_Consolle_Notifiche SET ID_Record = @ID_Record,CodiceCategoria = @CodiceCategoria,ChiaveRecordCategoria = @ChiaveRecordCategoria,Tipo = @Tipo,DataArrivoMail = @DataArrivoMail,FileXml = @FileXml,TipoPec = @TipoPec,Oggetto = @Oggetto,TipoSDI = @TipoSDI,Errori = @Errori,Descrizione = @Descrizione,U_IdNotifica = @U_IdNotifica,MessaggeId = @MessaggeId,Obsoleta = @Obsoleta,SyncroPec = @SyncroPec,NomeFileOriginale = @NomeFileOriginale,FileXML64 = @FileXML64 WHERE Id_Notifica = @Id_Notifica" ;
			return cmd;
		}
		
		/// <summary>
		/// Returns the affected-row count from ExecuteNonQuery: 1 when the key exists, 0 when it
		/// does not.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand ()); 
		}
		
		/// <summary>
		/// Binds only the key and skips Verifica, because no other field is sent.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
            SqlCommand cmd = new SqlCommand();
			
			if(_Id_Notifica.HasValue ) 
			{
				SqlParameter Param = new SqlParameter ("@Id_Notifica", _Id_Notifica);
                Param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(Param);
			}
			else
			{
				SqlParameter Param = new SqlParameter ("@Id_Notifica", DBNull.Value);
                Param.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(Param);			
			}

            cmd.CommandText = "DELETE FE_Consolle_Notifiche WHERE Id_Notifica = @Id_Notifica" ;
			return cmd;
		}
		
		public int Delete()
		{
			// Returns the affected-row count, so 0 means no row had this Id_Notifica.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand ()); 
		}
		
		public void Save()
		{
			// Insert's returned key is discarded here, so after Save on a new object Id_Notifica
			// stays null and IsNew stays true. A second Save would insert another row.
			if (IsNew) { Insert(); } 
			else { Update(); }
		}
		
		/// <summary>
		/// Same choice as Save, but returns the command so a caller can batch it with others in one
		/// transaction.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew) { return GetInsertCommand(); } 
			else { return GetUpdateCommand(); } 
		}
		
		/// <summary>
		/// Length limits for the bounded text columns. Null or empty values skip the check. For
		/// example, a Tipo of "SS" (length 2) throws, while "S" passes. FileXml, Errori,
		/// Descrizione and FileXML64 are not checked.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1){throw new Exception ("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_Oggetto) && _Oggetto.Length > 500){throw new Exception ("Campo Oggetto: la lunghezza eccede i 500 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_U_IdNotifica) && _U_IdNotifica.Length > 100){throw new Exception ("Campo U_IdNotifica: la lunghezza eccede i 100 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_MessaggeId) && _MessaggeId.Length > 500){throw new Exception ("Campo MessaggeId: la lunghezza eccede i 500 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_Obsoleta) && _Obsoleta.Length > 1){throw new Exception ("Campo Obsoleta: la lunghezza eccede i 1 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_SyncroPec) && _SyncroPec.Length > 1){throw new Exception ("Campo SyncroPec: la lunghezza eccede i 1 caratteri consentiti");}
			if (!String.IsNullOrEmpty(_NomeFileOriginale) && _NomeFileOriginale.Length > 100){throw new Exception ("Campo NomeFileOriginale: la lunghezza eccede i 100 caratteri consentiti");}
		}
		
		/// <summary>
		/// Restituisce la lunghezza massima del campo indicato.
		/// </summary>
		/// <param name="campo">usare le variabili in FE_Consolle_Notifiche.Columns</param>
		/// <returns>int, se -1 il campo non è gestito dalla funzione (int or string)</returns>
		public static int GetLength(string campo){
			// The comparison is exact and case-sensitive, so "tipo" returns -1. Fields bound as
			// NVarChar but not length-checked by Verifica return 0. Integer, date and unknown
			// names, such as "TipoPec", fall through to -1.
			if (campo == "Tipo") return 1;
			if (campo == "FileXml") return 0;
			if (campo == "Oggetto") return 500;
			if (campo == "Errori") return 0;
			if (campo == "Descrizione") return 0;
			if (campo == "U_IdNotifica") return 100;
			if (campo == "MessaggeId") return 500;
			if (campo == "Obsoleta") return 1;
			if (campo == "SyncroPec") return 1;
			if (campo == "NomeFileOriginale") return 100;
			if (campo == "FileXML64") return 0;
			return -1;
		}
		#endregion
		#region Custom Methods
        #region ALTRI METODI
        /// <summary>
        /// Sets Obsoleta to 'S' on every notification of the given ID_Record. Finders that add
        /// AddWhereDiverso("Obsoleta", "S") then skip those rows.
        /// </summary>
        public static void SetNotificheObsolete(Object ID_Record)
        {
            string sSql = "Update FE_Consolle_Notifiche SET   obsoleta='S' where  ID_Record=@ID_Record";

            SqlCommand cmd = new SqlCommand() { CommandText = sSql };

            // The value is passed as an object with SqlDbType.Int, so it must be convertible to an
            // int when the command runs.
            cmd.Parameters.Add("@ID_Record", System.Data.SqlDbType.Int).Value = ID_Record;

            TnetSql.ExecuteNonQuery(cmd);
        }

        public SqlCommand GetInsertCommand1()
        {
            if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1) { throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_Oggetto) && _Oggetto.Length > 500) { throw new Exception("Campo Oggetto: la lunghezza eccede i 500 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_U_IdNotifica) && _U_IdNotifica.Length > 100) { throw new Exception("Campo U_IdNotifica: la lunghezza eccede i 100 caratteri consentiti"); }
            

            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO FE_Consolle_Notifiche(ID_Record, CodiceCategoria, ChiaveRecordCategoria, Tipo, DataArrivoMail, FileXml, TipoPec, Oggetto, TipoSDI, Errori, Descrizione, U_IdNotifica, MessaggeId, Obsoleta,NomeFileOriginale,FileXML64) VALUES (@ID_Record, @CodiceCategoria, @ChiaveRecordCategoria, @Tipo, @DataArrivoMail, @FileXml, @TipoPec, @Oggetto, @TipoSDI, @Errori, @Descrizione, @U_IdNotifica, @MessaggeId, @Obsoleta,@NomeFileOriginale, @FileXML64) SELECT @@IDENTITY ";
            return cmd;
        }

        /// <summary>
        /// Equality on U_IdNotifica, ID_Record and Tipo, with par_tipoPA matched against TipoPec.
        /// Rows with Obsoleta 'S' are excluded. Results are sorted by descending Id_Notifica, so
        /// the newest row comes first. Returns null rather than an empty collection when nothing
        /// matches.
        /// </summary>
        public static FE_Consolle_Notifiche_Collection PEC_GetByTipoU_IdNotifica(Object par_ID_Record, Object par_tipo, Object par_U_IdNotifica, Object par_tipoPA)
        {
            FE_Consolle_Notifiche_Query qry = new FE_Consolle_Notifiche_Query();
            qry.AddWhereUguale("U_IdNotifica", par_U_IdNotifica);
            qry.AddWhereUguale("ID_Record", par_ID_Record);
            qry.AddWhereUguale("Tipo", par_tipo);
             qry.AddWhereUguale("TipoPec", par_tipoPA);
            qry.AddWhereDiverso("Obsoleta", "S");


             qry.AddOrderByDesc("Id_Notifica");
            FE_Consolle_Notifiche_Collection coll = qry.GetCollection();
            if (coll.Count > 0) { return coll; } else { return null; }
        }

        
        /// <summary>
        /// Inserts this notification, and optionally the given consolle row, through one
        /// TnetSql.ExecuteTransaction call. The notification command is queued first. ID_Record is
        /// bound from this object, so it must already hold the intended value, because nothing here
        /// reads the key produced by the consolle insert. Errors are reported through the return
        /// value and Err, not thrown.
        /// </summary>
        public Boolean Insert(FE_Consolle _fe_consolle , Boolean bAggiornaConsolle, ref String Err)
        {
            try
            {


                // FileXML64 is filled from FileXml only when it is empty. The text is encoded
                // as UTF-8 before Base64.
                if (String.IsNullOrEmpty(FileXML64) && !String.IsNullOrEmpty(FileXml))
                {
                    // Worked example: FileXml "<a/>" gives the UTF-8 bytes 3C 61 2F 3E, which
                    // encode to "PGEvPg==".
                    Byte[] bytes = System.Text.Encoding.UTF8.GetBytes(FileXml);
                    String res = Convert.ToBase64String(bytes);
                    this.FileXML64 = res;
                }

                TnetSqlCommandCollection cmdColl;
                cmdColl = new TnetSqlCommandCollection();
                // GetInsertCommand1 can throw on a length check. That lands in the catch below
                // before anything is executed.
                cmdColl.AddCommand(this.GetInsertCommand1());

                
                // _fe_consolle is only dereferenced when bAggiornaConsolle is true, so it may be
                // null otherwise.
                if (bAggiornaConsolle == true) cmdColl.AddCommand(_fe_consolle.GetInsertCommand());

                TnetSql.ExecuteTransaction(cmdColl);
           
                return true;
            }
            catch (Exception ex)
            {
                // Any failure, including a length check or an exception from ExecuteTransaction,
                // ends here. Err gets the message and false is returned.
                Err = ex.Message;
                return false;
            }       
        }

        /// <summary>
        /// Finds the newest non-obsolete notification for the category and record key whose
        /// consolle row's CodiceDitta equals par_CodiceDitta, ignoring case and surrounding spaces.
        /// Each candidate costs one FE_Consolle.GetByPk call, tried in descending Id_Notifica
        /// order, and the first match wins. par_CodiceDitta must not be null, since Trim is called
        /// on it.
        /// </summary>
        public static FE_Consolle_Notifiche GetByCodDoc(Object par_CodiceCategoria, Object par_ChiaveRecordCategoria,String par_CodiceDitta)
        {
            FE_Consolle_Notifiche_Query qry = new FE_Consolle_Notifiche_Query();
            qry.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria);
            qry.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
            qry.AddOrderByDesc("Id_Notifica");
            qry.AddWhereDiverso("Obsoleta", "S");

            FE_Consolle_Notifiche_Collection coll = qry.GetCollection();
            if (coll.Count > 0) 
            {
                foreach (FE_Consolle_Notifiche _coll in coll)
                {
                    FE_Consolle _fe= FE_Consolle.GetByPk(_coll.ID_Record);
                    // For example, a stored " abc " and a parameter "ABC" both normalize to "ABC"
                    // and match.
                    if (_fe.CodiceDitta.Trim().ToUpper() == par_CodiceDitta.Trim().ToUpper()) return _coll;
                }
            }

            return null;



        }
        
          /// <summary>
          /// Same as PEC_GetByTipoU_IdNotifica, except the fourth argument is matched against
          /// TipoSDI. Newest first, obsolete rows excluded, null when empty.
          /// </summary>
          public static FE_Consolle_Notifiche_Collection SDI_GetByTipoU_IdNotifica(Object par_ID_Record, Object par_tipo, Object par_U_IdNotifica, Object par_tipoSDI)
        {
            FE_Consolle_Notifiche_Query qry = new FE_Consolle_Notifiche_Query();
            qry.AddWhereUguale("U_IdNotifica", par_U_IdNotifica);
            qry.AddWhereUguale("ID_Record", par_ID_Record);
            qry.AddWhereUguale("Tipo", par_tipo);
            qry.AddWhereUguale("TipoSDI", par_tipoSDI);
                
            qry.AddWhereDiverso("Obsoleta", "S");

            qry.AddOrderByDesc("Id_Notifica");
            FE_Consolle_Notifiche_Collection coll = qry.GetCollection();
            if (coll.Count > 0) { return coll; } else { return null; }
        }

          /// <summary>
          /// When bVieObsolete is true, obsolete rows are included as well. Results come newest
          /// first, and null is returned when there are none.
          /// </summary>
          public static FE_Consolle_Notifiche_Collection GetByIdRecord(Object par_ID_Record, Boolean bVieObsolete)
          {
              FE_Consolle_Notifiche_Query qry = new FE_Consolle_Notifiche_Query();
              qry.AddWhereUguale("ID_Record", par_ID_Record);
              qry.AddOrderByDesc("Id_Notifica");
              if (!bVieObsolete) qry.AddWhereDiverso("Obsoleta", "S");
              FE_Consolle_Notifiche_Collection coll = qry.GetCollection();
              if (coll.Count > 0) { return coll; } else { return null; }
          }

          /// <summary>
          /// Defaults to excluding obsolete rows.
          /// </summary>
          public static FE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(Object par_CodiceCategoria, Object par_ChiaveRecordCategoria)
          {
              return GetByodiceCategoriaChiaveRecordCategoria(par_CodiceCategoria,  par_ChiaveRecordCategoria,false);
          }

          /// <summary>
          /// No ORDER BY is added, so when several rows match, which one comes first is up to the
          /// database. Returns null when none match.
          /// </summary>
          public static FE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(Object par_CodiceCategoria, Object par_ChiaveRecordCategoria, Boolean bIncludiObsolete)
          {
 
	        FE_Consolle_Notifiche_Query q = new FE_Consolle_Notifiche_Query();
		        q.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);   
		        q.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria);   
                if ( !bIncludiObsolete) q.AddWhereDiverso("Obsoleta", "S");


		    FE_Consolle_Notifiche_Collection coll = q.GetCollection();
		    
		    if (coll.Count > 0) { return coll[0]; }
		    else { return null; }
          }

          /// <summary>
          /// Only rows with Tipo 'S' that are not obsolete, in ascending Id_Notifica order, so the
          /// oldest comes first. Returns null when none match.
          /// </summary>
          public static FE_Consolle_Notifiche_Collection GetNotificheSdiByIdRecord(Object par_ID_Record)
          {
              FE_Consolle_Notifiche_Query qry = new FE_Consolle_Notifiche_Query();
              qry.AddWhereUguale("ID_Record", par_ID_Record);
              qry.AddWhereUguale("Tipo", "S");
              qry.AddWhereDiverso("Obsoleta", "S");
              qry.AddOrderBy("Id_Notifica");
              FE_Consolle_Notifiche_Collection coll = qry.GetCollection();
              if (coll.Count > 0) { return coll; } else { return null; }
          }

          /// <summary>
          /// Returns the highest Id_Notifica, or 0 when the table is empty.
          /// </summary>
          public static Int32 GetMaxCodice()
          {
              DataTable _dt=TnetSql.ExecuteReader("SELECT max(Id_Notifica) AS massimo FROM  [FE_Consolle_Notifiche] ");
              int massimo=0;
              // On an empty table MAX returns NULL, ToString of DBNull is "", TryParse fails and
              // sets massimo to 0, and 0 is returned.
              if (_dt!=null && _dt.Rows.Count > 0) int.TryParse(_dt.Rows[0]["massimo"].ToString() , out massimo);
              return massimo;
          }

          /// <summary>
          /// Moves every notification from idRecordOld to idRecordNew by rewriting ID_Record.
          /// Obsoleta is not touched.
          /// </summary>
          public static void SetNotificheObsoleteToNewIdRecord(int idRecordOld, int idRecordNew)
          {

              string sSql = "Update FE_Consolle_Notifiche SET  ID_Record=@idRecordNew Where ID_Record=@idRecordOld ";

              SqlCommand cmd = new SqlCommand() { CommandText = sSql };
              cmd.Parameters.Add("@idRecordNew", System.Data.SqlDbType.Int).Value = idRecordNew;
              cmd.Parameters.Add("@idRecordOld", System.Data.SqlDbType.Int).Value = idRecordOld;

              TnetSql.ExecuteNonQuery(cmd);
          }

          /// <summary>
          /// Untyped version of GetByIdRecord with no ordering. With bViewObsolete false, the
          /// filter Obsoleta &lt;&gt; 'S' also drops rows whose Obsoleta is NULL, since a
          /// comparison with NULL is not true.
          /// </summary>
          public static System.Data.DataTable GetNotificheByIdRecord(Object par_ID_Record,Boolean bViewObsolete)
          {
              string sSql = "SELECT * FROM        FE_Consolle_Notifiche  where ID_Record=@idRecord ";
              if (!bViewObsolete) sSql += " and Obsoleta<> 'S'";

              SqlCommand cmd = new SqlCommand() { CommandText = sSql };
              cmd.Parameters.Add("@idRecord", System.Data.SqlDbType.Int).Value = par_ID_Record;

              return TnetSql.ExecuteReader(cmd);

          }

          /// <summary>
          /// Restituisce le notifiche della ditta indicata non ancora sincronizzate con la PEC,
          /// valorizzando solo Id_Notifica, ID_Record, CodiceCategoria, ChiaveRecordCategoria e U_IdNotifica.
          /// </summary>
          public static FE_Consolle_Notifiche_Collection GetNotificheByCodiceDitta(Object CodiceDitta)
          {
              FE_Consolle_Notifiche_Collection ret = new FE_Consolle_Notifiche_Collection();
              
              // The join keeps only notifications whose ID_Record exists in FE_Consolle. isnull
              // maps a NULL SyncroPec to 'N', so NULL counts as not yet synchronized and the row
              // is returned.
              System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(@"SELECT FE_Consolle_Notifiche.Id_Notifica
	                            ,FE_Consolle_Notifiche.ID_Record
	                            ,FE_Consolle_Notifiche.CodiceCategoria
	                            ,FE_Consolle_Notifiche.ChiaveRecordCategoria
	                            ,FE_Consolle_Notifiche.Tipo
	                            ,FE_Consolle_Notifiche.DataArrivoMail
	                            ,FE_Consolle_Notifiche.FileXml
	                            ,FE_Consolle_Notifiche.TipoPec
	                            ,FE_Consolle_Notifiche.Oggetto
	                            ,FE_Consolle_Notifiche.TipoSDI
	                            ,FE_Consolle_Notifiche.Errori
	                            ,FE_Consolle_Notifiche.Descrizione
	                            ,FE_Consolle_Notifiche.U_IdNotifica
	                            ,FE_Consolle_Notifiche.MessaggeId
	                            ,FE_Consolle_Notifiche.Obsoleta
	                            ,isnull(FE_Consolle_Notifiche.SyncroPec, 'N') AS SyncroPec
	                            ,FE_Consolle.CodiceDitta
                            FROM FE_Consolle_Notifiche
                                INNER JOIN FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record
                            WHERE CodiceDitta = @CodiceDitta
                                AND isnull(FE_Consolle_Notifiche.SyncroPec, 'N') <> 'S'");
              
              System.Data.SqlClient.SqlParameter param = new System.Data.SqlClient.SqlParameter("@CodiceDitta", CodiceDitta);

              // Bound as VarChar, so the value is sent as non-Unicode text.
              param.SqlDbType = System.Data.SqlDbType.VarChar;

              cmd.Parameters.Add(param);


              System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);

              if (dt != null && dt.Rows.Count > 0)
              { 
                  foreach(System.Data.DataRow row in dt.Rows )
                  {
                      // These objects keep IsNew true from the constructor, and the fields not
                      // copied below stay null. Calling Save on one would insert a mostly empty
                      // row.
                      FE_Consolle_Notifiche v = new FE_Consolle_Notifiche();

                      // Convert.ToInt32 throws InvalidCastException on DBNull, so a NULL in any of
                      // these four columns aborts the whole method.
                      v.Id_Notifica = Convert.ToInt32(row["Id_Notifica"]);
                      v.ID_Record = Convert.ToInt32(row["ID_Record"]);
                      v.CodiceCategoria = Convert.ToInt32(row["CodiceCategoria"]);
                      v.ChiaveRecordCategoria = Convert.ToInt32(row["ChiaveRecordCategoria"]);
                      
                      // Convert.ToString turns a DBNull into an empty string, so a NULL
                      // U_IdNotifica arrives as "" rather than null.
                      v.U_IdNotifica = Convert.ToString(row["U_IdNotifica"]);
                 
                      ret.Add(v);

                  }
                                        
              
              }

              // Unlike the query-based finders, this returns an empty collection, not null, when
              // nothing matches.
              return ret;

          }

          /// <summary>
          /// Restituisce il datatable della notifiche Sdi dato il tipo Sdi e se c'è anche il nome file (escludendo dunque le notifiche importate da fuori).
          /// </summary>
          public static System.Data.DataTable GetNotificheByTipoSdi(int codiceCategoria, string codiceDitta, int idLotto)
          {
              // The category row supplies the name of the per-category table to join.
              TestataProspettiva t = TestataProspettiva.GetByPk(codiceCategoria);
              // For a category whose Descrizione is "X", the joined table is [P_X]. Its IdCampo
              // column is matched against ChiaveRecordCategoria.
              var tabellaCategoria = "P_" + t.Descrizione;
              System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(
                            String.Format(@"SELECT*
                            FROM [{0}] t1
                            INNER JOIN[dbo].[FE_Consolle_Notifiche] t2 ON t2.ChiaveRecordCategoria = t1.IdCampo
                            INNER JOIN[dbo].[FE_Consolle] t3 ON t2.ID_Record = t3.ID_Record
                            INNER JOIN dbo.AS_Lotti_Testata t4 ON t4.CodiceDitta = t3.CodiceDitta
                            INNER JOIN dbo.AS_Lotti_Corpo t5 ON t5.CodCategoria = t3.CodiceCategoria and t5.CodCampo = t3.ChiaveRecordCategoria and t5.CodLotto = t4.Codice
                            WHERE t2.Tipo = 'S' 
                                and t4.Codice = {1} 
                                and t4.CodiceDitta = @codiceDitta 
                                and t2.NomeFileOriginale IS NULL", tabellaCategoria, idLotto)
                          );

              System.Data.SqlClient.SqlParameter param = new System.Data.SqlClient.SqlParameter("@codiceDitta", codiceDitta);
              param.SqlDbType = System.Data.SqlDbType.VarChar;
              cmd.Parameters.Add(param);


              System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);
              // Returns null rather than an empty table when the join yields no rows.
              if (dt != null && dt.Rows.Count > 0)
              {
                  return dt;
              }

              return null;
          }
        #endregion
        #endregion

		#region Columns
		/// <summary>
		/// Column names as constants. ComponiOrdinamento keeps its own copy of these names for
		/// validation, and GetLength expects them as its argument.
		/// </summary>
		public struct Columns
		{
			public const string Id_Notifica = "Id_Notifica";
			public const string ID_Record = "ID_Record";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string Tipo = "Tipo";
			public const string DataArrivoMail = "DataArrivoMail";
			public const string FileXml = "FileXml";
			public const string TipoPec = "TipoPec";
			public const string Oggetto = "Oggetto";
			public const string TipoSDI = "TipoSDI";
			public const string Errori = "Errori";
			public const string Descrizione = "Descrizione";
			public const string U_IdNotifica = "U_IdNotifica";
			public const string MessaggeId = "MessaggeId";
			public const string Obsoleta = "Obsoleta";
			public const string SyncroPec = "SyncroPec";
			public const string NomeFileOriginale = "NomeFileOriginale";
			public const string FileXML64 = "FileXML64";
		}

		/// <summary>
		/// Names the computed string property. It is not a table column, so ComponiOrdinamento
		/// rejects it as a sort key.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataArrivoMail_Str = "DataArrivoMail_Str";
		}
		#endregion
	}
}
