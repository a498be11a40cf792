using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.Model.DB
{
	/// <summary>
	/// Mappa la tabella: FormatiFogli.
	/// </summary>
	
	public class FormatiFogli_Validation
	{

		/// <summary>
		/// Has no members; it exists only under this name.
		/// </summary>
		public FormatiFogli_Validation()
		{
		}
	
	}public class FormatiFogli: EntityGeneric{
		//membri
		private  string _Descrizione;
		private  Nullable<decimal> _Top_mm;
		private  Nullable<decimal> _Left_mm;
		private  Nullable<decimal> _Height_mm;
		private  Nullable<decimal> _Width_mm;
		private  string _ValoreCapabilityTwain;
		
		
		private bool _IsNew;
		
		#region Properties
		/// <summary>
		/// Mappa il campo: Descrizione.
		/// </summary>
		public string Descrizione{
			get {return _Descrizione;}
			set {_Descrizione = value;}
		}
		/// <summary>
		/// Mappa il campo: Top_mm.
		/// </summary>
		public Nullable<decimal> Top_mm{
			get {return _Top_mm;}
			set {_Top_mm = value;}
		}
		/// <summary>
		/// Mappa il campo: Left_mm.
		/// </summary>
		public Nullable<decimal> Left_mm{
			get {return _Left_mm;}
			set {_Left_mm = value;}
		}
		/// <summary>
		/// Mappa il campo: Height_mm.
		/// </summary>
		public Nullable<decimal> Height_mm{
			get {return _Height_mm;}
			set {_Height_mm = value;}
		}
		/// <summary>
		/// Mappa il campo: Width_mm.
		/// </summary>
		public Nullable<decimal> Width_mm{
			get {return _Width_mm;}
			set {_Width_mm = value;}
		}
		/// <summary>
		/// Mappa il campo: ValoreCapabilityTwain.
		/// </summary>
		public string ValoreCapabilityTwain{
			get {return _ValoreCapabilityTwain;}
			set {_ValoreCapabilityTwain = value;}
		}
		
		/// <summary>
		/// Convert.ToDecimal on a null decimal? returns 0, so a missing measure reads as 0; the
		/// catch only covers conversion failures.
		/// </summary>
		public decimal NN_Top_mm	{ 			get			{ 				try 				{ 					return Convert.ToDecimal(_Top_mm); 				} 				catch 				{ 					return 0; 				} 			} 		} 			public decimal NN_Left_mm	{ 			get			{ 				try 				{ 					return Convert.ToDecimal(_Left_mm); 				} 				catch 				{ 					return 0; 				} 			} 		} 			public decimal NN_Height_mm	{ 			get			{ 				try 				{ 					return Convert.ToDecimal(_Height_mm); 				} 				catch 				{ 					return 0; 				} 			} 		} 			public decimal NN_Width_mm	{ 			get			{ 				try 				{ 					return Convert.ToDecimal(_Width_mm); 				} 				catch 				{ 					return 0; 				} 			} 		} 		
		/// <summary>
		/// restituisce true se è stata creata una nuova istanza in memoria non ancora mappata su database; false se l'istanza è stata pescata dal database.
		/// </summary>
		public bool IsNew{ 			get{return _IsNew;}			set{_IsNew = value;}		} 		
		#endregion
		//costruttori

		public struct Columns{ 			public const string Descrizione = "Descrizione" ; 			public const string Top_mm = "Top_mm" ; 			public const string Left_mm = "Left_mm" ; 			public const string Height_mm = "Height_mm" ; 			public const string Width_mm = "Width_mm" ; 			public const string ValoreCapabilityTwain = "ValoreCapabilityTwain" ;  		}
		/// <summary>
		/// Defaults give zero margins and size and an empty capability string; Descrizione, the
		/// key, stays null until it is set.
		/// </summary>
		public FormatiFogli()
		{
			// A new instance is inserted, not updated, by Save.
			_IsNew = true;
			
			_Top_mm = 0;
			_Left_mm = 0;
			_Height_mm = 0;
			_Width_mm = 0;
			_ValoreCapabilityTwain = "";
		}
		
		/// <summary>
		/// Mappa la riga del database nell'istanza di tipo  FormatiFogli.
		/// </summary>
		/// <param name="rd">SqlDataReader contenente i campi del database.</param>
		/// <returns>Restituisce l'istanza di tipo  FormatiFogli </returns>

		private static FormatiFogli GetByReaderRow(SqlDataReader rd)
		{
			FormatiFogli item = new FormatiFogli();
			
			if (rd["Descrizione"] != DBNull.Value) item.Descrizione = Convert.ToString(rd["Descrizione"]);
			// Read as decimal but written as Float by AddParameters and typed Float in the query
			// map, so values pass through floating point on each save.
			if (rd["Top_mm"] != DBNull.Value) item.Top_mm = Convert.ToDecimal(rd["Top_mm"]);
			if (rd["Left_mm"] != DBNull.Value) item.Left_mm = Convert.ToDecimal(rd["Left_mm"]);
			if (rd["Height_mm"] != DBNull.Value) item.Height_mm = Convert.ToDecimal(rd["Height_mm"]);
			if (rd["Width_mm"] != DBNull.Value) item.Width_mm = Convert.ToDecimal(rd["Width_mm"]);
			if (rd["ValoreCapabilityTwain"] != DBNull.Value) item.ValoreCapabilityTwain = Convert.ToString(rd["ValoreCapabilityTwain"]);
			// Loaded rows are marked as existing so that Save updates them.
			item.IsNew = false;
			
			return item;
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, may pass, because the text is concatenated into
			// ORDER BY; "Descrizione, Width_mm DESC" passes.
			// A null value passes the check and leaves an empty ORDER BY.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Clausola di ordinamento non valida", "ColsOrder");
			return ColsOrder;
		}


		/// <summary>
		/// Restituisce l'istanza della collection  FormatiFogli_Collection contenente tutte lèistanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <returns>FormatiFogli_Collection </returns>
		public static FormatiFogli_Collection GetAllCollection()
		{
			return GetByDataReader(
				new SqlCommand("SELECT * FROM FormatiFogli ")
			);
		}

		/// <summary>
		/// Restituisce l'istanza della collection  FormatiFogli_Collection contenente tutte lèistanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <param name="ColsOrder">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>
		/// <returns>FormatiFogli_Collection </returns>
		public static FormatiFogli_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(
				new SqlCommand("SELECT * FROM FormatiFogli ORDER BY " + VerificaOrdinamento(ColsOrder) + " ")
			);
		}

		/// <summary>
		/// Restituisce l'istanza della collection System.Data.DataTable contenente i dati restituiti dalla query.
		/// </summary>
		/// <returns>System.Data.DataTable </returns>
		public static  DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FormatiFogli");
		}
		
		/// <summary>
		/// Restituisce l'istanza della collection System.Data.DataTable contenente i dati restituiti dalla query.
		/// </summary>
		/// <param name="ColsOrder">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>
		/// <returns>System.Data.DataTable </returns>
		public static  DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			
			return TnetSql.ExecuteReader("SELECT * FROM FormatiFogli ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Restituisce l'istanza della collection  FormatiFogli_Collection contenente tutte le istanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <param name="cmd">SqlCommand per l'estrazione dati.</param>
		/// <returns>FormatiFogli_Collection</returns>
		
		public static FormatiFogli_Collection GetByDataReader(SqlCommand cmd){
			FormatiFogli_Collection Collec = new FormatiFogli_Collection();
			
			// Each call opens and closes its own connection; the command passed in has its
			// Connection replaced.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd= null;
			cmd.Connection = conn;
			conn.Open();
			// The flag makes the total-row reset run only on the first row read; with no rows it
			// never runs and the total stays at 0.
			bool primavoltaPaginazione = true;
			try
			{
				rd = cmd.ExecuteReader();
				
				while(rd.Read()) {
					if(primavoltaPaginazione) {
						primavoltaPaginazione = false;
						try
						{
							Collec.TotaleRighePerPaginazione = 0;
						}
						catch
						{ }
					}
					Collec.Add(GetByReaderRow(rd));
				
				}
			}
			catch(SqlException sqlExc)
			{
				// Both catch blocks wrap the original in a plain Exception, so callers catching
				// SqlException will not catch it; the inner exception keeps the original.
				throw new Exception(sqlExc.Message, sqlExc);
			}
			catch(Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is closed before the connection, and this runs on both success and
				// failure.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return Collec;
		}

		/// <summary>
		/// Restituisce una istanza di tipo FormatiFogli mappata sui parametri passati alla procedura.
		/// </summary>
		/// <returns>
		/// Istanza di tipo FormatiFogli. Se non viene trovata alcuna istanza restituisce null.
		/// </returns>
		
		public static FormatiFogli GetByPk(object par_Descrizione){
			// Descrizione alone is the key; the first matching row is returned, or null when none
			// matches.
			FormatiFogli_Query qry = new FormatiFogli_Query();
			qry.AddWhereUguale("Descrizione", par_Descrizione);

			FormatiFogli_Collection Collec = qry.GetCollection();
			if(Collec.Count > 0) 
				return Collec[0];
			else
				return null;
		}
		
		/// <summary>
		/// Insert and update share these parameters; null fields become DBNull, and the type is set
		/// explicitly so a DBNull value still has one.
		/// </summary>
		void AddParameters(SqlCommand cmd){


			SqlParameter paramDescrizione;
			if(_Descrizione == null) {
				paramDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			} 
			else {
				paramDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			}
			paramDescrizione.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramDescrizione);
			
			SqlParameter paramTop_mm;
			if(_Top_mm == null) {
				paramTop_mm = new SqlParameter("@Top_mm", DBNull.Value);
			} 
			else {
				paramTop_mm = new SqlParameter("@Top_mm", _Top_mm);
			}
			// The decimal measures are sent as Float, which matches the types declared in
			// FormatiFogli_Query.
			paramTop_mm.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(paramTop_mm);
			
			SqlParameter paramLeft_mm;
			if(_Left_mm == null) {
				paramLeft_mm = new SqlParameter("@Left_mm", DBNull.Value);
			} 
			else {
				paramLeft_mm = new SqlParameter("@Left_mm", _Left_mm);
			}
			paramLeft_mm.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(paramLeft_mm);
			
			SqlParameter paramHeight_mm;
			if(_Height_mm == null) {
				paramHeight_mm = new SqlParameter("@Height_mm", DBNull.Value);
			} 
			else {
				paramHeight_mm = new SqlParameter("@Height_mm", _Height_mm);
			}
			paramHeight_mm.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(paramHeight_mm);
			
			SqlParameter paramWidth_mm;
			if(_Width_mm == null) {
				paramWidth_mm = new SqlParameter("@Width_mm", DBNull.Value);
			} 
			else {
				paramWidth_mm = new SqlParameter("@Width_mm", _Width_mm);
			}
			paramWidth_mm.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(paramWidth_mm);
			
			SqlParameter paramValoreCapabilityTwain;
			if(_ValoreCapabilityTwain == null) {
				paramValoreCapabilityTwain = new SqlParameter("@ValoreCapabilityTwain", DBNull.Value);
			} 
			else {
				paramValoreCapabilityTwain = new SqlParameter("@ValoreCapabilityTwain", _ValoreCapabilityTwain);
			}
			paramValoreCapabilityTwain.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramValoreCapabilityTwain);
			
		}
					
		/// <summary>
		/// Restituisce un oggetto SqlCommand per l'inserimento del contenuto dell'istanza nel database.
		/// </summary>
		/// <returns>SqlCommand </returns>
		public SqlCommand GetInsertCommand(){
			// Lengths are checked before the command is built, so an over-long field throws before
			// any database work.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO FormatiFogli(Descrizione, Top_mm, Left_mm, Height_mm, Width_mm, ValoreCapabilityTwain) VALUES (@Descrizione, @Top_mm, @Left_mm, @Height_mm, @Width_mm, @ValoreCapabilityTwain)";
			return cmd;
		}
		
		/// <summary>
		/// Inserisce il contenuto dell'istanza nel database.
		/// </summary>
		/// <returns>Numero delle righe inserite.</returns>
		public int Insert(){
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		

		/// <summary>
		/// Restituisce un oggetto SqlCommand per l'aggiornamento dei dati sul database.
		/// </summary>
		/// <returns>SqlCommand </returns>
		public SqlCommand GetUpdateCommand(){
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// Descrizione is the key in the WHERE and is not among the SET columns, so Update
			// cannot rename a format.
			cmd.CommandText = "UPDATE FormatiFogli SET Top_mm = @Top_mm"
			+",Left_mm = @Left_mm"
			+",Height_mm = @Height_mm"
			+",Width_mm = @Width_mm"
			+",ValoreCapabilityTwain = @ValoreCapabilityTwain WHERE Descrizione = @Descrizione";
			return cmd;
		}
		
		/// <summary>
		///  Esegue l'update sul database.
		/// </summary>
		/// <returns>Numero delle righe aggiornate.</returns>
		public int Update(){
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		
		/// <summary>
		/// Restituisce un oggetto SqlCommand per cancellare l'istanza dal database.
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetDeleteCommand(){
			// Only the key parameter is built, and Verifica is not called. A null Descrizione
			// gives "= NULL" in the WHERE, which deletes nothing.
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramDescrizione;
			if(_Descrizione == null) {
				paramDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			} 
			else {
				paramDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			}
			paramDescrizione.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramDescrizione);

			cmd.CommandText = "DELETE FormatiFogli WHERE Descrizione = @Descrizione";
			return cmd;
		}
		
		/// <summary>
		///  Cancella l'istanza dal database.
		/// </summary>
		/// <returns>Numero delle righe cancellate sul database.</returns>
		public int Delete(){
			 return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Esegue il salvataggio dei dati sul database: inserimento se l'istanza è nuova, altrimenti aggiornamento.
		/// </summary>
		
		public void Save(){
			// IsNew alone chooses INSERT or UPDATE, and it is cleared after an insert, so a
			// second Save updates.
			if (this.IsNew){
				this.Insert();
				this.IsNew = false;
				return;
			}
			
			this.Update();
			
		}
		
		/// <summary>
		/// Restituisce il command object da eseguire per il salvataggio dei dati sul database: inserimento se l'istanza è nuova, altrimenti aggiornamento.
		/// </summary>
		
		public SqlCommand GetSaveCommand(){
			if (this.IsNew){
				return this.GetInsertCommand();
			}
			
			return this.GetUpdateCommand();
		}
			
			
		
		private void Verifica()
		{
			// Null or empty values are not checked; both text columns allow up to 30 characters,
			// so 31 characters throw.
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 30) 
				throw new Exception("Campo Descrizione: la lunghezza eccede i 30 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ValoreCapabilityTwain) && _ValoreCapabilityTwain.Length > 30) 
				throw new Exception("Campo ValoreCapabilityTwain: la lunghezza eccede i 30 caratteri consentiti");
		}
	}

	/// <summary>
	/// Collezione della classe mappata FormatiFogli.
	/// </summary>
	[Serializable()]
	public class FormatiFogli_Collection : List<FormatiFogli>
	{
		/// <summary>
		/// Costruttore di default.
		/// </summary>
		public FormatiFogli_Collection()
		{}

		/// <summary>
		/// Holds a total row count for paging; GetByDataReader only sets it to 0.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione	{ 			get	{ return _totaleRighePerPaginazione; }			set	{ _totaleRighePerPaginazione = value; }		}
	}

	/// <summary>
	/// Gestisce le operazioni richiamabili sulla tabella FormatiFogli.
	/// </summary>

	public class FormatiFogli_Query : EntityQuery{
		/// <summary>
		/// Costruttore della classe FormatiFogliQuery.
		/// </summary>
		public FormatiFogli_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so added filters
			// and paging can use that alias.
			this.select = "SELECT * FROM (SELECT * FROM FormatiFogli) AS FormatiFogli";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FormatiFogli) AS FormatiFogli";
			EntityQuery_ColumnSqlDbType tipiCampi = new EntityQuery_ColumnSqlDbType();
			tipiCampi.Add("Descrizione", SqlDbType.VarChar);
			tipiCampi.Add("Top_mm", SqlDbType.Float);
			tipiCampi.Add("Left_mm", SqlDbType.Float);
			tipiCampi.Add("Height_mm", SqlDbType.Float);
			tipiCampi.Add("Width_mm", SqlDbType.Float);
			tipiCampi.Add("ValoreCapabilityTwain", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = tipiCampi;
		}
		
		/// <summary>
		/// Crea la collezione di FormatiFogli ottenuta attraverso la corrente query.
		/// </summary>

		public FormatiFogli_Collection GetCollection()
		{
			return FormatiFogli.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// Crea la collezione di FormatiFogli ottenuta attraverso la corrente query.
		/// </summary>
		/// <param name="numPagina">Numero di pagina. Compreso fra 1 e n.</param>
		/// <param name="dimPagina">Numero di righe per ciascuna pagina.</param>
		/// <param name="ordineGriglia">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>


		public FormatiFogli_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia){
			return FormatiFogli.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
