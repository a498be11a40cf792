/*
 * Maps rows of AS_VisibilitaVerificatore, whose key is the pair CodiceTipoDocumento and Anno (both
 * nullable ints), to objects and writes them back. Reads follow the same path as the other
 * entities: the SELECT getters and GetByPk end in GetByDataReader, which builds each object
 * through GetByReaderRow and marks it as not new. Insert and Update share AddParameters, and Save
 * chooses between them from IsNew. Descrizione is not a column of this table. Only
 * GetAllDatatableWithDesc fills it, by joining AS_TipiDocumento_Testata on Codice.
 */
using System.Data;
using System.Data.SqlClient;
using System;

namespace Lanveren.Model.DB {
    public class AS_VisibilitaVerificatore : EntityGeneric
	{
        public struct Columns
        {
			public const string CodiceTipoDocumento = "CodiceTipoDocumento";
			public const string Anno = "Anno";
		}

		private int? _CodiceTipoDocumento;
		public int? CodiceTipoDocumento { get { return _CodiceTipoDocumento; } set { _CodiceTipoDocumento = value; } }
		/// <summary>
		/// Convert.ToInt32 on a null boxed value returns 0, so a missing code reads as 0 here.
		/// </summary>
		public int NN_CodiceTipoDocumento { get { try { return Convert.ToInt32(_CodiceTipoDocumento); } catch { return 0; } } }
		private int? _Anno;
		public int? Anno { get { return _Anno; } set { _Anno = value; } }
		/// <summary>
		/// A null Anno likewise reads as 0.
		/// </summary>
		public int NN_Anno { get { try { return Convert.ToInt32(_Anno); } catch { return 0; } } }

		/// <summary>
		/// Set to true by the constructor and to false by every load path. It picks INSERT or
		/// UPDATE in Save.
		/// </summary>
		private bool _IsNew;

		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        public AS_VisibilitaVerificatore(){
		    this.IsNew = true;
		}



		#region Helper methods



		/// <summary>
		/// Reads only the two key columns, and Convert.ToInt32 also accepts narrower integer types.
		/// It does not touch Descrizione, because that column exists only in the join query.
		/// </summary>
		private static AS_VisibilitaVerificatore GetByReaderRow(SqlDataReader rd)
		{

			AS_VisibilitaVerificatore obj = new AS_VisibilitaVerificatore();
			if (rd["CodiceTipoDocumento"] != System.DBNull.Value)
            {
                obj.CodiceTipoDocumento = Convert.ToInt32(rd["CodiceTipoDocumento"]);
            }
			if (rd["Anno"] != System.DBNull.Value)
            {
                obj.Anno = Convert.ToInt32(rd["Anno"]);
            }
			obj.IsNew = false;

			return obj;
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Rejects ordering text that does not match TnetSql.ColonneOrdinamento. Null or empty
			// passes through.
			if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new Exception("Ordinamento non valido");
			}
			return ColsOrder;
		}

		public static AS_VisibilitaVerificatore_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT *" + 
							" FROM AS_VisibilitaVerificatore " );
			
			return AS_VisibilitaVerificatore.GetByDataReader(cmd);

		}

		public static AS_VisibilitaVerificatore_Collection GetAllCollection_Ord( string ColsOrder )
		{
			SqlCommand cmd = new SqlCommand("SELECT *" + 
							" FROM AS_VisibilitaVerificatore " +
							" ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");

			return AS_VisibilitaVerificatore.GetByDataReader(cmd);

		}

		public static DataTable GetAllDatatable()
		{
			// Same query as GetAllCollection, returned as a DataTable with no mapping to objects.
			return TnetSql.ExecuteReader("SELECT *" + 
							" FROM AS_VisibilitaVerificatore " + 
							"");
		}

		public static DataTable GetAllDatatable_Ord( string ColsOrder )
		{
			return TnetSql.ExecuteReader("SELECT *" + 
							" FROM AS_VisibilitaVerificatore " +
							" ORDER BY " + VerificaOrdinamento(ColsOrder) + " " + 
							"");
		}

		/// <summary>
		/// Same connection handling and exception wrapping as the other entities: a new connection
		/// per call, closed and disposed in finally.
		/// </summary>
		public static AS_VisibilitaVerificatore_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_VisibilitaVerificatore_Collection collection = new AS_VisibilitaVerificatore_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool trovatoTotale = true;
			try
			{
				

				rd = cmd.ExecuteReader();
				
			    while (rd.Read())
			    {
					// Unlike the other entities, the total is always set to 0 on the first row. No
					// totaleRigheQuery column is read, so paged results from
					// AS_VisibilitaVerificatore_Query report 0 as their total.
					if(trovatoTotale)
					{
						trovatoTotale = false;
						try
						{
							collection.TotaleRighePerPaginazione =  
													0   ;
						}
						catch
						{
						}
					}
					collection.Add(AS_VisibilitaVerificatore.GetByReaderRow(rd));
                }
			}
			catch (System.Data.SqlClient.SqlException sex) 
			{
				throw new Exception(sex.Message, sex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}

			return collection;
		}

		/// <summary>
		/// Both key parts are filtered. For example, (5, 2020) matches only the row with
		/// CodiceTipoDocumento 5 and Anno 2020, and it returns null if that pair is absent.
		/// </summary>
		public static AS_VisibilitaVerificatore GetByPk(object par_CodiceTipoDocumento, object par_Anno)
		{
		    AS_VisibilitaVerificatore_Query  q=  new AS_VisibilitaVerificatore_Query();
		    q.AddWhereUguale("CodiceTipoDocumento", par_CodiceTipoDocumento);
		    q.AddWhereUguale("Anno", par_Anno);
		    AS_VisibilitaVerificatore_Collection coll = q.GetCollection();
		    
		    if (coll.Count > 0) {
		        return coll[0];
		    }
		    return null;		
		}



		#region CRUD methods





		/// <summary>
		/// Sends both key parts as Int parameters, with DBNull for a null value. Insert and Update
		/// both use them.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

			
				
			SqlParameter paramCodiceTipoDocumento; 
			
			if(!this._CodiceTipoDocumento.HasValue)
            {
				paramCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", System.DBNull.Value);
			}
			else
			{
				paramCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", this._CodiceTipoDocumento);
			}
			paramCodiceTipoDocumento.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodiceTipoDocumento);
			
				
				
			SqlParameter paramAnno; 
			
			if(!this._Anno.HasValue)
            {
				paramAnno = new SqlParameter("@Anno", System.DBNull.Value);
			}
			else
			{
				paramAnno = new SqlParameter("@Anno", this._Anno);
			}
			paramAnno.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramAnno);
			

		}
		

		public SqlCommand GetInsertCommand() 
		{
			this.Verifica();	
			SqlCommand cmd = new SqlCommand();
			

			this.AddParameters(cmd);

			
			cmd.CommandText = "INSERT INTO AS_VisibilitaVerificatore(CodiceTipoDocumento, Anno) VALUES (@CodiceTipoDocumento, @Anno)";			

			return cmd;			
			
		}

		public int Insert() {
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		

		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			
			this.AddParameters(cmd);
			
			// The SET list only writes a key column back with its own value, because both columns
			// make up the key and there is nothing else to set.
			cmd.CommandText = "UPDATE AS_VisibilitaVerificatore SET Anno = @Anno WHERE CodiceTipoDocumento = @CodiceTipoDocumento AND Anno = @Anno";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		

		/// <summary>
		/// Both key parts are sent, so a delete removes only the row with that exact pair.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramCodiceTipoDocumento; 
			
			if(!this._CodiceTipoDocumento.HasValue)
            {
				paramCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", System.DBNull.Value);
			}
			else
			{
				paramCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", this._CodiceTipoDocumento);
			}
			paramCodiceTipoDocumento.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodiceTipoDocumento);
			
			SqlParameter paramAnno; 
			
			if(!this._Anno.HasValue)
            {
				paramAnno = new SqlParameter("@Anno", System.DBNull.Value);
			}
			else
			{
				paramAnno = new SqlParameter("@Anno", this._Anno);
			}
			paramAnno.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramAnno);
			
			cmd.CommandText = "DELETE AS_VisibilitaVerificatore " + "WHERE CodiceTipoDocumento = @CodiceTipoDocumento AND Anno = @Anno";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand()); 
		}


		/// <summary>
		/// As with the other entities, IsNew stays true after Insert, and the number of affected
		/// rows is dropped.
		/// </summary>
		public void Save()
		{
			if ( this.IsNew ) 
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}
		
		public SqlCommand GetSaveCommand()
		{
			if ( this.IsNew ) 
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
			
		}
		
		/// <summary>
		/// Neither column is a string, so there is no length rule and Insert and Update never throw
		/// here.
		/// </summary>
		private void Verifica()
		{
		}
		
		#endregion
		
		public static int GetLength(string campo)
		{
			// No column of this table has a length limit, so every name returns -1.
			return -1;
		}



		/// <summary>
		/// Filled only by GetAllDatatableWithDesc. AddParameters never writes it, and the query
		/// class does not register it, so it cannot be saved or filtered on.
		/// </summary>
		private string _Descrizione;
		public string Descrizione { get { return _Descrizione; } set { _Descrizione = value; } }




		#endregion


		/// <summary>
		/// Returns a typed collection, not a DataTable. The inner join keeps only rows whose
		/// CodiceTipoDocumento matches a Codice in AS_TipiDocumento_Testata. An Anno of 9999 comes
		/// back as NULL, so a row (3, 9999) becomes an item with code 3, a null Anno and the
		/// description of document type 3.
		/// </summary>
		public static AS_VisibilitaVerificatore_Collection GetAllDatatableWithDesc()
		{
			 SqlCommand cmd = new SqlCommand(" SELECT AS_VisibilitaVerificatore.CodiceTipoDocumento as CodiceTipoDocumento , CASE "+
                                              " WHEN AS_VisibilitaVerificatore.Anno=9999 "+
                                              "   THEN null" +
                                              "   ELSE AS_VisibilitaVerificatore.Anno" +                                              
                                              " END as Anno, "+
                                              "AS_TipiDocumento_Testata.Descrizione as Descrizione FROM AS_VisibilitaVerificatore INNER JOIN "+ 
                                              "AS_TipiDocumento_Testata "+
                                              "ON AS_VisibilitaVerificatore.CodiceTipoDocumento = AS_TipiDocumento_Testata.Codice");


			AS_VisibilitaVerificatore_Collection collection = new AS_VisibilitaVerificatore_Collection();
			// Same connection ownership and cleanup as GetByDataReader.
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool trovatoTotale = true;
			try
			{
				

				rd = cmd.ExecuteReader();
				
			    while (rd.Read())
			    {
					if(trovatoTotale)
					{
					    trovatoTotale = false;
						try
						{
							// The total is fixed at 0 here as well.
							collection.TotaleRighePerPaginazione =  
													0   ;
						}
						catch
						{
						}
					}
					// Reuses the key mapping, which also sets IsNew to false.
					AS_VisibilitaVerificatore myItem= GetByReaderRow(rd);
					// Descrizione comes from the joined table and is read here because
					// GetByReaderRow skips it.
					if (rd["Descrizione"] != System.DBNull.Value)
					{
							 myItem.Descrizione= Convert.ToString(rd["Descrizione"]);
					}
					collection.Add(myItem);
                }
			}
			catch (System.Data.SqlClient.SqlException sex) 
			{
				throw new Exception(sex.Message, sex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}

			return collection;
		}

}
}
