using System;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
    ///<summary>
    /// Classe che rappresenta una riga della tabella [AS_ZalveNix_DitteBFDitteImpronta]
    ///</summary>
    public class AS_ZalveNix_DitteBFDitteImpronta : EntityGeneric
    {
        /// <summary>
        /// Nested class per specificare i nomi delle colonne di AS_ZalveNix_DitteBFDitteImpronta
        /// </summary>
        public struct Columns
        {
            public const string CodiceDittaBF = "CodiceDittaBF";
            public const string CodiceAnagrafeDittaImprInf = "CodiceAnagrafeDittaImprInf";
            public const string Predefinito = "Predefinito";
        }

		private string _CodiceDittaBF;
		private string _CodiceAnagrafeDittaImprInf;
		private string _Predefinito;
	
		private bool _IsNew;
	
	
		public string CodiceDittaBF
		{
			get { return _CodiceDittaBF;  }
			set {  _CodiceDittaBF = value; }
		}

		public string CodiceAnagrafeDittaImprInf
		{
			get { return _CodiceAnagrafeDittaImprInf;  }
			set {  _CodiceAnagrafeDittaImprInf = value; }
		}

		public string Predefinito
		{
			get { return _Predefinito;  }
			set {  _Predefinito = value; }
		}




        /// <summary>
        /// nella query con descrizione viene richiesto. non fa parte di datamember
        /// </summary>
        public string DescrDittaImpronta { get; set; }

        /// <summary>
        /// Metodo che restituisce l'oggetto predefinito
        /// </summary>
        public static AS_ZalveNix_DitteBFDitteImpronta GetPredefinitoByCodiceDittaBF(Object par_CodiceDittaBF)
        {
            AS_ZalveNix_DitteBFDitteImpronta_Query q = new AS_ZalveNix_DitteBFDitteImpronta_Query();

            // A company may have several links; the default one is picked by Predefinito equal to
            // 'S', passed as a char.
            q.AddWhereUguale("CodiceDittaBF", par_CodiceDittaBF);
            q.AddWhereUguale("Predefinito", 'S');
            AS_ZalveNix_DitteBFDitteImpronta_Collection col = q.GetCollection();

            // If more than one row is marked 'S', only the first returned is used, in no fixed
            // order.
            if (col != null && col.Count > 0)
                return col[0];
            else
                return null;

        }


        /// <summary>
        /// Metodo che restituisce gli oggetti in relazione
        /// </summary>
        public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetBypar_CodiceAnagrafeDittaImprInf(Object par_CodiceAnagrafeDittaImprInf)
        {
            AS_ZalveNix_DitteBFDitteImpronta_Query q = new AS_ZalveNix_DitteBFDitteImpronta_Query();

            q.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceAnagrafeDittaImprInf);

            return q.GetCollection();

        }

        /// <summary>
        /// Removes every link of a BF company at once, unlike the instance GetDeleteCommand, which
        /// removes one pair.
        /// </summary>
        public static SqlCommand GetDeleteCommand(string nomeDitta)
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter p;
            if (nomeDitta == null) p = new SqlParameter("@Ditta", DBNull.Value);
            else p = new SqlParameter("@Ditta", nomeDitta);
            p.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(p);

            cmd.CommandText = @"DELETE FROM AS_ZalveNix_DitteBFDitteImpronta  WHERE CodiceDittaBF = @Ditta";

            return cmd;
        }






        /// <summary>
        /// Metodo che resituisce le ditte di impronta associate a una ditta BF con la descrizione della ditta di impronta
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetDitteImprontaConDescrizione(string codiceDitta)
        {
            // The inner join drops links whose registry code has no row in
            // AS_ZalveNix_AnagrafiDitte.
            SqlCommand cmd = new SqlCommand("SELECT D.CodiceDittaBF, I.Descrizione DescrDittaImpronta, D.Predefinito, D.CodiceAnagrafeDittaImprInf\r\n" +
                                            "FROM AS_ZalveNix_AnagrafiDitte AS I INNER JOIN AS_ZalveNix_DitteBFDitteImpronta AS D \r\n" +
                                            "    ON I.Codice = D.CodiceAnagrafeDittaImprInf\r\n" +
                                            "WHERE D.CodiceDittaBF = @codiceDitta");

            SqlParameter p;
            p = new SqlParameter("@codiceDitta", codiceDitta);
            p.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(p);

            AS_ZalveNix_DitteBFDitteImpronta_Collection col = GetByDataReader_Descr(cmd);
            // Returns null rather than an empty collection when there are no links, so callers
            // must check for null.
            if (col.Count > 0)
                return col;
            else
                return null;
        }


        /// <summary>
        /// Metodo che esegue una query sulla base dati e restituisce una collection di oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta con la descrizione della ditta di impronta
        /// </summary>
		public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetByDataReader_Descr(SqlCommand cmd)
		{
			AS_ZalveNix_DitteBFDitteImpronta_Collection col = new AS_ZalveNix_DitteBFDitteImpronta_Collection();
			
			// Apro la connessione con il DB
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = cn;
			cn.Open();

	        // Prima riga da leggere per impostare totaleRighePerPaginazione
	        bool firstread = true;

			try
			{
				// Eseguo la query
				rd = cmd.ExecuteReader();
				while(rd.Read()) 
				{
					if (firstread)
					{
						firstread = false;

						// This query has no total-count column, so the paging total is always set
						// to 0.
						try { col.TotaleRighePerPaginazione = 0;}
						catch { }
					}
					
					// Per ogni riga letta dal datareader, viene creato un oggetto di tipo AS_ZalveNix_DitteBFDitteImpronta 
					col.Add(AS_ZalveNix_DitteBFDitteImpronta.GetByReaderRow_Descr(rd));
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
				if (rd != null && ! rd.IsClosed) rd.Close();

				cn.Close();
				cn.Dispose();
			}
			return col;
		}

		/// <summary>
		/// Metodo che popola un'istanza di oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta a partire da una riga del datareader, con la descrizione
		/// </summary>
		private static AS_ZalveNix_DitteBFDitteImpronta GetByReaderRow_Descr(SqlDataReader rd)
		{
			// Builds the base fields first and then adds the description, which exists only in the
			// join query.
			AS_ZalveNix_DitteBFDitteImpronta obj = AS_ZalveNix_DitteBFDitteImpronta.GetByReaderRow(rd);
			if (rd["DescrDittaImpronta"] != System.DBNull.Value)
			    obj.DescrDittaImpronta = Convert.ToString(rd["DescrDittaImpronta"]);

            return obj;
		}


		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		/// <summary>
		/// Costruttore
		/// </summary>
		public AS_ZalveNix_DitteBFDitteImpronta()
		{
		    _IsNew = true;
            // New links start as non-default "N"; a link becomes the default only when Predefinito
            // is set to "S".
            _Predefinito = "N";
		}


		#region Metodi di Persistenza

	    /// <summary>
	    /// Metodo che popola un'istanza di oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta a partire da una riga del datareader
	    /// </summary>
		private static AS_ZalveNix_DitteBFDitteImpronta GetByReaderRow(SqlDataReader rd)
		{
			AS_ZalveNix_DitteBFDitteImpronta obj = new AS_ZalveNix_DitteBFDitteImpronta();
			
			if (rd["CodiceDittaBF"] != System.DBNull.Value)
			    obj.CodiceDittaBF = Convert.ToString(rd["CodiceDittaBF"]);

			if (rd["CodiceAnagrafeDittaImprInf"] != System.DBNull.Value)
			    obj.CodiceAnagrafeDittaImprInf = Convert.ToString(rd["CodiceAnagrafeDittaImprInf"]);

			if (rd["Predefinito"] != System.DBNull.Value)
			    obj.Predefinito = Convert.ToString(rd["Predefinito"]);
	
			obj.IsNew = false;
            return obj;
		}

	    /// <summary>
	    /// Metodo che restituisce la collection di tutti gli oggetti persistenti di tipo AS_ZalveNix_DitteBFDitteImpronta 
	    /// </summary>
		public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetAllCollection()
		{
		  return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_DitteBFDitteImpronta "));
		}

		/// <summary>
		/// Metodo che restituisce la collection di tutti gli oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta presenti nel DB ordinati
		/// </summary>
        /// <param name="ColsOrder">Stringa di ordinamento</param>
        public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_DitteBFDitteImpronta" +
                                                " ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Metodo che restituisce la collection di tutti gli oggetti persistenti nella tabella AS_ZalveNix_DitteBFDitteImpronta in una DataTable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_DitteBFDitteImpronta");
        }

        /// <summary>
        /// Metodo che restituisce la collection di tutti gli oggetti persistenti ordinati nella tabella AS_ZalveNix_DitteBFDitteImpronta in una DataTable
        /// </summary>
        /// <param name="ColsOrder">Stringa di ordinamento</param>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_DitteBFDitteImpronta" +
				                         " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Metodo che verifica che la stringa di ordinamento contenga solo nomi di colonna, virgole e spazi
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
                throw new ArgumentException("Stringa di ordinamento non valida", "ColsOrder");
            return ColsOrder;
        }

      /// <summary>
      /// Metodo che esegue una query sulla base dati e restituisce una collection di oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta
      /// </summary>
		public static AS_ZalveNix_DitteBFDitteImpronta_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_ZalveNix_DitteBFDitteImpronta_Collection col = new AS_ZalveNix_DitteBFDitteImpronta_Collection();
			
			// Apro la connessione con il DB
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = cn;
			cn.Open();

	        // Prima riga da leggere per impostare totaleRighePerPaginazione
	        bool firstread = true;

			try
			{
				// Eseguo la query
				rd = cmd.ExecuteReader();
				while(rd.Read()) 
				{
					if (firstread)
					{
						firstread = false;

						// The paging total is always 0 here; a totaleRigheQuery column is never
						// read.
						try { col.TotaleRighePerPaginazione = 0;}
						catch { }
					}
					
					// Per ogni riga letta dal datareader, viene creato un oggetto di tipo AS_ZalveNix_DitteBFDitteImpronta 
					col.Add(AS_ZalveNix_DitteBFDitteImpronta.GetByReaderRow(rd));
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
				if (rd != null && ! rd.IsClosed) rd.Close();

				cn.Close();
				cn.Dispose();
			}
			return col;
		}

			  /// <summary>
			  /// Metodo che restituisce un oggetto di tipo AS_ZalveNix_DitteBFDitteImpronta, cercandolo per chiave primaria
			  /// </summary>
			  public static AS_ZalveNix_DitteBFDitteImpronta GetByPk(
				  object par_CodiceDittaBF,
				  object par_CodiceAnagrafeDittaImprInf )
			  {
					    // Istanzio una collection di oggetti di tipo AS_ZalveNix_DitteBFDitteImpronta 
						AS_ZalveNix_DitteBFDitteImpronta_Query q = new AS_ZalveNix_DitteBFDitteImpronta_Query();

                        // The primary key is the pair of company code and registry code; both are
                        // needed to identify one row.
                        q.AddWhereUguale("CodiceDittaBF", par_CodiceDittaBF);
                        q.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceAnagrafeDittaImprInf);
					  AS_ZalveNix_DitteBFDitteImpronta_Collection col = q.GetCollection();
					  if (col.Count > 0)
					    return col[0];
					  else
						return null;

			  }



		/// <summary>
		/// Metodo privato che definisce i parametri utilizzati dai metodi di persistenza
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

		    SqlParameter pCodiceDittaBF;
		    if (_CodiceDittaBF == null) 
				pCodiceDittaBF = new SqlParameter("@CodiceDittaBF", DBNull.Value);
			else 
				pCodiceDittaBF = new SqlParameter("@CodiceDittaBF", _CodiceDittaBF);
			// Parameters are VarChar here, while AS_FormatoConservazione uses NVarChar.
			pCodiceDittaBF.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(pCodiceDittaBF);

			SqlParameter pCodiceAnagrafeDittaImprInf;
			if (_CodiceAnagrafeDittaImprInf == null) 
				pCodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			else 
				pCodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
			pCodiceAnagrafeDittaImprInf.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(pCodiceAnagrafeDittaImprInf);

			SqlParameter pPredefinito;
			if (_Predefinito == null) 
				pPredefinito = new SqlParameter("@Predefinito", DBNull.Value);
			else 
				pPredefinito = new SqlParameter("@Predefinito", _Predefinito);
			pPredefinito.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(pPredefinito);
		}

		/// <summary>
		/// Metodo che definisce il comando di insert dell'oggetto corrente
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = @"INSERT INTO AS_ZalveNix_DitteBFDitteImpronta(CodiceDittaBF, CodiceAnagrafeDittaImprInf, Predefinito) VALUES (@CodiceDittaBF, @CodiceAnagrafeDittaImprInf, @Predefinito)";
			
			return cmd;
		}
		
		/// <summary>
		/// Metodo che esegue il comando di insert dell'oggetto corrente
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Metodo che definisce il comando di update dell'oggetto corrente
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Only Predefinito can change; both key columns identify the row. Setting one link to
			// "S" does not clear other defaults of the same company.
			cmd.CommandText =   @"UPDATE AS_ZalveNix_DitteBFDitteImpronta " +
                                @"SET Predefinito = @Predefinito " +
                                @"WHERE CodiceDittaBF = @CodiceDittaBF AND CodiceAnagrafeDittaImprInf = " +
                                @"@CodiceAnagrafeDittaImprInf";

			return cmd;

		}

		/// <summary>
		/// Metodo che esegue il comando di update dell'oggetto corrente
		/// </summary>
		public int Update()
		{

			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Metodo che definisce il comando di cancellazione su DB dell'oggetto corrente
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter pCodiceDittaBF;
			if (_CodiceDittaBF == null) 
				pCodiceDittaBF = new SqlParameter("@CodiceDittaBF", DBNull.Value);
			else 
				pCodiceDittaBF = new SqlParameter("@CodiceDittaBF", _CodiceDittaBF);
			pCodiceDittaBF.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(pCodiceDittaBF);

			SqlParameter pCodiceAnagrafeDittaImprInf;
			if (_CodiceAnagrafeDittaImprInf == null) 
				pCodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", DBNull.Value);
			else 
				pCodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
			pCodiceAnagrafeDittaImprInf.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(pCodiceAnagrafeDittaImprInf);

            cmd.CommandText = @"DELETE AS_ZalveNix_DitteBFDitteImpronta WHERE CodiceDittaBF = @CodiceDittaBF" +
                              @" AND CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf";

			return cmd;
		}

		/// <summary>
		/// Metodo che esegue il comando di delete su DB dell'oggetto corrente
		/// </summary>
		public int Delete()
		{

            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

    /// <summary>
    /// Metodo che salva su DB (INSERT o UPDATE) l'oggetto corrente
    /// </summary>
		public void Save()
		{
			if (IsNew) Insert();
			else Update();
		}

    /// <summary>
    /// Metodo che definisce il comando di salvataggio su DB (INSERT o UPDATE) dell' oggetto corrente
    /// </summary>
    public SqlCommand GetSaveCommand()
    {
      if (IsNew) return GetInsertCommand();
      else return GetUpdateCommand();
    }

		/// <summary>
		/// Metodo che effettua controlli di validità e business sugli attributi dell'oggetto corrente
		/// </summary>
		private void Verifica()
		{
			// Maximum lengths: CodiceDittaBF 15, CodiceAnagrafeDittaImprInf 20, Predefinito 1.
			// They must stay consistent with GetLength.
			if (!string.IsNullOrEmpty(_CodiceDittaBF) && _CodiceDittaBF.Length > 15)
				throw new Exception("Campo CodiceDittaBF: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodiceAnagrafeDittaImprInf) && _CodiceAnagrafeDittaImprInf.Length > 20)
				throw new Exception("Campo CodiceAnagrafeDittaImprInf: la lunghezza eccede i 20 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Predefinito) && _Predefinito.Length > 1)
				throw new Exception("Campo Predefinito: la lunghezza eccede i 1 caratteri consentiti");
		}


		/// <summary>
		/// Metodo statico per ottenere la lunghezza dei campi di tipo string di AS_ZalveNix_DitteBFDitteImpronta
		/// </summary>
		public static int GetLength(string campo)
		{
			switch (campo)
			{
				case "CodiceDittaBF":
					return 15;
				case "CodiceAnagrafeDittaImprInf":
					return 20;
				case "Predefinito":
					return 1;
				default:
					return -1;
			}
		}

		#endregion

  }

}
