/*
 * Maps rows of the NSO_Mail SQL Server table to NSO_Mail objects and writes them back. Rows are
 * read in one of two ways: GetByDataReader opens its own connection and builds each object with
 * GetByReaderRow, while GetBySerialization has the server return the rows as one XML string and
 * turns that string into a list. Writes go through AddParameters, which binds one typed parameter
 * per column. Insert and Update run Verifica first, and Save chooses between them by IsNew, which
 * the constructor sets to true and every loading path sets to false. NSO_Mail_Query supplies the
 * base SELECT and the column types for filtered queries, and its results also pass through
 * GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Collections.Generic;
using System.Text.RegularExpressions;


namespace Lanveren.Model.DB {
    public class NSO_Mail : EntityGeneric {

        /// <summary>
        /// Column names as they appear in the table. The query class uses them to build its type
        /// map, and GetByPk and GetAllCollectionByDittaZalveNix use them in their WHERE filters.
        /// GetByReaderRow and the SQL strings repeat the same names as literals, so renaming a
        /// column means changing every one of these places.
        /// </summary>
        public struct Columns
        {
            public const string idNsoMail = "idNsoMail";
            public const string DittaZalveNix = "DittaZalveNix";
            public const string IndirizzoPecSdi = "IndirizzoPecSdi";
            public const string IndirizzoPec = "IndirizzoPec";
            public const string Username = "Username";
            public const string Password = "Password";
            public const string Mailbox = "Mailbox";
            public const string IndirizzoImap = "IndirizzoImap";
            public const string PortaImap = "PortaImap";
            public const string ProtocolloImap = "ProtocolloImap";
            public const string NumGiorniRecMail = "NumGiorniRecMail";
            public const string Converita = "Converita";
            public const string NomeFileNotificaXml = "NomeFileNotificaXml";
        }



        #region "Proprieta"
        private Nullable<int> _idNsoMail;
        public  Nullable<int> idNsoMail {
            get { return _idNsoMail; }
            set { _idNsoMail = value; }
        }
        private string _DittaZalveNix;
        public  string DittaZalveNix {
            get { return _DittaZalveNix;}
            set { _DittaZalveNix = value; }
        }

        private string _IndirizzoPecSdi;
        public  string IndirizzoPecSdi {
            get { return _IndirizzoPecSdi;}
            set { _IndirizzoPecSdi = value; }
        }

        private string _IndirizzoPec;
        public  string IndirizzoPec {
            get { return _IndirizzoPec;}
            set { _IndirizzoPec = value; }
        }

        private string _Username;
        public  string Username {
            get { return _Username;}
            set { _Username = value; }
        }

        private string _Password;
        public  string Password {
            get { return _Password;}
            set { _Password = value; }
        }

        private string _Mailbox;
        public  string Mailbox {
            get { return _Mailbox;}
            set { _Mailbox = value; }
        }

        private string _IndirizzoImap;
        public  string IndirizzoImap {
            get { return _IndirizzoImap;}
            set { _IndirizzoImap = value; }
        }
        private Nullable<int> _PortaImap;
        public  Nullable<int> PortaImap {
            get { return _PortaImap; }
            set { _PortaImap = value; }
        }
        private Nullable<int> _ProtocolloImap;
        public  Nullable<int> ProtocolloImap {
            get { return _ProtocolloImap; }
            set { _ProtocolloImap = value; }
        }
        /// <summary>
        /// Held as a short because AddParameters and the query type map both bind it as SmallInt.
        /// </summary>
        private Nullable<short> _NumGiorniRecMail;
        public  Nullable<short> NumGiorniRecMail {
            get { return _NumGiorniRecMail; }
            set { _NumGiorniRecMail = value; }
        }
        private Nullable<int> _Converita;
        public  Nullable<int> Converita {
            get { return _Converita; }
            set { _Converita = value; }
        }

        private string _NomeFileNotificaXml;
        public  string NomeFileNotificaXml {
            get { return _NomeFileNotificaXml;}
            set { _NomeFileNotificaXml = value; }
        }

        /// <summary>
        /// Decides what Save does: true means insert, false means update. The constructor sets it
        /// to true, and GetByReaderRow and both GetBySerialization paths set it to false. Insert
        /// never resets it, so calling Save twice on a new object runs two INSERTs.
        /// </summary>
        private bool _IsNew;
        public  bool IsNew {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region "Proprieta NonNullable"
        /// <summary>
        /// The NN_ getters pass the nullable value to Convert, which receives it boxed as an
        /// object. A null therefore reads as 0 instead of throwing; for example, an unset idNsoMail
        /// gives NN_idNsoMail = 0. The catch also turns any conversion failure into 0.
        /// </summary>
        public int NN_idNsoMail
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_idNsoMail);
                }
                catch
                {

                    return 0;
                }
            }
        }
        public int NN_PortaImap
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_PortaImap);
                }
                catch
                {

                    return 0;
                }
            }
        }
        public int NN_ProtocolloImap
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_ProtocolloImap);
                }
                catch
                {

                    return 0;
                }
            }
        }
        /// <summary>
        /// Same pattern as the other NN_ getters, but it converts with ToInt16 so the result keeps
        /// the SmallInt range.
        /// </summary>
        public Int16 NN_NumGiorniRecMail
        {
            get
            {
                try
                {
                    return System.Convert.ToInt16(_NumGiorniRecMail);
                }
                catch
                {

                    return 0;
                }
            }
        }
        public int NN_Converita
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_Converita);
                }
                catch
                {

                    return 0;
                }
            }
        }

        #endregion     
 
        /// <summary>
        /// A new object starts with the four numeric columns at 0 rather than null. Inserting it
        /// unchanged therefore writes 0 to those columns, not NULL. idNsoMail stays null until the
        /// caller sets it.
        /// </summary>
        public NSO_Mail()
        {
             _IsNew = true;
            _PortaImap = 0;
            _ProtocolloImap = 0;
            _NumGiorniRecMail = 0;
            _Converita = 0;
            // This default name is also what GetByReaderRow leaves in place when the column holds
            // NULL, because the loaded object is built through this constructor.
            _NomeFileNotificaXml = "daticert.xml";

        }


        #region "GetBySerialization"

        /// <summary>
        /// Restituisce una collection di NSO_Mail da una query sql.
        /// </summary>
        public static List<NSO_Mail> GetBySerialization(string sql)
        {
            // The new command carries no parameters and no connection. Executing it is left to
            // TnetSql in the SqlCommand overload.
            return GetBySerialization(new SqlCommand(sql));
        }

        /// <summary>
        /// Restituisce una collection di NSO_Mail da un command.
        /// </summary>
        public static List<NSO_Mail> GetBySerialization(SqlCommand cmd)
        {
            // The caller's SELECT becomes a subquery with FOR XML RAW('NSO_Mail'), ELEMENTS, so
            // each row turns into an NSO_Mail element with one child element per non-NULL column.
            // ISNULL turns an empty result into '', which makes the whole value just the empty
            // wrapper and yields an empty list. The wrapper name is the root XmlSerializer uses
            // for a List<NSO_Mail>. The caller's SQL must be a plain SELECT that accepts FOR XML.
            // This line overwrites cmd.CommandText, while any parameters already on cmd stay
            // bound.
            cmd.CommandText = "SELECT '<ArrayOfNSO_Mail>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('NSO_Mail'), ELEMENTS), '') + '</ArrayOfNSO_Mail>' array";
            // The wrapped query returns one row with one column, so a scalar read fetches the
            // whole XML document.
            string xml = System.Convert.ToString(TnetSql.ExecuteScalar(cmd));

            List<NSO_Mail> list = (List<NSO_Mail>)TnetByteArray.StringToObject(typeof(List<NSO_Mail>), xml);
            // Rows that come from the database must update on Save, not insert again.
            list.ForEach(item => item.IsNew = false);
            return list;
        }


        /// <summary>
        /// Restituisce una collection serializzata di NSO_Mail da una query sql.
        /// </summary>
        public static List<NSO_Mail> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }

        /// <summary>
        /// Restituisce una collection serializzata di NSO_Mail da un command.
        /// </summary>
        public static List<NSO_Mail> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            cmd.CommandText = "SELECT '<ArrayOfNSO_Mail>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('NSO_Mail'), ELEMENTS), '') + '</ArrayOfNSO_Mail>' array";
            // Identical to GetBySerialization except that it runs through ExecuteScalarNoTimeout.
            string xml = System.Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));

            List<NSO_Mail> list = (List<NSO_Mail>)TnetByteArray.StringToObject(typeof(List<NSO_Mail>), xml);
            
            list.ForEach(item => item.IsNew = false);
            return list;
        }


        #endregion

        #region "GetByReaderRow"
        /// <summary>
        /// Restituisce una istanza di NSO_Mail da un datareader
        /// </summary>
		private static NSO_Mail GetByReaderRow(SqlDataReader rd)
		{
            // Starting from the constructor means a NULL column keeps the constructor default, not
            // null. For example, a NULL PortaImap loads as 0 and a NULL NomeFileNotificaXml loads
            // as "daticert.xml". Every one of the 13 columns must be present in the reader,
            // because the SqlDataReader indexer throws for a name it does not have.
            NSO_Mail entity = new NSO_Mail();

            if (rd["idNsoMail"] != DBNull.Value)
                entity.idNsoMail = Convert.ToInt32(rd["idNsoMail"]);

            if (rd["DittaZalveNix"] != DBNull.Value)
                entity.DittaZalveNix = System.Convert.ToString(rd["DittaZalveNix"]);

            if (rd["IndirizzoPecSdi"] != DBNull.Value)
                entity.IndirizzoPecSdi = System.Convert.ToString(rd["IndirizzoPecSdi"]);

            if (rd["IndirizzoPec"] != DBNull.Value)
                entity.IndirizzoPec = System.Convert.ToString(rd["IndirizzoPec"]);

            if (rd["Username"] != DBNull.Value)
                entity.Username = System.Convert.ToString(rd["Username"]);

            if (rd["Password"] != DBNull.Value)
                entity.Password = System.Convert.ToString(rd["Password"]);

            if (rd["Mailbox"] != DBNull.Value)
                entity.Mailbox = System.Convert.ToString(rd["Mailbox"]);

            if (rd["IndirizzoImap"] != DBNull.Value)
                entity.IndirizzoImap = System.Convert.ToString(rd["IndirizzoImap"]);

            if (rd["PortaImap"] != DBNull.Value)
                entity.PortaImap = Convert.ToInt32(rd["PortaImap"]);

            if (rd["ProtocolloImap"] != DBNull.Value)
                entity.ProtocolloImap = Convert.ToInt32(rd["ProtocolloImap"]);

            if (rd["NumGiorniRecMail"] != DBNull.Value)
                entity.NumGiorniRecMail = Convert.ToInt16(rd["NumGiorniRecMail"]);

            if (rd["Converita"] != DBNull.Value)
                entity.Converita = Convert.ToInt32(rd["Converita"]);

            if (rd["NomeFileNotificaXml"] != DBNull.Value)
                entity.NomeFileNotificaXml = System.Convert.ToString(rd["NomeFileNotificaXml"]);

            // Marks the object as an existing row so that Save routes it to Update.
            entity.IsNew = false;
            return entity;

		}
		#endregion

        #region "Get..."

        public static NSO_Mail_Collection GetAllCollection()
        {
            // Runs without a filter and without ORDER BY, so row order is whatever the server
            // returns.
            return NSO_Mail.GetByDataReader(new SqlCommand("SELECT * FROM NSO_Mail "));
        }

        public static NSO_Mail_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ORDER BY cannot take parameters, so ColsOrder is put into the SQL text directly, but
            // only after VerificaOrdinamento has passed it or thrown ArgumentException.
            return NSO_Mail.GetByDataReader(new SqlCommand("SELECT * FROM NSO_Mail ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns the raw table as a DataTable, without building objects or setting IsNew.
            return TnetSql.ExecuteReader("SELECT * FROM NSO_Mail");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM NSO_Mail ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Ammette solo nomi di colonna, punti, parentesi quadre, virgole e spazi nell'ordinamento.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Allows only a comma-separated list of column names (plain, dotted or bracketed), each
            // optionally followed by ASC or DESC. So "Username DESC, [Mailbox]" passes, while
            // anything else is refused.
            if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Campo ColsOrder: ordinamento non valido");
            return ColsOrder;
        }

        /// <summary>
        /// Runs any SELECT over NSO_Mail columns and builds one object per row, in the order the
        /// server returns them. The connection is created, opened and closed inside this method.
        /// Errors come back wrapped in a plain Exception that carries the original exception as its
        /// inner exception.
        /// </summary>
        public static NSO_Mail_Collection GetByDataReader(SqlCommand cmd)
        {
            NSO_Mail_Collection collection = new NSO_Mail_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            
            // This replaces any connection already set on cmd, so the command always runs on
            // TnetSql.ConnectionString.
            cmd.Connection = conn;
            conn.Open();
            bool prima = true;
            try
            {
                rd = cmd.ExecuteReader();
                
                while (rd.Read())
                {
                    if (prima)
                    {
                        prima = false;
                        try
                        {
                            // Only the first row is checked for a totaleRigheQuery column. When
                            // that column is missing or not a SQL int, the cast throws, the empty
                            // catch swallows it, and TotaleRighePerPaginazione stays 0. A bigint
                            // total, for example, would be dropped silently.
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    collection.Add(NSO_Mail.GetByReaderRow(rd));
                }
            }
            catch (SqlException SqlException_err)
            {
                // Both catch blocks rethrow as Exception with the same message and the original as
                // the inner exception, so callers catching SqlException will not see it at the top
                // level.
                throw new Exception(SqlException_err.Message, SqlException_err);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e);
            }
            finally
            {
                // Runs on success and on failure, so the reader and connection are released in
                // either case.
                if (rd != null && rd.IsClosed == false) rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return collection;
        }

        /// <summary>
        /// Returns the first match on the key, or null when no row matches. The key is passed as an
        /// object and handed to the query's equality filter unchanged.
        /// </summary>
        public static NSO_Mail GetByPk(object par_idNsoMail)
        {
            NSO_Mail_Query query = new NSO_Mail_Query();
            query.AddWhereUguale(NSO_Mail.Columns.idNsoMail, par_idNsoMail);

            NSO_Mail_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion



        #region "Save, Insert, Update, Delete"

        #region "AddParameters"
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter param;

            if (!_idNsoMail.HasValue)
                param = new SqlParameter("@idNsoMail", DBNull.Value);
            else
                param = new SqlParameter("@idNsoMail", _idNsoMail);
            // Setting the type explicitly keeps a DBNull parameter typed; otherwise there is no
            // value to infer the type from.
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);


            if (_DittaZalveNix == null)
                param = new SqlParameter("@DittaZalveNix", DBNull.Value);
            else
                param = new SqlParameter("@DittaZalveNix", _DittaZalveNix);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_IndirizzoPecSdi == null)
                param = new SqlParameter("@IndirizzoPecSdi", DBNull.Value);
            else
                param = new SqlParameter("@IndirizzoPecSdi", _IndirizzoPecSdi);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_IndirizzoPec == null)
                param = new SqlParameter("@IndirizzoPec", DBNull.Value);
            else
                param = new SqlParameter("@IndirizzoPec", _IndirizzoPec);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_Username == null)
                param = new SqlParameter("@Username", DBNull.Value);
            else
                param = new SqlParameter("@Username", _Username);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_Password == null)
                param = new SqlParameter("@Password", DBNull.Value);
            else
                param = new SqlParameter("@Password", _Password);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_Mailbox == null)
                param = new SqlParameter("@Mailbox", DBNull.Value);
            else
                param = new SqlParameter("@Mailbox", _Mailbox);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (_IndirizzoImap == null)
                param = new SqlParameter("@IndirizzoImap", DBNull.Value);
            else
                param = new SqlParameter("@IndirizzoImap", _IndirizzoImap);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


            if (!_PortaImap.HasValue)
                param = new SqlParameter("@PortaImap", DBNull.Value);
            else
                param = new SqlParameter("@PortaImap", _PortaImap);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);


            if (!_ProtocolloImap.HasValue)
                param = new SqlParameter("@ProtocolloImap", DBNull.Value);
            else
                param = new SqlParameter("@ProtocolloImap", _ProtocolloImap);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);


            if (!_NumGiorniRecMail.HasValue)
                param = new SqlParameter("@NumGiorniRecMail", DBNull.Value);
            else
                param = new SqlParameter("@NumGiorniRecMail", _NumGiorniRecMail);
            param.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(param);


            if (!_Converita.HasValue)
                param = new SqlParameter("@Converita", DBNull.Value);
            else
                param = new SqlParameter("@Converita", _Converita);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);


            if (_NomeFileNotificaXml == null)
                param = new SqlParameter("@NomeFileNotificaXml", DBNull.Value);
            else
                param = new SqlParameter("@NomeFileNotificaXml", _NomeFileNotificaXml);
            param.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param);


        }
        #endregion

        #region "GetInsertCommand"
        /// <summary>
        /// Builds the INSERT without a connection, so the caller chooses where to run it. Verifica
        /// runs first, so a string that is too long throws before any SQL is built.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // idNsoMail is inserted as given, so the key comes from the caller. GetMaxCodice
            // offers the current maximum plus one.
            cmd.CommandText = "INSERT INTO NSO_Mail(idNsoMail, DittaZalveNix, IndirizzoPecSdi, IndirizzoPec, Username, Password, Mailbox, IndirizzoImap, PortaImap, ProtocolloImap, NumGiorniRecMail, Converita, NomeFileNotificaXml) VALUES (@idNsoMail, @DittaZalveNix, @IndirizzoPecSdi, @IndirizzoPec, @Username, @Password, @Mailbox, @IndirizzoImap, @PortaImap, @ProtocolloImap, @NumGiorniRecMail, @Converita, @NomeFileNotificaXml)";
            return cmd;
        }
        #endregion

        #region "Insert"
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion

        #region "GetUpdateCommand"
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Writes every column except the key, which selects the row. All fields are sent, so a
            // field left null overwrites the stored value with NULL.
            cmd.CommandText = "UPDATE NSO_Mail SET DittaZalveNix = @DittaZalveNix,IndirizzoPecSdi = @IndirizzoPecSdi,IndirizzoPec = @IndirizzoPec,Username = @Username,Password = @Password,Mailbox = @Mailbox,IndirizzoImap = @IndirizzoImap,PortaImap = @PortaImap,ProtocolloImap = @ProtocolloImap,NumGiorniRecMail = @NumGiorniRecMail,Converita = @Converita,NomeFileNotificaXml = @NomeFileNotificaXml WHERE idNsoMail = @idNsoMail";
            return cmd;
        }
        #endregion

        #region "Update"
        public int Update()
        {
             return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion

        #region "GetDeleteCommand"
        /// <summary>
        /// Needs only the key. It skips Verifica because no other field is sent.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter param;

            if (!_idNsoMail.HasValue)
                param = new SqlParameter("@idNsoMail", DBNull.Value);
            else
                param = new SqlParameter("@idNsoMail", _idNsoMail);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);
            cmd.CommandText = "DELETE NSO_Mail WHERE idNsoMail = @idNsoMail";
            return cmd;
        }
        #endregion

        #region "Delete"
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion

        #region "Save"
        /// <summary>
        /// Discards the row count returned by Insert or Update, so an Update that matched no row
        /// goes unnoticed here.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
                Insert();
            else
                Update();
        }

        /// <summary>
        /// Same routing by IsNew as Save, but it returns the unexecuted command so the caller can
        /// run it on its own connection.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }
        #endregion

        #region "Verifica"
		private  void Verifica()
		{
			// Null and empty strings pass every check. The limits, 20 for DittaZalveNix and 255
			// for the rest, must match GetLength and the column sizes.
			if (!String.IsNullOrEmpty(_DittaZalveNix) && _DittaZalveNix.Length > 20) { 
			    throw new Exception("Campo DittaZalveNix: la lunghezza eccede i 20 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IndirizzoPecSdi) && _IndirizzoPecSdi.Length > 255) { 
			    throw new Exception("Campo IndirizzoPecSdi: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IndirizzoPec) && _IndirizzoPec.Length > 255) { 
			    throw new Exception("Campo IndirizzoPec: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_Username) && _Username.Length > 255) { 
			    throw new Exception("Campo Username: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_Password) && _Password.Length > 255) { 
			    throw new Exception("Campo Password: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_Mailbox) && _Mailbox.Length > 255) { 
			    throw new Exception("Campo Mailbox: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_IndirizzoImap) && _IndirizzoImap.Length > 255) { 
			    throw new Exception("Campo IndirizzoImap: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!String.IsNullOrEmpty(_NomeFileNotificaXml) && _NomeFileNotificaXml.Length > 255) { 
			    throw new Exception("Campo NomeFileNotificaXml: la lunghezza eccede i 255 caratteri consentiti");
			}
		}
		#endregion

		#region Metodi di utilità

		/// <summary>
		/// Restituisce la lunghezza massima di un campo
		/// </summary>
		public static int GetLength(string campo)
		{
			// Returns the length limits that Verifica enforces. The match is exact and
			// case-sensitive, so "username" gets -1.
			if (campo ==	"DittaZalveNix")
				return 20;
			if (campo ==	"IndirizzoPecSdi")
				return 255;
			if (campo ==	"IndirizzoPec")
				return 255;
			if (campo ==	"Username")
				return 255;
			if (campo ==	"Password")
				return 255;
			if (campo ==	"Mailbox")
				return 255;
			if (campo ==	"IndirizzoImap")
				return 255;
			if (campo ==	"NomeFileNotificaXml")
				return 255;
		    // Columns with no length limit, such as the numeric ones, and names that are not in
		    // the list all return -1.
		    return -1;
		}

		#endregion

        #endregion

        #region "MaxCodice"
        /// <summary>
        /// Computes the next key as max(idNsoMail) + 1. For example, stored ids 3 and 7 give 8, and
        /// an empty table gives ISNULL(NULL,0)+1 = 1. The number is only read here, not reserved.
        /// </summary>
        public static int GetMaxCodice()
        {

            System.Data.DataTable dt = TnetSql.ExecuteReader("SELECT isnull (max(idNsoMail),0)+1 AS massimo FROM [NSO_Mail] ");
            int max = 0;
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    // If there is no table, no row or a value that does not parse, max stays 0, so
                    // the method returns 0.
                    int.TryParse(dt.Rows[0]["massimo"].ToString(), out max);
                }
            }
            return max;

        }
        #endregion

        #region GetAllCollectionByFk

        /// <summary>
        /// Filters by equality on DittaZalveNix and returns every matching row in server order.
        /// </summary>
        public static NSO_Mail_Collection GetAllCollectionByDittaZalveNix(object par_DittaZalveNix)
        {
            NSO_Mail_Query query = new NSO_Mail_Query();
            query.AddWhereUguale(Columns.DittaZalveNix, par_DittaZalveNix);
            return query.GetCollection();
        }

        #endregion
    }

    #region "Collection"

    /// <summary>
    /// A List of NSO_Mail that also carries a total row count for paging.
    /// </summary>
    [Serializable()]
    public class NSO_Mail_Collection : List<NSO_Mail>
    {
        #region "Dichiarazioni"
        private int _totaleRighePerPaginazione;

		public NSO_Mail_Collection()
		{
		}

		/// <summary>
		/// Set only by GetByDataReader, from the first row's totaleRigheQuery column. It stays 0
		/// when that column is absent.
		/// </summary>
		public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
		}
		#endregion


    }
    #endregion

    #region "Query"

    /// <summary>
    /// Tells EntityQuery the base SQL and the type of each column, so that it can build filtered,
    /// top-1 and paged commands that GetCollection and GetCollectionPaged then run through
    /// GetByDataReader.
    /// </summary>
    public class NSO_Mail_Query : EntityQuery
	{
		
		public NSO_Mail_Query()
		{
			// The derived table keeps the alias NSO_Mail, so column references made against that
			// alias still resolve.
			this.select = "SELECT * FROM (SELECT * FROM NSO_Mail) AS NSO_Mail";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM NSO_Mail) AS NSO_Mail";

            // These types mirror the ones AddParameters sets, including SmallInt for
            // NumGiorniRecMail, so filter parameters are bound the same way as saved values.
            EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
            coll.Add(NSO_Mail.Columns.idNsoMail, SqlDbType.Int);
            coll.Add(NSO_Mail.Columns.DittaZalveNix, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.IndirizzoPecSdi, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.IndirizzoPec, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.Username, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.Password, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.Mailbox, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.IndirizzoImap, SqlDbType.NVarChar);
            coll.Add(NSO_Mail.Columns.PortaImap, SqlDbType.Int);
            coll.Add(NSO_Mail.Columns.ProtocolloImap, SqlDbType.Int);
            coll.Add(NSO_Mail.Columns.NumGiorniRecMail, SqlDbType.SmallInt);
            coll.Add(NSO_Mail.Columns.Converita, SqlDbType.Int);
            coll.Add(NSO_Mail.Columns.NomeFileNotificaXml, SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = coll;
        }

		/// <summary>
		/// Metodo Get specifico per Query che restituisce una collection di NSO_Mail.
		/// </summary>
		public NSO_Mail_Collection GetCollection()
		{
			return NSO_Mail.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// If the paged SQL returns a totaleRigheQuery column, GetByDataReader copies it from the
		/// first row into TotaleRighePerPaginazione on the returned collection.
		/// </summary>
		public NSO_Mail_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return NSO_Mail.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

    }
    #endregion
}
