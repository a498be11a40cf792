/*
 * Maps rows of AS_MetadatiDocumentoInformatico to objects and back. Reads come in three shapes:
 * SqlDataReader rows mapped field by field in GetByReaderRow, XML produced by SQL Server's FOR XML
 * and deserialized into a list, or a raw DataTable. Writes use one parameter set shared by the
 * insert and update commands, and Save chooses between them through the IsNew flag. The
 * constructor sets IsNew; the object-building read paths and a successful Insert clear it.
 * Verifica checks string lengths before an insert or update command is built, using the same
 * limits GetLength reports.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;
using System.Xml.Serialization;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Classe per la tabella AS_MetadatiDocumentoInformatico
	/// </summary>
	public class AS_MetadatiDocumentoInformatico : EntityGeneric  {		

		/// <summary>
		/// _idMetadatoDocumentoInformatico stays null on a new object until Insert stores the
		/// identity the database returns.
		/// </summary>
		private int? _idMetadatoDocumentoInformatico;
		private String _MetadatoDocumentoInformatico;
		private String _Tipo;
		private String _Obbligatorio;
		private String _ObbligatorietaDipendente;
		private int? _idCampoObbligatorieta;
		private String _Univoco;
		
		
		/// <summary>
		/// Constant names matching the table's columns, as used in the SQL texts and reader lookups
		/// of this class.
		/// </summary>
		public struct Columns {
			public const string idMetadatoDocumentoInformatico = "idMetadatoDocumentoInformatico";
			public const string MetadatoDocumentoInformatico = "MetadatoDocumentoInformatico";
			public const string Tipo = "Tipo";
			public const string Obbligatorio = "Obbligatorio";
			public const string ObbligatorietaDipendente = "ObbligatorietaDipendente";
			public const string idCampoObbligatorieta = "idCampoObbligatorieta";
			public const string Univoco = "Univoco";
		}
		
		#region PAGE GENERATED
	    /// <summary>
	    /// Filters on the name column by equality rather than on the key; when no row matches it
	    /// returns null, and when several match only the first row read is returned.
	    /// </summary>
	    public static AS_MetadatiDocumentoInformatico GetByPk__ByMetadatoDocumentoInformatico(object par_MetadatoDocumentoInformatico) {
            AS_MetadatiDocumentoInformatico_Query cmd = new AS_MetadatiDocumentoInformatico_Query();
            cmd.AddWhereUguale("MetadatoDocumentoInformatico",par_MetadatoDocumentoInformatico);
            AS_MetadatiDocumentoInformatico_Collection Coll = cmd.GetCollection();
            if (Coll.Count>0) {
                return Coll[0];
            } else {
                return null;			
            }
        }
		#endregion
        
		#region SMART PROPS
		public int? idMetadatoDocumentoInformatico { get { return _idMetadatoDocumentoInformatico;} set {_idMetadatoDocumentoInformatico = value;} }
		public String MetadatoDocumentoInformatico { get { return _MetadatoDocumentoInformatico;} set {_MetadatoDocumentoInformatico = value;} }
		public String Tipo { get { return _Tipo;} set {_Tipo = value;} }
		public String Obbligatorio { get { return _Obbligatorio;} set {_Obbligatorio = value;} }
		public String ObbligatorietaDipendente { get { return _ObbligatorietaDipendente;} set {_ObbligatorietaDipendente = value;} }
		public int? idCampoObbligatorieta { get { return _idCampoObbligatorieta;} set {_idCampoObbligatorieta = value;} }
		public String Univoco { get { return _Univoco;} set {_Univoco = value;} }
				

		#endregion
        #region SMART PROPS NO NULL HANDLING
		/// <summary>
		/// Convert.ToInt32 of a null int? gives 0, so these read 0 instead of null, for example
		/// while the id has not yet been assigned.
		/// </summary>
		public int NN_idMetadatoDocumentoInformatico { get { try {return Convert.ToInt32(_idMetadatoDocumentoInformatico);} catch { return 0;} } }
		public int NN_idCampoObbligatorieta { get { try {return Convert.ToInt32(_idCampoObbligatorieta);} catch { return 0;} } }
		#endregion
        
        #region OBJPARENT
        private  bool _IsNew;
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

		/// <summary>
		/// Defaults every new object starts with: a new row inserted without changes stores Tipo
		/// "A", the three flags "N", an empty name and idCampoObbligatorieta 0 rather than NULL.
		/// </summary>
		public AS_MetadatiDocumentoInformatico() {
			_IsNew = true;
			_MetadatoDocumentoInformatico = "";
			_Tipo = "A";
			_Obbligatorio = "N";
			_ObbligatorietaDipendente = "N";
			_idCampoObbligatorieta = 0;
			_Univoco = "N";
		}
		#endregion

        #region SERIALIZATION
		public static List<AS_MetadatiDocumentoInformatico> GetBySerialization(string sql) {
            return GetBySerialization(new SqlCommand(sql));
        }
		
		/// <summary>
		/// The caller's SELECT becomes a subquery whose rows turn into XML elements named
		/// AS_MetadatiDocumentoInformatico, one child element per column, inside an
		/// ArrayOfAS_MetadatiDocumentoInformatico root. With ELEMENTS a NULL column produces no
		/// element at all. ISNULL keeps the document well-formed when there are no rows. The
		/// command text is rewritten in place, so the same SqlCommand cannot be run again as the
		/// plain query.
		/// </summary>
		public static List<AS_MetadatiDocumentoInformatico> GetBySerialization(SqlCommand cmd) {
            cmd.CommandText =  "SELECT '<ArrayOfAS_MetadatiDocumentoInformatico>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_MetadatiDocumentoInformatico'), ELEMENTS), '') + '</ArrayOfAS_MetadatiDocumentoInformatico>' array";            
			string xmlString = Convert.ToString(TnetSql.ExecuteScalar(cmd));
		    List<AS_MetadatiDocumentoInformatico> lst = (List<AS_MetadatiDocumentoInformatico>)(TnetByteArray.StringToObject(typeof(List<AS_MetadatiDocumentoInformatico>), xmlString));
            // Marks each deserialized object as already stored, so Save on it issues an update.
            lst.ForEach(delegate(AS_MetadatiDocumentoInformatico x){ x.IsNew = false;});
		    return lst;
		}   

		public static List<AS_MetadatiDocumentoInformatico> GetBySerializationNoTimeout(string sql) {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }
		
		/// <summary>
		/// Same wrapping and deserialization as GetBySerialization; the only change is that the
		/// scalar runs through TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<AS_MetadatiDocumentoInformatico> GetBySerializationNoTimeout(SqlCommand cmd) {
            cmd.CommandText =  "SELECT '<ArrayOfAS_MetadatiDocumentoInformatico>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_MetadatiDocumentoInformatico'), ELEMENTS), '') + '</ArrayOfAS_MetadatiDocumentoInformatico>' array";            
			string xmlString = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
		    List<AS_MetadatiDocumentoInformatico> lst = (List<AS_MetadatiDocumentoInformatico>)(TnetByteArray.StringToObject(typeof(List<AS_MetadatiDocumentoInformatico>), xmlString));
            lst.ForEach(delegate(AS_MetadatiDocumentoInformatico x){ x.IsNew = false;});
		    return lst;
		}   
       #endregion

		
		#region LOAD PARAMETERS
	    /// <summary>
	    /// A DBNull column leaves the constructor default in place, so a NULL Tipo reads back as
	    /// "A", a NULL idCampoObbligatorieta as 0 and a NULL name as an empty string; only the id
	    /// stays null.
	    /// </summary>
	    private static AS_MetadatiDocumentoInformatico GetByReaderRow(SqlDataReader rd) {			
			AS_MetadatiDocumentoInformatico obj = new AS_MetadatiDocumentoInformatico();
			if (rd["idMetadatoDocumentoInformatico"]!=DBNull.Value) { obj.idMetadatoDocumentoInformatico = Convert.ToInt32(rd["idMetadatoDocumentoInformatico"]); }
			if (rd["MetadatoDocumentoInformatico"]!=DBNull.Value) { obj.MetadatoDocumentoInformatico = Convert.ToString(rd["MetadatoDocumentoInformatico"]); }
			if (rd["Tipo"]!=DBNull.Value) { obj.Tipo = Convert.ToString(rd["Tipo"]); }
			if (rd["Obbligatorio"]!=DBNull.Value) { obj.Obbligatorio = Convert.ToString(rd["Obbligatorio"]); }
			if (rd["ObbligatorietaDipendente"]!=DBNull.Value) { obj.ObbligatorietaDipendente = Convert.ToString(rd["ObbligatorietaDipendente"]); }
			if (rd["idCampoObbligatorieta"]!=DBNull.Value) { obj.idCampoObbligatorieta = Convert.ToInt32(rd["idCampoObbligatorieta"]); }
			if (rd["Univoco"]!=DBNull.Value) { obj.Univoco = Convert.ToString(rd["Univoco"]); }
			obj.IsNew=false;
			return obj;
		}

		/// <summary>
		/// Allows only a comma-separated list of column names (plain, dotted or bracketed), each
		/// optionally followed by ASC or DESC, because the text is concatenated into ORDER BY; for
		/// example "Tipo DESC, [Univoco]" passes while "Tipo; DROP" is rejected. Null or empty passes through unchanged.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder) {
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento)) {
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		public static AS_MetadatiDocumentoInformatico_Collection GetAllCollection() {
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_MetadatiDocumentoInformatico "));
		}
		
		public static AS_MetadatiDocumentoInformatico_Collection GetAllCollection_Ord(string ColsOrder) {
			// An ordering that fails the pattern throws ArgumentException before the command is
			// created or any connection opened.
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_MetadatiDocumentoInformatico ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns the rows as a DataTable, so no objects are built and IsNew plays no part.
		/// </summary>
		public static DataTable GetAllDatatable() {
			return TnetSql.ExecuteReader("SELECT * FROM AS_MetadatiDocumentoInformatico");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder) {
			return TnetSql.ExecuteReader("SELECT * FROM AS_MetadatiDocumentoInformatico ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Opens its own connection for this one command, replacing any connection already set on
		/// cmd, and closes it in finally whether reading succeeds or fails.
		/// </summary>
		public static AS_MetadatiDocumentoInformatico_Collection GetByDataReader(SqlCommand cmd)  {	
			AS_MetadatiDocumentoInformatico_Collection Collection;
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection = conn;
			conn.Open();//QUESTO SERVE PER FAR FUNZIONARE ANCHE GLI OUTPUT PARAMETERS
			Collection = new AS_MetadatiDocumentoInformatico_Collection();
			// Only the first row is checked for a totaleRigheQuery column and its value is read
			// into TotaleRighePerPaginazione. When the column is absent or not an int, the error
			// is swallowed and the count stays 0, as it also does for an empty result.
			bool firstRow = true;
			try {
				rd = cmd.ExecuteReader();
				while(rd.Read()) {
					if (firstRow) {
                        firstRow = false;
                        try { Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }catch { } //non gestito
                    }
                    Collection.Add(AS_MetadatiDocumentoInformatico.GetByReaderRow(rd));
				}
			}catch (SqlException ex) {
				throw new Exception(ex.Message,ex);
			}catch (Exception ex) {
				throw new Exception(ex.Message,ex);
			}finally {
				if(rd != null && !rd.IsClosed) {		
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return Collection;
		}
		#endregion
		
		#region LOAD FROM PK		
		/// <summary>
		/// Same lookup pattern as the name lookup above, but on the identity key; null comes back
		/// when no row has that id.
		/// </summary>
		public static AS_MetadatiDocumentoInformatico GetByPk(object par_idMetadatoDocumentoInformatico) {
			AS_MetadatiDocumentoInformatico_Query cmd=new AS_MetadatiDocumentoInformatico_Query();
			cmd.AddWhereUguale("idMetadatoDocumentoInformatico",par_idMetadatoDocumentoInformatico);
			AS_MetadatiDocumentoInformatico_Collection coll = cmd.GetCollection();
			if (coll.Count > 0)				
				return coll[0];
            return null;
		}
		#endregion
		
		#region AGGIORNAMENTO

        #region INSERIMENTO
		private void AddParameters(SqlCommand cmd) {
			SqlParameter par;			
			if(!_idMetadatoDocumentoInformatico.HasValue) { 
				par = new SqlParameter("@idMetadatoDocumentoInformatico", DBNull.Value);
			} else {
				par = new SqlParameter("@idMetadatoDocumentoInformatico", _idMetadatoDocumentoInformatico);
			}
			par.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (_MetadatoDocumentoInformatico==null) { 
				par = new SqlParameter("@MetadatoDocumentoInformatico", DBNull.Value);
			} else {
				par = new SqlParameter("@MetadatoDocumentoInformatico", _MetadatoDocumentoInformatico);
			}
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
			if (_Tipo==null) { 
				par = new SqlParameter("@Tipo", DBNull.Value);
			} else {
				par = new SqlParameter("@Tipo", _Tipo);
			}
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
			if (_Obbligatorio==null) { 
				par = new SqlParameter("@Obbligatorio", DBNull.Value);
			} else {
				par = new SqlParameter("@Obbligatorio", _Obbligatorio);
			}
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
			if (_ObbligatorietaDipendente==null) { 
				par = new SqlParameter("@ObbligatorietaDipendente", DBNull.Value);
			} else {
				par = new SqlParameter("@ObbligatorietaDipendente", _ObbligatorietaDipendente);
			}
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
			if(!_idCampoObbligatorieta.HasValue) { 
				par = new SqlParameter("@idCampoObbligatorieta", DBNull.Value);
			} else {
				par = new SqlParameter("@idCampoObbligatorieta", _idCampoObbligatorieta);
			}
			par.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (_Univoco==null) { 
				par = new SqlParameter("@Univoco", DBNull.Value);
			} else {
				par = new SqlParameter("@Univoco", _Univoco);
			}
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
		}

		public SqlCommand GetInsertCommand() {
            this.Verifica();
			SqlCommand cmd=new SqlCommand();
			AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_MetadatiDocumentoInformatico" + 
				                "(MetadatoDocumentoInformatico, Tipo, Obbligatorio, ObbligatorietaDipendente, idCampoObbligatorieta, Univoco) " +
			   		            "VALUES (@MetadatoDocumentoInformatico, @Tipo, @Obbligatorio, @ObbligatorietaDipendente, @idCampoObbligatorieta, @Univoco) " +
			                    "SELECT @@IDENTITY ";   
			return cmd;
		}
		
		/// <summary>
		/// Returns the new identity, stores it in idMetadatoDocumentoInformatico and clears
		/// IsNew, so a second Save on the same object updates the row.
		/// </summary>
		public int Insert() {
			SqlCommand Cmd=GetInsertCommand();
			// The scalar is turned to text and then to an int, so an identity value of 42 becomes
			// 42; a null scalar would throw on ToString before anything is stored.
			int newId = Convert.ToInt32(TnetSql.ExecuteScalar(Cmd).ToString());
			_idMetadatoDocumentoInformatico = newId;
			_IsNew = false;
			return newId;
		}
		#endregion

        #region AGGIORNAMENTO
		/// <summary>
		/// All six data columns are overwritten from the current fields, so a field never loaded
		/// keeps its constructor default and writes that value back. When the id is null the WHERE
		/// compares with NULL, matches no row, and nothing changes.
		/// </summary>
		public SqlCommand GetUpdateCommand() {
            this.Verifica();
			SqlCommand cmd=new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE AS_MetadatiDocumentoInformatico " +
				            "SET MetadatoDocumentoInformatico = @MetadatoDocumentoInformatico,Tipo = @Tipo,Obbligatorio = @Obbligatorio,ObbligatorietaDipendente = @ObbligatorietaDipendente,idCampoObbligatorieta = @idCampoObbligatorieta,Univoco = @Univoco " +
                            "WHERE idMetadatoDocumentoInformatico = @idMetadatoDocumentoInformatico";
			return cmd;
		}
		
		/// <summary>
		/// Returns what TnetSql.ExecuteNonQuery returns for the update; IsNew is not touched.
		/// </summary>
		public int Update() {
			SqlCommand Cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(Cmd);
		}
		#endregion
        
		/// <summary>
		/// Needs only the id; no length check runs, and with a null id the WHERE matches no row.
		/// </summary>
		public SqlCommand GetDeleteCommand() {
			SqlCommand cmd=new SqlCommand();
			SqlParameter par;			
			if(!_idMetadatoDocumentoInformatico.HasValue) { 
				par = new SqlParameter("@idMetadatoDocumentoInformatico", DBNull.Value);
			} else {
				par = new SqlParameter("@idMetadatoDocumentoInformatico", _idMetadatoDocumentoInformatico);
			}
			par.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par);
			cmd.CommandText = "DELETE AS_MetadatiDocumentoInformatico " +
			                  "WHERE idMetadatoDocumentoInformatico = @idMetadatoDocumentoInformatico";
			return cmd;
		}
		/// <summary>
		/// Deleting does not reset IsNew or the id, so a later Save on this object sends an update
		/// for a row that no longer exists.
		/// </summary>
		public int Delete() {
			SqlCommand Cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(Cmd);
		}
        
        #region SAVE
	    /// <summary>
	    /// Chooses by IsNew alone, not by whether an id is set: an object built with new and given
	    /// an id by hand still inserts.
	    /// </summary>
	    public void Save() {
			if (IsNew) {
				Insert();
			} else {
				Update();
			}
		}
		
		/// <summary>
		/// Returns the command without running it, so IsNew and the id are not updated when the
		/// caller executes an insert built here.
		/// </summary>
		public SqlCommand GetSaveCommand() {
			if (IsNew) {
				return GetInsertCommand();
			} else {
			    return GetUpdateCommand();
			}
		}
		#endregion

        /// <summary>
        /// Null or empty strings pass; otherwise a value longer than its column limit throws, e.g.
        /// Tipo "AB" (length 2 against 1). The two int fields are not checked.
        /// </summary>
        private void Verifica() {
			if (!string.IsNullOrEmpty(_MetadatoDocumentoInformatico) && _MetadatoDocumentoInformatico.Length > 200) {
				throw new Exception("Campo MetadatoDocumentoInformatico: la lunghezza eccede i 200 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1) {
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Obbligatorio) && _Obbligatorio.Length > 1) {
				throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_ObbligatorietaDipendente) && _ObbligatorietaDipendente.Length > 1) {
				throw new Exception("Campo ObbligatorietaDipendente: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Univoco) && _Univoco.Length > 1) {
				throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
			}
        }
        /// <summary>
        /// Compares names case-sensitively and returns -1 for the int columns and any unknown name,
        /// e.g. "tipo" gives -1 while "Tipo" gives 1.
        /// </summary>
        public static int GetLength(string campo) {
			if (campo=="MetadatoDocumentoInformatico") {
				return 200;
			} else if (campo=="Tipo") {
				return 1;
			} else if (campo=="Obbligatorio") {
				return 1;
			} else if (campo=="ObbligatorietaDipendente") {
				return 1;
			} else if (campo=="Univoco") {
				return 1;
			}
			return -1;
		}
		#endregion
	}
}
