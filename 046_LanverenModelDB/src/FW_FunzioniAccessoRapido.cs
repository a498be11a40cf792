/*
 * Maps rows of the FW_FunzioniAccessoRapido table to objects and back. Reads go through
 * GetByDataReader, which runs a command on its own connection and turns each row into an instance
 * via GetByReaderRow, marked as not new. Writes build parameterised INSERT, UPDATE or DELETE
 * commands from the instance fields and hand them to TnetSql. IsNew is the shared state that
 * decides whether Save and GetSaveCommand insert or update, and Verifica checks string lengths
 * before either of those commands is built. A per-user query returns the user's shortcuts with a
 * language-resolved description and falls back to a default set.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	 ///<Summary>
	 ///classe generata automaticamente: rappresenta la tabella FW_FunzioniAccessoRapido
	 /// </Summary>
	 public class FW_FunzioniAccessoRapido : EntityGeneric
	 {
		 /// <summary>
		 /// Column names as constants; GetOrderBy uses them as the list of sortable columns and
		 /// GetByPk uses one for the key filter.
		 /// </summary>
		 public struct Columns
			 {
			 	public const string ID_FunzioneAccessoRapido = "ID_FunzioneAccessoRapido";
			 	public const string CodiceAccessoRapido = "CodiceAccessoRapido";
			 	public const string TestoAccessoRapido = "TestoAccessoRapido";
			 	public const string FunzioneAccessoRapido = "FunzioneAccessoRapido";
			 	public const string IdMessaggio = "IdMessaggio";
			 	public const string VisualizzaDefault = "VisualizzaDefault";
			 	public const string NomeRisorsaImg = "NomeRisorsaImg";
			 	public const string NomeMenu = "NomeMenu";
		 }

		 /// <summary>
		 /// Backing fields for the eight columns; AddParameters sends a null field as DBNull.
		 /// </summary>
		 private int? _ID_FunzioneAccessoRapido;
		 private string _CodiceAccessoRapido;
		 private string _TestoAccessoRapido;
		 private string _FunzioneAccessoRapido;
		 private Guid? _IdMessaggio;
		 private string _VisualizzaDefault;
		 private string _NomeRisorsaImg;
		 private string _NomeMenu;
		 /// <summary>
		 /// True from the constructor until the object is loaded by GetByReaderRow or inserted
		 /// through Save; it decides between insert and update.
		 /// </summary>
		 private bool _IsNew;

		 public int? ID_FunzioneAccessoRapido
			 {
			 	get { return _ID_FunzioneAccessoRapido; }
			 	set { _ID_FunzioneAccessoRapido = value; }
		 }

	public string CodiceAccessoRapido
			 {
			 	get { return _CodiceAccessoRapido; }
			 	set { _CodiceAccessoRapido = value; }
		 }

	public string TestoAccessoRapido
			 {
			 	get { return _TestoAccessoRapido; }
			 	set { _TestoAccessoRapido = value; }
		 }

	public string FunzioneAccessoRapido
			 {
			 	get { return _FunzioneAccessoRapido; }
			 	set { _FunzioneAccessoRapido = value; }
		 }

	public Guid? IdMessaggio
			 {
			 	get { return _IdMessaggio; }
			 	set { _IdMessaggio = value; }
		 }

	public string VisualizzaDefault
			 {
			 	get { return _VisualizzaDefault; }
			 	set { _VisualizzaDefault = value; }
		 }

	public string NomeRisorsaImg
			 {
			 	get { return _NomeRisorsaImg; }
			 	set { _NomeRisorsaImg = value; }
		 }

	public string NomeMenu
			 {
			 	get { return _NomeMenu; }
			 	set { _NomeMenu = value; }
		 }

		 /// <summary>
		 /// Returns the key as a plain int; a null key converts to 0, and any conversion failure is
		 /// caught and also gives 0.
		 /// </summary>
		 public int NN_ID_FunzioneAccessoRapido
		 {
		 	get
		 	    { 
				 try 
				        { 
				            return Convert.ToInt32(_ID_FunzioneAccessoRapido); 
				        } 
				        catch 
				        { 
				            return 0; 
				        }
		    }
		 }
		 /// <summary>
		 /// Parses the message id from its string form; when IdMessaggio is null the parse fails
		 /// and the catch returns Guid.Empty.
		 /// </summary>
		 public Guid NN_IdMessaggio
		 {
		 	get
		 	    { 
				 try 
				        { 
				            return new Guid(_IdMessaggio.ToString()); 
				        } 
				        catch 
				        { 
				            return Guid.Empty; 
				        }
		    }
		 }
		 public bool IsNew
			 {
			 	get { return _IsNew; }
			 	set { _IsNew = value; }
			 }
		 

		/// <summary>
		/// VisualizzaDefault starts as "N", so a new entry is not in the fallback list of
		/// GetFunzioniAcccessoRapidoByUtente, which selects only 'S'. NomeRisorsaImg and NomeMenu
		/// start empty, so an insert sends an empty string for them rather than DBNull unless they
		/// are set to null.
		/// </summary>
		public FW_FunzioniAccessoRapido()
		{
			_IsNew = true;	
			this._VisualizzaDefault = "N";
			this._NomeRisorsaImg = "";
			this._NomeMenu = "";
		}
		/// <summary>
		/// Copies one reader row into a new instance, and a DBNull column keeps the constructor
		/// default (VisualizzaDefault stays "N", for example). Every column is read by name, so the
		/// command must return all eight columns; extra columns such as totaleRigheQuery are
		/// ignored.
		/// </summary>
		private static  FW_FunzioniAccessoRapido GetByReaderRow(SqlDataReader rd)
		  	{
		  		FW_FunzioniAccessoRapido row = new FW_FunzioniAccessoRapido();
		  		 if (rd["ID_FunzioneAccessoRapido"] != System.DBNull.Value)
			 	{
		  			row.ID_FunzioneAccessoRapido = Convert.ToInt32(rd["ID_FunzioneAccessoRapido"]);
		  		}
		  		if (rd["CodiceAccessoRapido"] != System.DBNull.Value)
			 	{
		  			row.CodiceAccessoRapido = Convert.ToString(rd["CodiceAccessoRapido"]);
		  		}
		  		if (rd["TestoAccessoRapido"] != System.DBNull.Value)
			 	{
		  			row.TestoAccessoRapido = Convert.ToString(rd["TestoAccessoRapido"]);
		  		}
		  		if (rd["FunzioneAccessoRapido"] != System.DBNull.Value)
			 	{
		  			row.FunzioneAccessoRapido = Convert.ToString(rd["FunzioneAccessoRapido"]);
		  		}
		  		if (rd["IdMessaggio"] != System.DBNull.Value)
			 	{
		  			// The value is converted to a Guid through its string form.
		  			row.IdMessaggio = new Guid(rd["IdMessaggio"].ToString());
		  		}
		  		if (rd["VisualizzaDefault"] != System.DBNull.Value)
			 	{
		  			row.VisualizzaDefault = Convert.ToString(rd["VisualizzaDefault"]);
		  		}
		  		if (rd["NomeRisorsaImg"] != System.DBNull.Value)
			 	{
		  			row.NomeRisorsaImg = Convert.ToString(rd["NomeRisorsaImg"]);
		  		}
		  		if (rd["NomeMenu"] != System.DBNull.Value)
			 	{
		  			row.NomeMenu = Convert.ToString(rd["NomeMenu"]);
		  		}
				// Rows read from the database are existing records, so Save on them runs an
				// update.
				row.IsNew = false;
		  		return row;
		  	}

		  	public static FW_FunzioniAccessoRapido_Collection GetAllCollection()
		   	{
 				return GetByDataReader(new SqlCommand("SELECT * FROM FW_FunzioniAccessoRapido "));
			}

			/// <summary>
			/// ColsOrder is checked and rebuilt by GetOrderBy before it is placed after ORDER BY,
			/// so an unknown column throws ArgumentException here instead of failing in SQL.
			/// </summary>
			public static FW_FunzioniAccessoRapido_Collection GetAllCollection_Ord(string ColsOrder)
		   	{
 				return GetByDataReader(new SqlCommand("SELECT * FROM FW_FunzioniAccessoRapido ORDER BY " + GetOrderBy(ColsOrder) + " "));
			}

		    public static System.Data.DataTable GetAllDatatable()
		    {
		        return TnetSql.ExecuteReader("SELECT * FROM FW_FunzioniAccessoRapido");
		    }

			public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		    {
 		       return TnetSql.ExecuteReader("SELECT * FROM FW_FunzioniAccessoRapido ORDER BY " + GetOrderBy(ColsOrder) + " ");
		    }

			/// <summary>
			/// Turns a comma-separated list of "column [ASC|DESC]" entries into an ORDER BY list.
			/// Each column must match a Columns constant, ignoring case and surrounding brackets,
			/// and is written with its canonical name in brackets. Example: "codiceaccessorapido
			/// desc, [NomeMenu]" becomes "[CodiceAccessoRapido] DESC, [NomeMenu]". Null or empty
			/// input yields one entry with no tokens and throws. A trailing comma, an unknown
			/// column, a direction other than ASC or DESC, or more than two words also throw.
			/// </summary>
			private static string GetOrderBy(string ColsOrder)
			{
				string[] colonne = { Columns.ID_FunzioneAccessoRapido, Columns.CodiceAccessoRapido, Columns.TestoAccessoRapido, Columns.FunzioneAccessoRapido, Columns.IdMessaggio, Columns.VisualizzaDefault, Columns.NomeRisorsaImg, Columns.NomeMenu };
				List<string> parti = new List<string>();
				foreach (string voce in (ColsOrder ?? "").Split(','))
				{
					// A null separator splits on any whitespace, and RemoveEmptyEntries drops
					// repeated spaces, so "Col   DESC" gives two tokens.
					string[] token = voce.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
					string colonna = token.Length > 0 ? Array.Find(colonne, c => string.Equals(c, token[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) : null;
					bool direzioneValida = token.Length == 1 || (token.Length == 2 && (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)));
					if (colonna == null || !direzioneValida)
						throw new ArgumentException("Ordinamento non valido: " + voce.Trim(), "ColsOrder");
					parti.Add("[" + colonna + "]" + (token.Length == 2 ? " " + token[1].ToUpperInvariant() : ""));
				}
				return string.Join(", ", parti);
			}

		  	/// <summary>
		  	/// Runs the command on a new connection built from TnetSql.ConnectionString, replacing
		  	/// any connection the command had, and collects one instance per row. The connection is
		  	/// opened before the try, so a failure to open propagates as is. Errors while reading
		  	/// are rethrown as Exception with the same message and the original as inner exception,
		  	/// and the finally block closes the reader and the connection.
		  	/// </summary>
		  	public static FW_FunzioniAccessoRapido_Collection GetByDataReader(SqlCommand cmd)
		  	{
		  		FW_FunzioniAccessoRapido_Collection result = new FW_FunzioniAccessoRapido_Collection();
		  		SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
		  		SqlDataReader rd = null;
		  		cmd.Connection = cn;
		  		cn.Open();
		  		// Only the first row is probed for the total count, so a query with no rows leaves
		  		// TotaleRighePerPaginazione at 0.
		  		bool totalCountGet = true;

		  		try
		  		{
		  			rd = cmd.ExecuteReader();
		  			while (rd.Read())
		  			{
						if(totalCountGet)
				  		{
							totalCountGet=false;
				  			// When the result has no totaleRigheQuery column, as with the plain
				  			// SELECT * queries here, or the value is not an int, the lookup throws
				  			// and the count stays 0.
				  			try
				  			{
				  				result.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
				  			}
				  			catch
				  			{
                                // ignored
				  			}
				  		}
		  				result.Add(GetByReaderRow(rd));
		  			}
		  		}
		  		catch (SqlException ex)
		  		{
		  			throw new Exception(ex.Message, ex);
		  		}
		  		catch (Exception ex)
		  		{
		  			throw new Exception(ex.Message, ex);
		  		}
		  		finally
		  		{
		  			if (rd != null && !rd.IsClosed) rd.Close();
		  			cn.Close();
		  			cn.Dispose();
		  		}
		  		return result;
		  	}
		
			 /// <summary>
			 /// Filters the key column for equality through the query type and returns the first
			 /// match, or null when no row matches.
			 /// </summary>
			 public static FW_FunzioniAccessoRapido GetByPk(object par_ID_FunzioneAccessoRapido)
		    {
		        FW_FunzioniAccessoRapido_Query q = new FW_FunzioniAccessoRapido_Query();
		                 q.AddWhereUguale(Columns.ID_FunzioneAccessoRapido, par_ID_FunzioneAccessoRapido);
		                FW_FunzioniAccessoRapido_Collection result = q.GetCollection();
		        if (result.Count > 0)
		            return result[0];
		        return null;
		    }


			/// <summary>
			/// Adds all eight parameters with explicit SQL types and maps null fields to DBNull.
			/// Insert and update share this method, so both commands carry every parameter.
			/// </summary>
			private void AddParameters(SqlCommand cmd)
		  	{
		  		SqlParameter p;
		  		if (_ID_FunzioneAccessoRapido == null) {
		  			p = new SqlParameter("@ID_FunzioneAccessoRapido", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@ID_FunzioneAccessoRapido", _ID_FunzioneAccessoRapido);
		  		}

				p.SqlDbType = SqlDbType.Int;
		  		cmd.Parameters.Add(p);

		  		if (_CodiceAccessoRapido == null) {
		  			p = new SqlParameter("@CodiceAccessoRapido", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@CodiceAccessoRapido", _CodiceAccessoRapido);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_TestoAccessoRapido == null) {
		  			p = new SqlParameter("@TestoAccessoRapido", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@TestoAccessoRapido", _TestoAccessoRapido);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_FunzioneAccessoRapido == null) {
		  			p = new SqlParameter("@FunzioneAccessoRapido", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@FunzioneAccessoRapido", _FunzioneAccessoRapido);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_IdMessaggio == null) {
		  			p = new SqlParameter("@IdMessaggio", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@IdMessaggio", _IdMessaggio);
		  		}

				p.SqlDbType = SqlDbType.UniqueIdentifier;
		  		cmd.Parameters.Add(p);

		  		if (_VisualizzaDefault == null) {
		  			p = new SqlParameter("@VisualizzaDefault", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@VisualizzaDefault", _VisualizzaDefault);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_NomeRisorsaImg == null) {
		  			p = new SqlParameter("@NomeRisorsaImg", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@NomeRisorsaImg", _NomeRisorsaImg);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

		  		if (_NomeMenu == null) {
		  			p = new SqlParameter("@NomeMenu", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@NomeMenu", _NomeMenu);
		  		}

				p.SqlDbType = SqlDbType.NVarChar;
		  		cmd.Parameters.Add(p);

			}

			public SqlCommand GetInsertCommand()
		  	{
				 Verifica();
				SqlCommand cmd = new SqlCommand();
		  		AddParameters(cmd);
		  		// The key value comes from the instance, so ID_FunzioneAccessoRapido must be set
		  		// before inserting.
		  		cmd.CommandText = "INSERT INTO FW_FunzioniAccessoRapido(ID_FunzioneAccessoRapido, CodiceAccessoRapido, TestoAccessoRapido, FunzioneAccessoRapido, IdMessaggio, VisualizzaDefault, NomeRisorsaImg, NomeMenu) VALUES (@ID_FunzioneAccessoRapido, @CodiceAccessoRapido, @TestoAccessoRapido, @FunzioneAccessoRapido, @IdMessaggio, @VisualizzaDefault, @NomeRisorsaImg, @NomeMenu)";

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
		  		// The key appears only in the WHERE clause, so the update targets the row with the
		  		// instance's id and never changes the id itself; when no row has that id, 0 rows
		  		// are affected.
		  		cmd.CommandText = "UPDATE FW_FunzioniAccessoRapido SET CodiceAccessoRapido = @CodiceAccessoRapido,TestoAccessoRapido = @TestoAccessoRapido,FunzioneAccessoRapido = @FunzioneAccessoRapido,IdMessaggio = @IdMessaggio,VisualizzaDefault = @VisualizzaDefault,NomeRisorsaImg = @NomeRisorsaImg,NomeMenu = @NomeMenu WHERE ID_FunzioneAccessoRapido = @ID_FunzioneAccessoRapido";

		  		return cmd;
		  	}

			public int Update()
		  	{
		  		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		  	}

			/// <summary>
			/// Builds a delete keyed only on ID_FunzioneAccessoRapido; Verifica is not called
			/// because no other field is sent.
			/// </summary>
			public  SqlCommand GetDeleteCommand()
		  	{
		  		SqlCommand cmd = new SqlCommand();
		  		SqlParameter p;
		  		if (_ID_FunzioneAccessoRapido == null) {
		  			p = new SqlParameter("@ID_FunzioneAccessoRapido", DBNull.Value);
		  		}
		  		else {
		  			p = new SqlParameter("@ID_FunzioneAccessoRapido", _ID_FunzioneAccessoRapido);
		  		}

		  		p.SqlDbType = SqlDbType.Int;
		  		cmd.Parameters.Add(p);
		  		cmd.CommandText = "DELETE FW_FunzioniAccessoRapido WHERE ID_FunzioneAccessoRapido = @ID_FunzioneAccessoRapido";

		  		return cmd;
		  	}

		  	public int Delete()
		  	{
		  		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		  	}

		  	/// <summary>
		  	/// Choose insert or update from IsNew. After an insert IsNew becomes false, so a second
		  	/// Save on the same instance updates.
		  	/// </summary>
		  	public void Save()
		  	{
		  		if (IsNew) {
		  			Insert();
		  			IsNew = false;
		  		}
		  		else {
		  			Update();
		  		}
		  	}
			/// <summary>
			/// Returns the command Save would run but neither executes it nor changes IsNew, so a
			/// caller that runs an insert command obtained here must set IsNew to false itself
			/// before saving again.
			/// </summary>
			public SqlCommand GetSaveCommand()
			{
				if (IsNew) return GetInsertCommand();
				else return GetUpdateCommand();
			}

		  	/// <summary>
		  	/// Enforces column length limits on the string fields, and null or empty strings pass.
		  	/// Example: a 201-character CodiceAccessoRapido throws, while 200 characters pass. Both
		  	/// command builders call it, so Insert, Update, Save and GetSaveCommand fail before
		  	/// touching the database.
		  	/// </summary>
		  	private void Verifica()
		  	{
					if(!string.IsNullOrEmpty(_CodiceAccessoRapido) &&  _CodiceAccessoRapido.Length>200)
						throw new Exception("Campo CodiceAccessoRapido: la lunghezza eccede i 200 caratteri consentiti");
					if(!string.IsNullOrEmpty(_TestoAccessoRapido) &&  _TestoAccessoRapido.Length>100)
						throw new Exception("Campo TestoAccessoRapido: la lunghezza eccede i 100 caratteri consentiti");
					if(!string.IsNullOrEmpty(_FunzioneAccessoRapido) &&  _FunzioneAccessoRapido.Length>500)
						throw new Exception("Campo FunzioneAccessoRapido: la lunghezza eccede i 500 caratteri consentiti");
					if(!string.IsNullOrEmpty(_VisualizzaDefault) &&  _VisualizzaDefault.Length>1)
						throw new Exception("Campo VisualizzaDefault: la lunghezza eccede i 1 caratteri consentiti");
					if(!string.IsNullOrEmpty(_NomeRisorsaImg) &&  _NomeRisorsaImg.Length>100)
						throw new Exception("Campo NomeRisorsaImg: la lunghezza eccede i 100 caratteri consentiti");
					if(!string.IsNullOrEmpty(_NomeMenu) &&  _NomeMenu.Length>200)
						throw new Exception("Campo NomeMenu: la lunghezza eccede i 200 caratteri consentiti");
			}

				/// <summary>
				/// Returns the limits that Verifica applies, matching the column name exactly and
				/// case-sensitively; the key, IdMessaggio and any unknown name give -1.
				/// </summary>
				public static int GetLength(string campo)
				{
					if (campo == "CodiceAccessoRapido")
						return 200;
					if (campo == "TestoAccessoRapido")
						return 100;
					if (campo == "FunzioneAccessoRapido")
						return 500;
					if (campo == "VisualizzaDefault")
						return 1;
					if (campo == "NomeRisorsaImg")
						return 100;
					if (campo == "NomeMenu")
						return 200;
				return -1;
				}

        /// <summary>
        /// Returns the shortcuts assigned to the login. DescrizioneFunzAccRap is taken from the
        /// message text in the requested language, then the base message text, then
        /// TestoAccessoRapido, and the rows are sorted by the ordine column. When the user has no
        /// assigned shortcuts, it returns every entry with VisualizzaDefault 'S', sorted by that
        /// description.
        /// </summary>
        public static DataTable GetFunzioniAcccessoRapidoByUtente(int par_CodLingua, string par_Login)
        {
            DataTable dt_Info = new System.Data.DataTable();
            // Single quotes are doubled so the login fits inside the quoted SQL literal, and a
            // null login becomes an empty one; par_CodLingua is an int and is written as a number.
            string loginSql = (par_Login ?? "").Replace("'", "''");
            dt_Info = TnetSql.ExecuteReader(" select FW_FunzioniAccessoRapido.*"
                                             + "            , isnull(isnull([FW_MessaggiLing].testo, [FW_Messaggi].testo),[FW_FunzioniAccessoRapido].TestoAccessoRapido) as DescrizioneFunzAccRap"
                                             + "       from FW_FunzioniAccessoRapido"
                                             + "            inner join FW_UtenteFunzioneAccessoRapido on[FW_UtenteFunzioneAccessoRapido].ID_FunzioneAccessoRapido=[FW_FunzioniAccessoRapido].ID_FunzioneAccessoRapido"
                                             + "            left outer join[FW_Messaggi] on[FW_FunzioniAccessoRapido].IdMessaggio=[FW_Messaggi].IdMessaggio"
                                             + "            left outer join[FW_MessaggiLing] on[FW_Messaggi].IdMessaggio= FW_MessaggiLing.IdMessaggio"
                                             + "            and FW_MessaggiLing.[CodLingua]=" + par_CodLingua.ToString()
                                             + "       where  FW_UtenteFunzioneAccessoRapido.[Login]='" + loginSql + "'"
                                             + "       order by ordine");

            // A null or empty result means the login has no assigned shortcuts, and the default
            // list is returned instead.
            if (dt_Info != null && dt_Info.Rows.Count > 0)
            {
                return dt_Info;
            }
            else
            {
                return TnetSql.ExecuteReader("         select FW_FunzioniAccessoRapido.*"
                                             + "             , isnull(isnull([FW_MessaggiLing].testo, [FW_Messaggi].testo),[FW_FunzioniAccessoRapido].TestoAccessoRapido) as  DescrizioneFunzAccRap"
                                             + "        from FW_FunzioniAccessoRapido"
                                             + "            left outer join[FW_Messaggi] on[FW_FunzioniAccessoRapido].IdMessaggio=[FW_Messaggi].IdMessaggio "
                                             + "            left outer join[FW_MessaggiLing] on[FW_Messaggi].IdMessaggio= FW_MessaggiLing.IdMessaggio "
                                             + "             and FW_MessaggiLing.[CodLingua]=" + par_CodLingua.ToString()
                                             + "       where VisualizzaDefault = 'S' order by DescrizioneFunzAccRap");
            }
        }


    }
	public class FW_FunzioniAccessoRapido_Validation
	{
	}

    [Serializable()]
    public class FW_FunzioniAccessoRapido_Collection : System.Collections.Generic.List<FW_FunzioniAccessoRapido>
    {
        public FW_FunzioniAccessoRapido_Collection()
        {
        }
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
