/*
 * Maps rows of the FW_DocumentiRecenti table to objects and back through hand-built ADO.NET
 * commands. Reads go through GetByDataReader, which opens its own connection and turns each row
 * into an entity with GetByReaderRow. Writes build a parameterised command from the instance
 * fields with AddParameters and run it through TnetSql. CodiceDitta, Login, CodiceCategoria and
 * IdCampo together serve as the key for GetByPk, Update and Delete. IsNew decides whether Save
 * inserts or updates: the constructor sets it true and rows loaded from the database get false.
 * Verifica and GetLength hold the same per-column text length limits.
 */
using Lanveren.Model;
using System;

namespace Lanveren.Model.DB.Entity
{
	/// <summary>
	/// Summary for FW_DocumentiRecenti
	/// </summary>
	public class FW_DocumentiRecenti : EntityGeneric
	{
		/// <summary>
		/// Column names as constant strings, identical to the names GetByReaderRow reads and the
		/// command texts use, for code that needs a column name as a string.
		/// </summary>
		public struct Columns // Colonne della Tabella
		{
			public const string CodiceDitta = "CodiceDitta";
            public const string Login = "Login";
            public const string CodiceCategoria = "CodiceCategoria";
            public const string IdCampo = "IdCampo";
            public const string NomeFileOriginale = "NomeFileOriginale";
            public const string PathFile = "PathFile";
            public const string OperatoreCreatore = "OperatoreCreatore";
            public const string DataCreazione = "DataCreazione";
            public const string OperatoreUltimaModifica = "OperatoreUltimaModifica";
            public const string DataUltimaModifica = "DataUltimaModifica";
            public const string NumeroRevisione = "NumeroRevisione";
            public const string FirmaDigitale = "FirmaDigitale";
            public const string SerieProtocollo = "SerieProtocollo";
            public const string NumeroProtocollo = "NumeroProtocollo";
            public const string Evento = "Evento";
            public const string Data = "Data";
            public const string TipoProtocollo = "TipoProtocollo";
		}
		/// <summary>
		/// Names of the string-form date properties defined below; these are properties of the
		/// class, not table columns.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataCreazione_Str = "DataCreazione_Str";
			public const string DataUltimaModifica_Str = "DataUltimaModifica_Str";
			public const string Data_Str = "Data_Str";
		} 
		#region Constructors
		/// <summary>
		/// Sets defaults for a record not yet saved. CodiceDitta, Login, CodiceCategoria, IdCampo,
		/// NomeFileOriginale, Evento, Data and TipoProtocollo stay null, so AddParameters sends
		/// them as DBNull unless they are set. Both dates start at 1 January 1900; the it-IT
		/// culture reads the text day first, which gives that same date here. FirmaDigitale starts
		/// as "N" and the text defaults are a single space, all within the Verifica limits.
		/// </summary>
		public FW_DocumentiRecenti()
		{
			// Stays true until the instance comes from the database; Save and GetSaveCommand read
			// it to choose INSERT or UPDATE.
			_IsNew = true;
			_PathFile = " ";
			_OperatoreCreatore = " ";
			_DataCreazione = ((System.Nullable<System.DateTime>)(System.DateTime.Parse(@"01/01/1900", new System.Globalization.CultureInfo("it-IT", false))));
			_OperatoreUltimaModifica = " ";
			_DataUltimaModifica = ((System.Nullable<System.DateTime>)(System.DateTime.Parse(@"01/01/1900", new System.Globalization.CultureInfo("it-IT", false))));
			_NumeroRevisione = ((System.Nullable<int>)(0));
			_FirmaDigitale = "N";
			_SerieProtocollo = " ";
			_NumeroProtocollo = ((System.Nullable<int>)(0));
		}
		#endregion

		#region Proprietà
		private string _CodiceDitta;
		public string CodiceDitta { get { return _CodiceDitta; } set { _CodiceDitta = value; } }

		private string _Login;
		public string Login { get { return _Login; } set { _Login = value; } }

        private System.Nullable<int> _CodiceCategoria;
        public System.Nullable<int> CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }

        private System.Nullable<int> _IdCampo;
        public System.Nullable<int> IdCampo { get { return _IdCampo; } set { _IdCampo = value; } }

        private string _NomeFileOriginale;
        public string NomeFileOriginale { get { return _NomeFileOriginale; } set { _NomeFileOriginale = value; } }

        private string _PathFile;
        public string PathFile { get { return _PathFile; } set { _PathFile = value; } }

        private string _OperatoreCreatore;
        public string OperatoreCreatore { get { return _OperatoreCreatore; } set { _OperatoreCreatore = value; } }

        private System.Nullable<System.DateTime> _DataCreazione;
        public System.Nullable<System.DateTime> DataCreazione { get { return _DataCreazione; } set { _DataCreazione = value; } }
        /// <summary>
        /// Text view of DataCreazione. Both accessors go through TnetConvert and share the
        /// _DataCreazione field with the nullable property, so setting either one changes the
        /// other.
        /// </summary>
        public string DataCreazione_Str { get { return TnetConvert.ToDataString(_DataCreazione); } set { _DataCreazione = TnetConvert.ToDatetimeOrNull(value); } }
        private string _OperatoreUltimaModifica;
        public string OperatoreUltimaModifica { get { return _OperatoreUltimaModifica; } set { _OperatoreUltimaModifica = value; } }

        private System.Nullable<System.DateTime> _DataUltimaModifica;
        public System.Nullable<System.DateTime> DataUltimaModifica { get { return _DataUltimaModifica; } set { _DataUltimaModifica = value; } }
        /// <summary>
        /// Same pairing as DataCreazione_Str, over _DataUltimaModifica.
        /// </summary>
        public string DataUltimaModifica_Str { get { return TnetConvert.ToDataString(_DataUltimaModifica); } set { _DataUltimaModifica = TnetConvert.ToDatetimeOrNull(value); } }
        private System.Nullable<int> _NumeroRevisione;
        public System.Nullable<int> NumeroRevisione { get { return _NumeroRevisione; } set { _NumeroRevisione = value; } }

        private string _FirmaDigitale;
        public string FirmaDigitale { get { return _FirmaDigitale; } set { _FirmaDigitale = value; } }

        private string _SerieProtocollo;
        public string SerieProtocollo { get { return _SerieProtocollo; } set { _SerieProtocollo = value; } }

        private System.Nullable<int> _NumeroProtocollo;
        public System.Nullable<int> NumeroProtocollo { get { return _NumeroProtocollo; } set { _NumeroProtocollo = value; } }

        private string _Evento;
        public string Evento { get { return _Evento; } set { _Evento = value; } }

        private System.Nullable<System.DateTime> _Data;
        public System.Nullable<System.DateTime> Data { get { return _Data; } set { _Data = value; } }
        /// <summary>
        /// Same pairing over _Data, the column that the recent-document queries below sort on.
        /// </summary>
        public string Data_Str { get { return TnetConvert.ToDataString(_Data); } set { _Data = TnetConvert.ToDatetimeOrNull(value); } }

        private string _TipoProtocollo;
        public string TipoProtocollo { get { return _TipoProtocollo; } set { _TipoProtocollo = value; } }

		/// <summary>
		/// The NN_ properties give non-nullable values. Convert.ToInt32 on an unset nullable yields
		/// 0, and any conversion error is caught and replaced by 0 for numbers or by 1 January 1900
		/// for dates.
		/// </summary>
		public int NN_CodiceCategoria { get {  try { return Convert.ToInt32(_CodiceCategoria); } catch (Exception ) {  return 0; } } }
 		public int NN_IdCampo { get {  try { return Convert.ToInt32(_IdCampo); } catch (Exception ) {  return 0; } } }
 		public DateTime NN_DataCreazione { get {  try { return Convert.ToDateTime(_DataCreazione); } catch (Exception ) {  return new DateTime(1900,1,1); } } }
 		public DateTime NN_DataUltimaModifica { get {  try { return Convert.ToDateTime(_DataUltimaModifica); } catch (Exception ) {  return new DateTime(1900,1,1); } } }
 		public int NN_NumeroRevisione { get {  try { return Convert.ToInt32(_NumeroRevisione); } catch (Exception ) {  return 0; } } }
 		public int NN_NumeroProtocollo { get {  try { return Convert.ToInt32(_NumeroProtocollo); } catch (Exception ) {  return 0; } } }
 		public DateTime NN_Data { get {  try { return Convert.ToDateTime(_Data); } catch (Exception ) {  return new DateTime(1900,1,1); } } }

        private bool _IsNew;
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion

		#region Metodi Static
		/// <summary>
		/// Builds one entity from the reader's current row. Every listed column must be in the
		/// result, because reading a missing name from SqlDataReader throws. A DBNull column is
		/// skipped and keeps the constructor default: a null PathFile stays " " and a null
		/// FirmaDigitale stays "N". IsNew is cleared at the end so that Save on a loaded entity
		/// updates instead of inserting.
		/// </summary>
		private static FW_DocumentiRecenti GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			FW_DocumentiRecenti ent = new FW_DocumentiRecenti();
			if (rd["CodiceDitta"] != System.DBNull.Value)
			{
				ent.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
            if (rd["Login"] != System.DBNull.Value)
            {
                ent.Login = Convert.ToString(rd["Login"]);
            }
            if (rd["CodiceCategoria"] != System.DBNull.Value)
			{
				ent.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["IdCampo"] != System.DBNull.Value)
			{
				ent.IdCampo = Convert.ToInt32(rd["IdCampo"]);
			}
			if (rd["NomeFileOriginale"] != System.DBNull.Value)
			{
				ent.NomeFileOriginale = Convert.ToString(rd["NomeFileOriginale"]);
			}
			if (rd["PathFile"] != System.DBNull.Value)
			{
				ent.PathFile = Convert.ToString(rd["PathFile"]);
			}
			if (rd["OperatoreCreatore"] != System.DBNull.Value)
			{
				ent.OperatoreCreatore = Convert.ToString(rd["OperatoreCreatore"]);
			}
			if (rd["DataCreazione"] != System.DBNull.Value)
			{
				ent.DataCreazione = Convert.ToDateTime(rd["DataCreazione"]);
			}
			if (rd["OperatoreUltimaModifica"] != System.DBNull.Value)
			{
				ent.OperatoreUltimaModifica = Convert.ToString(rd["OperatoreUltimaModifica"]);
			}
			if (rd["DataUltimaModifica"] != System.DBNull.Value)
			{
				ent.DataUltimaModifica = Convert.ToDateTime(rd["DataUltimaModifica"]);
			}
			if (rd["NumeroRevisione"] != System.DBNull.Value)
			{
				ent.NumeroRevisione = Convert.ToInt32(rd["NumeroRevisione"]);
			}
			if (rd["FirmaDigitale"] != System.DBNull.Value)
			{
				ent.FirmaDigitale = Convert.ToString(rd["FirmaDigitale"]);
			}
			if (rd["SerieProtocollo"] != System.DBNull.Value)
			{
				ent.SerieProtocollo = Convert.ToString(rd["SerieProtocollo"]);
			}
			if (rd["NumeroProtocollo"] != System.DBNull.Value)
			{
				ent.NumeroProtocollo = Convert.ToInt32(rd["NumeroProtocollo"]);
			}
			if (rd["Evento"] != System.DBNull.Value)
			{
				ent.Evento = Convert.ToString(rd["Evento"]);
			}
			if (rd["Data"] != System.DBNull.Value)
			{
				ent.Data = Convert.ToDateTime(rd["Data"]);
			}
			if (rd["TipoProtocollo"] != System.DBNull.Value)
			{
				ent.TipoProtocollo = Convert.ToString(rd["TipoProtocollo"]);
			}
			ent.IsNew = false;
			return ent;
		}

		/// <summary>
		/// Loads every row with no filter, in whatever order the server returns them.
		/// </summary>
		public static FW_DocumentiRecenti_Collection GetAllCollection()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			cmd.CommandText = "SELECT * FROM FW_DocumentiRecenti ";
			return GetByDataReader(cmd);
		}
		public static FW_DocumentiRecenti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			// ColsOrder cannot be sent as a parameter, so it is checked by VerificaOrdinamento and
			// then joined into the SQL text.
			cmd.CommandText = "SELECT * FROM FW_DocumentiRecenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
			return GetByDataReader(cmd);
		}
		public static System.Data.DataTable GetAllDatatable()
		{
			// Same rows as GetAllCollection, returned by TnetSql as a DataTable instead of
			// entities.
			return TnetSql.ExecuteReader("SELECT * FROM FW_DocumentiRecenti");
		}
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Same order check as GetAllCollection_Ord before the text is joined in.
			return TnetSql.ExecuteReader("SELECT * FROM FW_DocumentiRecenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " " );
		}

		/// <summary>
		/// Accepts only a comma-separated list of column names (plain, dotted or bracketed), each
		/// optionally followed by ASC or DESC, for example "[Data] DESC, Login". Anything else
		/// throws ArgumentException. A null or empty
		/// value is returned as given.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Ordinamento non valido");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Runs a caller-built command on a new connection made from TnetSql.ConnectionString and
		/// turns every row into an entity. The finally block closes the reader and the connection
		/// whether the loop ends normally or throws. Any exception during execution or reading is
		/// rethrown as a plain Exception that keeps the message and wraps the original.
		/// </summary>
		public static FW_DocumentiRecenti_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			FW_DocumentiRecenti_Collection coll = new FW_DocumentiRecenti_Collection();
			System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader dr = null;
			cmd.Connection = cn;
			cn.Open();
            // The total for paging is read only once, from the first row, through a
            // totaleRigheQuery column that a paged query can add to its result.
            bool primoGetTotaleRighePaginazione = true;
			try
			{
				dr = cmd.ExecuteReader();
				while (dr.Read()) {
                    if (primoGetTotaleRighePaginazione)
                    {
                        primoGetTotaleRighePaginazione = false;
                        // If that column is missing or does not hold an int, the error is
                        // swallowed and TotaleRighePerPaginazione stays 0, so plain SELECT *
                        // results still load.
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"];
                        }
                        catch (Exception) { }
                    }
                    // The collection keeps the reader's row order, so any ORDER BY in the command
                    // decides the list order.
                    coll.Add(GetByReaderRow(dr));
                }
			}
			catch (System.Data.SqlClient.SqlException ex)
			{
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (dr != null && !dr.IsClosed) dr.Close();
				cn.Close();
				cn.Dispose();
			}
			return coll;
		}

		/// <summary>
		/// Adds an equality filter on each of the four key columns through
		/// FW_DocumentiRecenti_Query and returns the first matching row, or null when nothing
		/// matches.
		/// </summary>
		public static FW_DocumentiRecenti GetByPk(object par_CodiceDitta,object par_Login,object par_CodiceCategoria,object par_IdCampo)
		{
			FW_DocumentiRecenti_Query query = new FW_DocumentiRecenti_Query();
			query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            query.AddWhereUguale("Login", par_Login);
            query.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
            query.AddWhereUguale("IdCampo", par_IdCampo);
            FW_DocumentiRecenti_Collection coll = query.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}
		#endregion

		#region Metodi 
		/// <summary>
		/// Adds all seventeen column parameters, each named after its column with an @ prefix. A
		/// null string or a nullable without a value is sent as DBNull. SqlDbType is set after
		/// construction, so every parameter carries an explicit type (NVarChar, Int or DateTime),
		/// including the DBNull ones. Insert, update and SaveDocRecente share this list, so a new
		/// column must be added both here and in those command texts.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter par;
			if( _CodiceDitta == null)
				par = new System.Data.SqlClient.SqlParameter("@CodiceDitta", System.DBNull.Value);
			else
				par = new System.Data.SqlClient.SqlParameter("@CodiceDitta", _CodiceDitta);
			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
            if (_Login == null)
                par = new System.Data.SqlClient.SqlParameter("@Login", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@Login", _Login);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_CodiceCategoria.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", _CodiceCategoria);
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);
            if (!_IdCampo.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@IdCampo", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@IdCampo", _IdCampo);
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);
            if (_NomeFileOriginale == null)
                par = new System.Data.SqlClient.SqlParameter("@NomeFileOriginale", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@NomeFileOriginale", _NomeFileOriginale);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_PathFile == null)
                par = new System.Data.SqlClient.SqlParameter("@PathFile", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@PathFile", _PathFile);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_OperatoreCreatore == null)
                par = new System.Data.SqlClient.SqlParameter("@OperatoreCreatore", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@OperatoreCreatore", _OperatoreCreatore);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_DataCreazione.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@DataCreazione", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@DataCreazione", _DataCreazione);
            par.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(par);
            if (_OperatoreUltimaModifica == null)
                par = new System.Data.SqlClient.SqlParameter("@OperatoreUltimaModifica", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@OperatoreUltimaModifica", _OperatoreUltimaModifica);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_DataUltimaModifica.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@DataUltimaModifica", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@DataUltimaModifica", _DataUltimaModifica);
            par.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(par);
            if (!_NumeroRevisione.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@NumeroRevisione", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@NumeroRevisione", _NumeroRevisione);
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);
            if (_FirmaDigitale == null)
                par = new System.Data.SqlClient.SqlParameter("@FirmaDigitale", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@FirmaDigitale", _FirmaDigitale);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (_SerieProtocollo == null)
                par = new System.Data.SqlClient.SqlParameter("@SerieProtocollo", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@SerieProtocollo", _SerieProtocollo);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_NumeroProtocollo.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@NumeroProtocollo", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@NumeroProtocollo", _NumeroProtocollo);
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);
            if (_Evento == null)
                par = new System.Data.SqlClient.SqlParameter("@Evento", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@Evento", _Evento);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
            if (!_Data.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@Data", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@Data", _Data);
            par.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(par);
            if (_TipoProtocollo == null)
                par = new System.Data.SqlClient.SqlParameter("@TipoProtocollo", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@TipoProtocollo", _TipoProtocollo);
            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);
		}

		/// <summary>
		/// Verifica runs first, so an over-long value throws before any command is built. The
		/// VALUES list follows the same order as the column list.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO FW_DocumentiRecenti(CodiceDitta, Login, CodiceCategoria, IdCampo, NomeFileOriginale, PathFile, OperatoreCreatore, DataCreazione, OperatoreUltimaModifica, DataUltimaModifica, NumeroRevisione, FirmaDigitale, SerieProtocollo, NumeroProtocollo, Evento, Data, TipoProtocollo) ";
			cmd.CommandText += "VALUES (@CodiceDitta, @Login, @CodiceCategoria, @IdCampo, @NomeFileOriginale, @PathFile, @OperatoreCreatore, @DataCreazione, @OperatoreUltimaModifica, @DataUltimaModifica, @NumeroRevisione, @FirmaDigitale, @SerieProtocollo, @NumeroProtocollo, @Evento, @Data, @TipoProtocollo)";
			return cmd;
		}

        /// <summary>
        /// Runs the insert through TnetSql and returns whatever its ExecuteNonQuery returns; IsNew
        /// is left unchanged.
        /// </summary>
        public int Insert()
        {

            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        
		/// <summary>
		/// Sets the thirteen non-key columns and finds the row by the four key columns, which
		/// appear only in the WHERE clause. Changing a key property before Update therefore targets
		/// a different row instead of changing the stored key. If no row matches, nothing is
		/// written.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE "; 
			cmd.CommandText += "FW_DocumentiRecenti SET";
			cmd.CommandText += " NomeFileOriginale = @NomeFileOriginale";
            cmd.CommandText += ",PathFile = @PathFile";
            cmd.CommandText += ",OperatoreCreatore = @OperatoreCreatore";
            cmd.CommandText += ",DataCreazione = @DataCreazione";
            cmd.CommandText += ",OperatoreUltimaModifica = @OperatoreUltimaModifica";
            cmd.CommandText += ",DataUltimaModifica = @DataUltimaModifica";
            cmd.CommandText += ",NumeroRevisione = @NumeroRevisione";
            cmd.CommandText += ",FirmaDigitale = @FirmaDigitale";
            cmd.CommandText += ",SerieProtocollo = @SerieProtocollo";
            cmd.CommandText += ",NumeroProtocollo = @NumeroProtocollo";
            cmd.CommandText += ",Evento = @Evento";
            cmd.CommandText += ",Data = @Data";
            cmd.CommandText += ",TipoProtocollo = @TipoProtocollo";
            cmd.CommandText += " WHERE CodiceDitta = @CodiceDitta AND Login = @Login AND CodiceCategoria = @CodiceCategoria AND IdCampo = @IdCampo";
			return cmd;
		}
		
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

		/// <summary>
		/// Builds parameters for the four key columns only, without AddParameters, and skips
		/// Verifica because no text is written. A key property left null sends DBNull, and under
		/// SQL Server's default ANSI_NULLS setting "= NULL" matches no row.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			System.Data.SqlClient.SqlParameter par;

			if( _CodiceDitta == null)
				par = new System.Data.SqlClient.SqlParameter("@CodiceDitta", System.DBNull.Value);
			else
				par = new System.Data.SqlClient.SqlParameter("@CodiceDitta", _CodiceDitta);

			par.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par);

            if (_Login == null)
                par = new System.Data.SqlClient.SqlParameter("@Login", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@Login", _Login);

            par.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par);

            if (!_CodiceCategoria.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@CodiceCategoria", _CodiceCategoria);

            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            if (!_IdCampo.HasValue)
                par = new System.Data.SqlClient.SqlParameter("@IdCampo", System.DBNull.Value);
            else
                par = new System.Data.SqlClient.SqlParameter("@IdCampo", _IdCampo);

            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            cmd.CommandText = "DELETE FW_DocumentiRecenti WHERE CodiceDitta = @CodiceDitta AND Login = @Login AND CodiceCategoria = @CodiceCategoria AND IdCampo = @IdCampo";
			return cmd;
		}
		
		/// <summary>
		/// Returns the result of TnetSql.ExecuteNonQuery.
		/// </summary>
		public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

		/// <summary>
		/// Inserts when IsNew is true and updates otherwise. Save does not clear IsNew after an
		/// insert, so a second Save on the same new instance inserts again.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}

		/// <summary>
		/// Makes the same choice as Save but returns the checked command without running it,
		/// leaving the connection and the execution to the caller.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		/// <summary>
		/// Checks each text field against its column limit and throws on the first one that is too
		/// long. Null and empty strings pass, and numeric and date fields are not checked. For
		/// example, FirmaDigitale = "SI" has length 2 and fails its limit of 1. These limits must
		/// stay in step with GetLength.
		/// </summary>
		void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodiceDitta))
			{
				if (_CodiceDitta.Length > 15)
				{
					throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
				}
			}
            if (!string.IsNullOrEmpty(_Login))
            {
                if (_Login.Length > 50)
                {
                    throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_NomeFileOriginale))
			{
				if (_NomeFileOriginale.Length > 200)
				{
					throw new Exception("Campo NomeFileOriginale: la lunghezza eccede i 200 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_PathFile))
			{
				if (_PathFile.Length > 255)
				{
					throw new Exception("Campo PathFile: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_OperatoreCreatore))
			{
				if (_OperatoreCreatore.Length > 40)
				{
					throw new Exception("Campo OperatoreCreatore: la lunghezza eccede i 40 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_OperatoreUltimaModifica))
			{
				if (_OperatoreUltimaModifica.Length > 40)
				{
					throw new Exception("Campo OperatoreUltimaModifica: la lunghezza eccede i 40 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_FirmaDigitale))
			{
				if (_FirmaDigitale.Length > 1)
				{
					throw new Exception("Campo FirmaDigitale: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_SerieProtocollo))
			{
				if (_SerieProtocollo.Length > 50)
				{
					throw new Exception("Campo SerieProtocollo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}

			if (!string.IsNullOrEmpty(_Evento))
			{
				if (_Evento.Length > 50)
				{
					throw new Exception("Campo Evento: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_TipoProtocollo))
			{
				if (_TipoProtocollo.Length > 50)
				{
					throw new Exception("Campo TipoProtocollo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
		}

		/// <summary>
		/// Returns the maximum length of a text column, matched by exact, case-sensitive name,
		/// using the same limits as Verifica. Numeric, date or unknown names return -1:
		/// GetLength("Data") and GetLength("login") both return -1.
		/// </summary>
		public static int GetLength(string campo)
		{
            if (campo == "CodiceDitta")
            {
                return 15;
            }
            if (campo == "Login")
            {
                return 50;
            }
            if (campo == "NomeFileOriginale")
			{
				return 200;
			}
			if (campo == "PathFile")
			{
				return 255;
			}
			if (campo == "OperatoreCreatore")
			{
				return 40;
			}
			if (campo == "OperatoreUltimaModifica")
			{
				return 40;
			}
			if (campo == "FirmaDigitale")
			{
				return 1;
			}
			if (campo == "SerieProtocollo")
			{
				return 50;
			}
			if (campo == "Evento")
			{
				return 50;
			}
			if (campo == "TipoProtocollo")
			{
				return 50;
			}
			return -1;
		}
        #endregion


        /// <summary>
        /// Inserts or refreshes this login's entry for a document, then copies the file details to
        /// every row for the same document. When GetByPk finds no row, this whole instance is
        /// inserted, and Verifica checks it.
        /// </summary>
        public void SaveDocRecente()
        {
            FW_DocumentiRecenti fdr = GetByPk(CodiceDitta, Login, CodiceCategoria, IdCampo);
            if (fdr == null)
            {
                Insert();
            }
            else
            {
                // Only these three values move onto the stored row. Its stored creator, revision
                // and protocol fields are kept, and it is checked by its own Verifica when Update
                // runs.
                fdr.Data = Data;
                fdr.Evento = Evento;
                fdr.PathFile = PathFile;
                fdr.Update();
            }
            // Runs after either branch, with this instance's values. The WHERE clause leaves out
            // Login, so NomeFileOriginale, PathFile, the creator and modifier fields, the
            // revision, the signature and the protocol series and number are overwritten on every
            // row that has the same CodiceDitta, CodiceCategoria and IdCampo, for all logins.
            // Evento, Data and TipoProtocollo are not in the SET list, so each row keeps its own.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE "; 
			cmd.CommandText += "FW_DocumentiRecenti SET";
			cmd.CommandText += " NomeFileOriginale = @NomeFileOriginale";
            cmd.CommandText += ",PathFile = @PathFile";
            cmd.CommandText += ",OperatoreCreatore = @OperatoreCreatore";
            cmd.CommandText += ",DataCreazione = @DataCreazione";
            cmd.CommandText += ",OperatoreUltimaModifica = @OperatoreUltimaModifica";
            cmd.CommandText += ",DataUltimaModifica = @DataUltimaModifica";
            cmd.CommandText += ",NumeroRevisione = @NumeroRevisione";
            cmd.CommandText += ",FirmaDigitale = @FirmaDigitale";
            cmd.CommandText += ",SerieProtocollo = @SerieProtocollo";
            cmd.CommandText += ",NumeroProtocollo = @NumeroProtocollo";
            cmd.CommandText += " WHERE CodiceDitta = @CodiceDitta "; 
            cmd.CommandText +=" AND CodiceCategoria = @CodiceCategoria";
            cmd.CommandText += " AND IdCampo = @IdCampo" ;
            TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Returns the newest entries of one login within one CodiceDitta, sorted by Data
        /// descending. A numRecord of 0 means 20, so GetByDittaLogin(ditta, user, 0) reads TOP 20.
        /// numRecord is an int, so only digits reach the SQL text, while the company code and the
        /// login are sent as parameters.
        /// </summary>
        public static FW_DocumentiRecenti_Collection GetByDittaLogin(object par_CodiceDitta, object par_Login, int numRecord)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter parCodiceDitta = new System.Data.SqlClient.SqlParameter("@CodiceDitta",par_CodiceDitta);
            parCodiceDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(parCodiceDitta);
            System.Data.SqlClient.SqlParameter parlogin = new System.Data.SqlClient.SqlParameter("@Login", par_Login);
            parlogin.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(parlogin);
            if (numRecord == 0)
                numRecord = 20;
            cmd.CommandText = "SELECT TOP " + numRecord.ToString() + " * FROM FW_DocumentiRecenti where CodiceDitta=@CodiceDitta and Login=@Login  ORDER BY  Data  DESC";
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// Same newest-first list, fixed at 20 rows, for one login across all CodiceDitta values.
        /// </summary>
        public static FW_DocumentiRecenti_Collection GetByLogin(object par_Login)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter parlogin = new System.Data.SqlClient.SqlParameter("@Login", par_Login);
            parlogin.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(parlogin);
            cmd.CommandText = "SELECT TOP 20 * FROM FW_DocumentiRecenti where Login=@Login  ORDER BY  Data  DESC";
            return GetByDataReader(cmd);
        }
    }

	/// <summary>
	/// Summary for FW_DocumentiRecenti_Collection
	/// </summary>
	[System.Serializable()]
	public class FW_DocumentiRecenti_Collection : System.Collections.Generic.List<FW_DocumentiRecenti>
	{ 
        /// <summary>
        /// Backing field for TotaleRighePerPaginazione. It is 0 unless GetByDataReader read an int
        /// totaleRigheQuery value from the first row.
        /// </summary>
        private int _totaleRighePerPaginazione;

		public FW_DocumentiRecenti_Collection() 
		{
		}
        /// <summary>
        /// The total row count reported by a paged query, as distinct from Count, which is the
        /// number of rows actually loaded into this list.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
	}
}
