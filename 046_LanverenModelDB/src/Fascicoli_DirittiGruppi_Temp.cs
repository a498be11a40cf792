using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.Model.DB
{
	/// <summary>
	/// Mappa la tabella: Fascicoli_DirittiGruppi_Temp.
	/// </summary>
	public class Fascicoli_DirittiGruppi_Temp: EntityGeneric{
		//membri
		private  Nullable<int> _instid;
		private  string _CodGruppo;
		private  Nullable<int> _CodFascicolo;
		private  string _Scrittura;
		
		
		private bool _IsNew;
		
		public struct Columns{ 			public const string instid = "instid" ; 			public const string CodGruppo = "CodGruppo" ; 			public const string CodFascicolo = "CodFascicolo" ; 			public const string Scrittura = "Scrittura" ;  		}
		
		#region Properties
		/// <summary>
		/// Mappa il campo: instid.
		/// </summary>
		public Nullable<int> instid{
			get {return _instid;}
			set {_instid = value;}
		}
		/// <summary>
		/// Mappa il campo: CodGruppo.
		/// </summary>
		public string CodGruppo{
			get {return _CodGruppo;}
			set {_CodGruppo = value;}
		}
		/// <summary>
		/// Mappa il campo: CodFascicolo.
		/// </summary>
		public Nullable<int> CodFascicolo{
			get {return _CodFascicolo;}
			set {_CodFascicolo = value;}
		}
		/// <summary>
		/// Mappa il campo: Scrittura.
		/// </summary>
		public string Scrittura{
			get {return _Scrittura;}
			set {_Scrittura = value;}
		}
		
		/// <summary>
		/// Convert.ToInt32 on a null int? returns 0, so a missing value reads as 0 here instead of
		/// throwing; the catch only covers conversion failures.
		/// </summary>
		public int NN_instid	{ 			get			{ 				try 				{ 					return Convert.ToInt32(_instid); 				} 				catch 				{ 					return 0; 				} 			} 		} 			public int NN_CodFascicolo	{ 			get			{ 				try 				{ 					return Convert.ToInt32(_CodFascicolo); 				} 				catch 				{ 					return 0; 				} 			} 		} 		
		/// <summary>
		/// restituisce true se è stata creata una nuova istanza in memoria non ancora mappata su database; false se l'istanza è stata pescata dal database.
		/// </summary>
		public bool IsNew{ 			get{return _IsNew;}			set{_IsNew = value;}		} 		
		#endregion
		//costruttori

		public Fascicoli_DirittiGruppi_Temp()
		{
			// New instances start as new, so Save inserts them until IsNew is set to false.
			_IsNew = true;
			
			// Default value "S" fits the one-character limit that Verifica enforces on Scrittura.
			_Scrittura = "S";
		}
		
		/// <summary>
		/// Mappa la riga del database nell'istanza di tipo  Fascicoli_DirittiGruppi_Temp.
		/// </summary>
		/// <param name="rd">SqlDataReader contenente i campi del database.</param>
		/// <returns>Restituisce l'istanza di tipo  Fascicoli_DirittiGruppi_Temp </returns>

		private static Fascicoli_DirittiGruppi_Temp GetByReaderRow(SqlDataReader rd)
		{
			Fascicoli_DirittiGruppi_Temp item = new Fascicoli_DirittiGruppi_Temp();
			
			// DBNull columns are skipped, so the field keeps its constructor default; a NULL
			// Scrittura in the row therefore reads back as "S", not null.
			if (rd["instid"] != DBNull.Value) item.instid = Convert.ToInt32(rd["instid"]);
			if (rd["CodGruppo"] != DBNull.Value) item.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			if (rd["CodFascicolo"] != DBNull.Value) item.CodFascicolo = Convert.ToInt32(rd["CodFascicolo"]);
			if (rd["Scrittura"] != DBNull.Value) item.Scrittura = Convert.ToString(rd["Scrittura"]);
			// Rows loaded from the database are marked as existing so that Save issues an UPDATE
			// for them.
			item.IsNew = false;
			
			return item;
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, may pass, because the text is concatenated into
			// ORDER BY; "CodGruppo DESC, instid" passes, "x;
			// DROP" throws. A null value passes the check and leaves an empty ORDER BY.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
				throw new ArgumentException("Clausola di ordinamento non valida", "ColsOrder");
			return ColsOrder;
		}


		/// <summary>
		/// Restituisce l'istanza della collection  Fascicoli_DirittiGruppi_Temp_Collection contenente tutte lèistanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <returns>Fascicoli_DirittiGruppi_Temp_Collection </returns>
		public static Fascicoli_DirittiGruppi_Temp_Collection GetAllCollection()
		{
			return GetByDataReader(
				new SqlCommand("SELECT * FROM Fascicoli_DirittiGruppi_Temp ")
			);
		}

		/// <summary>
		/// Restituisce l'istanza della collection  Fascicoli_DirittiGruppi_Temp_Collection contenente tutte lèistanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <param name="ColsOrder">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>
		/// <returns>Fascicoli_DirittiGruppi_Temp_Collection </returns>
		public static Fascicoli_DirittiGruppi_Temp_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(
				new SqlCommand("SELECT * FROM Fascicoli_DirittiGruppi_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ")
			);
		}

		/// <summary>
		/// Restituisce l'istanza della collection System.Data.DataTable contenente i dati restituiti dalla query.
		/// </summary>
		/// <returns>System.Data.DataTable </returns>
		public static  DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_DirittiGruppi_Temp");
		}
		
		/// <summary>
		/// Restituisce l'istanza della collection System.Data.DataTable contenente i dati restituiti dalla query.
		/// </summary>
		/// <param name="ColsOrder">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>
		/// <returns>System.Data.DataTable </returns>
		public static  DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_DirittiGruppi_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Restituisce l'istanza della collection  Fascicoli_DirittiGruppi_Temp_Collection contenente tutte le istanze mappate sui dati restituite dalla query.
		/// </summary>
		/// <param name="cmd">SqlCommand per l'estrazione dati.</param>
		/// <returns>Fascicoli_DirittiGruppi_Temp_Collection</returns>
		
		public static Fascicoli_DirittiGruppi_Temp_Collection GetByDataReader(SqlCommand cmd){
			Fascicoli_DirittiGruppi_Temp_Collection Collec = new Fascicoli_DirittiGruppi_Temp_Collection();
			
			// Each call opens and closes its own connection; the command passed in has its
			// Connection replaced.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd= null;
			cmd.Connection = conn;
			conn.Open();
			// The flag makes the total-row reset run only on the first row read; with no rows it
			// never runs and the total stays at its default of 0.
			bool primavoltaPaginazione = true;
			try
			{
				rd = cmd.ExecuteReader();
				
				while(rd.Read()) {
					if(primavoltaPaginazione) {
						primavoltaPaginazione = false;
						try
						{
							// The total is always set to 0 here, never to a real count.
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
				// Both catch blocks wrap the original exception in a plain Exception with the same
				// message, so callers catching SqlException will not catch it; the inner exception
				// keeps the original.
				throw new Exception(sqlExc.Message, sqlExc);
			}
			catch(Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is closed before the connection; the finally block runs on both
				// success and failure.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return Collec;
		}

		/// <summary>
		/// Restituisce una istanza di tipo Fascicoli_DirittiGruppi_Temp mappata sui parametri passati alla procedura.
		/// </summary>
		/// <returns>
		/// Istanza di tipo Fascicoli_DirittiGruppi_Temp. Se non viene trovata alcuna istanza restituisce null.
		/// </returns>
		
		public static Fascicoli_DirittiGruppi_Temp GetByPk(object par_instid, object par_CodGruppo, object par_CodFascicolo){
			// The key is all three columns together; any of the three may be passed as an object,
			// and the first match is returned, or null when none.
			Fascicoli_DirittiGruppi_Temp_Query qry = new Fascicoli_DirittiGruppi_Temp_Query();
			qry.AddWhereUguale("instid", par_instid);
			qry.AddWhereUguale("CodGruppo", par_CodGruppo);
			qry.AddWhereUguale("CodFascicolo", par_CodFascicolo);

			Fascicoli_DirittiGruppi_Temp_Collection Collec = qry.GetCollection();
			if(Collec.Count > 0) 
				return Collec[0];
			else
				return null;
		}
		
		/// <summary>
		/// Insert and update share these parameters; null fields become DBNull, and each SqlDbType
		/// is set explicitly so a DBNull value still has a database type.
		/// </summary>
		void AddParameters(SqlCommand cmd){


			SqlParameter paramInstid;
			if(_instid == null) {
				paramInstid = new SqlParameter("@instid", DBNull.Value);
			} 
			else {
				paramInstid = new SqlParameter("@instid", _instid);
			}
			paramInstid.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramInstid);
			
			SqlParameter paramCodGruppo;
			if(_CodGruppo == null) {
				paramCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
			} 
			else {
				paramCodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
			}
			paramCodGruppo.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCodGruppo);
			
			SqlParameter paramCodFascicolo;
			if(_CodFascicolo == null) {
				paramCodFascicolo = new SqlParameter("@CodFascicolo", DBNull.Value);
			} 
			else {
				paramCodFascicolo = new SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			paramCodFascicolo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodFascicolo);
			
			SqlParameter paramScrittura;
			if(_Scrittura == null) {
				paramScrittura = new SqlParameter("@Scrittura", DBNull.Value);
			} 
			else {
				paramScrittura = new SqlParameter("@Scrittura", _Scrittura);
			}
			paramScrittura.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramScrittura);
			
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
			cmd.CommandText = "INSERT INTO Fascicoli_DirittiGruppi_Temp(instid, CodGruppo, CodFascicolo, Scrittura) VALUES (@instid, @CodGruppo, @CodFascicolo, @Scrittura)";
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
			// Only Scrittura is updated; the three key columns are used in the WHERE and cannot be
			// changed through Update.
			cmd.CommandText = "UPDATE Fascicoli_DirittiGruppi_Temp SET Scrittura = @Scrittura WHERE instid = @instid AND CodGruppo = @CodGruppo AND CodFascicolo = @CodFascicolo";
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
			// Builds only the three key parameters; Verifica is not called because no data columns
			// are written. A null key gives "= NULL" in the WHERE, which matches no row.
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramInstid;
			if(_instid == null) {
				paramInstid = new SqlParameter("@instid", DBNull.Value);
			} 
			else {
				paramInstid = new SqlParameter("@instid", _instid);
			}
			paramInstid.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramInstid);

			SqlParameter paramCodGruppo;
			if(_CodGruppo == null) {
				paramCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
			} 
			else {
				paramCodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
			}
			paramCodGruppo.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCodGruppo);

			SqlParameter paramCodFascicolo;
			if(_CodFascicolo == null) {
				paramCodFascicolo = new SqlParameter("@CodFascicolo", DBNull.Value);
			} 
			else {
				paramCodFascicolo = new SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			paramCodFascicolo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodFascicolo);

			cmd.CommandText = "DELETE Fascicoli_DirittiGruppi_Temp WHERE instid = @instid AND CodGruppo = @CodGruppo AND CodFascicolo = @CodFascicolo";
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
			// IsNew alone chooses INSERT or UPDATE; it is reset to false after the insert, so a
			// later Save issues an UPDATE.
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
			// Null or empty values are not length-checked. CodGruppo allows up to 50 characters
			// and Scrittura up to 1, for example "SS" throws.
			if (!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50) 
				throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Scrittura) && _Scrittura.Length > 1) 
				throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
		}
	}

	/// <summary>
	/// Collezione della classe mappata Fascicoli_DirittiGruppi_Temp.
	/// </summary>
	[Serializable()]
	public class Fascicoli_DirittiGruppi_Temp_Collection : List<Fascicoli_DirittiGruppi_Temp>
	{
		/// <summary>
		/// Costruttore di default.
		/// </summary>
		public Fascicoli_DirittiGruppi_Temp_Collection()
		{}

		/// <summary>
		/// Holds a total row count for paging; GetByDataReader only sets it to 0.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione	{ 			get	{ return _totaleRighePerPaginazione; }			set	{ _totaleRighePerPaginazione = value; }		}
	}

	/// <summary>
	/// Gestisce le operazioni richiamabili sulla tabella Fascicoli_DirittiGruppi_Temp.
	/// </summary>

	public class Fascicoli_DirittiGruppi_Temp_Query : EntityQuery{
		/// <summary>
		/// Costruttore della classe Fascicoli_DirittiGruppi_TempQuery.
		/// </summary>
		public Fascicoli_DirittiGruppi_Temp_Query()
		{
			// The table is wrapped in a derived table aliased with its own name, so where and
			// paging clauses added later can use the table name as the alias.
			this.select = "SELECT * FROM (SELECT * FROM Fascicoli_DirittiGruppi_Temp) AS Fascicoli_DirittiGruppi_Temp";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Fascicoli_DirittiGruppi_Temp) AS Fascicoli_DirittiGruppi_Temp";
			EntityQuery_ColumnSqlDbType tipiCampi = new EntityQuery_ColumnSqlDbType();
			tipiCampi.Add("instid", SqlDbType.Int);
			tipiCampi.Add("CodGruppo", SqlDbType.VarChar);
			tipiCampi.Add("CodFascicolo", SqlDbType.Int);
			tipiCampi.Add("Scrittura", SqlDbType.VarChar);
			// The column-to-SqlDbType map is used by the query base to type the where parameters;
			// a column missing from it has no declared type.
			this.ColumnCollectionSqldbtype = tipiCampi;
		}
		
		/// <summary>
		/// Crea la collezione di Fascicoli_DirittiGruppi_Temp ottenuta attraverso la corrente query.
		/// </summary>

		public Fascicoli_DirittiGruppi_Temp_Collection GetCollection()
		{
			return Fascicoli_DirittiGruppi_Temp.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// Crea la collezione di Fascicoli_DirittiGruppi_Temp ottenuta attraverso la corrente query.
		/// </summary>
		/// <param name="numPagina">Numero di pagina. Compreso fra 1 e n.</param>
		/// <param name="dimPagina">Numero di righe per ciascuna pagina.</param>
		/// <param name="ordineGriglia">Elenco di colonne per cui ordinare. Non inserire la clausola ORDER BY</param>


		public Fascicoli_DirittiGruppi_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia){
			// numPagina starts at 1; the paging SQL itself is built in the EntityQuery base.
			return Fascicoli_DirittiGruppi_Temp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
