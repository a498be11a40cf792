/*
 * Maps rows of the MultiFile_Associazione table to objects and writes them back with parameterized
 * SQL. Reads go through GetByDataReader, which turns each reader row into an object via
 * GetByReaderRow and marks it as loaded. Key and multi-column lookups build a
 * MultiFile_Associazione_Query and pass its command to that same reader. Writes build their
 * parameters with AddParameters after Verifica checks string lengths, and Save picks INSERT or
 * UPDATE from IsNew. InsertWithBus and DeleteWithBus also add or remove linked BUS_SalvataggioDoc
 * rows, built from the base-table record the association points to.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Data.OleDb;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;



namespace Lanveren.Model.DB
{
	public class MultiFile_Associazione_Validation
	{
	}

	/// <summary>
	/// One row of MultiFile_Associazione; nullable fields hold the column values, and a null field
	/// is written to the database as DBNull.
	/// </summary>
	public class MultiFile_Associazione : EntityGeneric
	{
		#region Attributi


		/// <summary>
		/// Primary key used by GetByPk, by the UPDATE and DELETE WHERE clauses, and as
		/// IdAssociazioneMultifile in BUS_SalvataggioDoc.
		/// </summary>
		private int? _IdAssociazione;
		private int? _CodiceCategoria;
		private int? _CodCampoCategoria;
		private string _CodiceDittaCategoria;
		private int? _CodiceTabBase;
		private string _CodiceDittaTabBase;
		private string _ValoreKeyTabBase;
		/// <summary>
		/// Selects INSERT over UPDATE in Save and GetSaveCommand; it is true after construction and
		/// false for rows loaded by GetByReaderRow.
		/// </summary>
		private bool _IsNew; 
		#endregion

		#region Proprieta

		public int? IdAssociazione
		{
			get { return _IdAssociazione; }
			set { _IdAssociazione = value; }
		}
		public int? CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value; }
		}
		public int? CodCampoCategoria
		{
			get { return _CodCampoCategoria; }
			set { _CodCampoCategoria = value; }
		}
		public string CodiceDittaCategoria
		{
			get { return _CodiceDittaCategoria; }
			set {  
				 _CodiceDittaCategoria = value;  
			}
		}
		public int? CodiceTabBase
		{
			get { return _CodiceTabBase; }
			set { _CodiceTabBase = value; }
		}
		public string CodiceDittaTabBase
		{
			get { return _CodiceDittaTabBase; }
			set {  
				 _CodiceDittaTabBase = value;  
			}
		}
		public string ValoreKeyTabBase
		{
			get { return _ValoreKeyTabBase; }
			set {  
				 _ValoreKeyTabBase = value;  
			}
		}


		/// <summary>
		/// Non-nullable views of the ids: Convert.ToInt32 turns a null boxed value into 0, so a
		/// missing value reads as 0 rather than throwing.
		/// </summary>
		public int NN_IdAssociazione
		{
			get
			{
				try
				{
				   return Convert.ToInt32(_IdAssociazione);
				}
				catch
				{
					return 0;
				}
			}
		}
		public int NN_CodiceCategoria
		{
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
		public int NN_CodCampoCategoria
		{
			get
			{
				try
				{
				   return Convert.ToInt32(_CodCampoCategoria);
				}
				catch
				{
					return 0;
				}
			}
		}
		public int NN_CodiceTabBase
		{
			get
			{
				try
				{
				   return Convert.ToInt32(_CodiceTabBase);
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
		#endregion

		#region Costruttori

		/// <summary>
		/// Numeric codes start at 0 and two strings start empty, but IdAssociazione and
		/// CodiceDittaTabBase stay null and are written as DBNull unless set.
		/// </summary>
		public MultiFile_Associazione()
		{
			_IsNew = true;
			_CodiceCategoria = 0;
			_CodCampoCategoria = 0;
			_CodiceDittaCategoria = "";
			_CodiceTabBase = 0;
			_ValoreKeyTabBase = "";
		}

		#endregion

		#region Metodi di lettura

		/// <summary>
		/// Copies each non-null column into the matching property; a DBNull leaves the constructor
		/// default in place, so a null CodiceCategoria reads back as 0, not null. The reader must
		/// expose all seven columns by name.
		/// </summary>
		private static MultiFile_Associazione GetByReaderRow(SqlDataReader rd)
		{
			MultiFile_Associazione myMultiFile_Associazione = new MultiFile_Associazione();

			if (rd["IdAssociazione"] != DBNull.Value)
			{
				myMultiFile_Associazione.IdAssociazione = Convert.ToInt32(rd["IdAssociazione"]);
			}
			if (rd["CodiceCategoria"] != DBNull.Value)
			{
				myMultiFile_Associazione.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
			}
			if (rd["CodCampoCategoria"] != DBNull.Value)
			{
				myMultiFile_Associazione.CodCampoCategoria = Convert.ToInt32(rd["CodCampoCategoria"]);
			}
			if (rd["CodiceDittaCategoria"] != DBNull.Value)
			{
				myMultiFile_Associazione.CodiceDittaCategoria = Convert.ToString(rd["CodiceDittaCategoria"]);
			}
			if (rd["CodiceTabBase"] != DBNull.Value)
			{
				myMultiFile_Associazione.CodiceTabBase = Convert.ToInt32(rd["CodiceTabBase"]);
			}
			if (rd["CodiceDittaTabBase"] != DBNull.Value)
			{
				myMultiFile_Associazione.CodiceDittaTabBase = Convert.ToString(rd["CodiceDittaTabBase"]);
			}
			if (rd["ValoreKeyTabBase"] != DBNull.Value)
			{
				myMultiFile_Associazione.ValoreKeyTabBase = Convert.ToString(rd["ValoreKeyTabBase"]);
			}
			// Marking the row as loaded makes a later Save issue UPDATE instead of INSERT.
			myMultiFile_Associazione.IsNew = false;
			
			return myMultiFile_Associazione;
		}

		/// <summary>
		/// Throws on any character other than letters, digits, underscore, space, comma, dot and
		/// square brackets, so "Nome DESC, [Id]" passes while "Id;" throws. Null or empty input is
		/// returned as is.
		/// </summary>
		private static string VerificaColsOrder(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder))
			{
				foreach (char ch in ColsOrder)
				{
					if (!char.IsLetterOrDigit(ch) && ch != '_' && ch != ' ' && ch != ',' && ch != '.' && ch != '[' && ch != ']')
					{
						throw new Exception("Campo ColsOrder: ordinamento non valido");
					}
				}
			}
			return ColsOrder;
		}

		/// <summary>
		/// The collection readers go through GetByDataReader; the DataTable variants below use
		/// TnetSql.ExecuteReader and return untyped rows.
		/// </summary>
		public static MultiFile_Associazione_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM MultiFile_Associazione "));
		}
		public static MultiFile_Associazione_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM MultiFile_Associazione ORDER BY " + VerificaColsOrder(ColsOrder) + " "));
		}

		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM MultiFile_Associazione");
		}
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM MultiFile_Associazione ORDER BY " + VerificaColsOrder(ColsOrder) + " ");
		}

		/// <summary>
		/// Opens its own connection and assigns it to the caller's command, replacing any
		/// connection set before. The reader and connection are closed in the finally block whether
		/// reading succeeds or fails.
		/// </summary>
		public static MultiFile_Associazione_Collection GetByDataReader(SqlCommand cmd)
		{
			MultiFile_Associazione_Collection myMultiFile_AssociazioneCollection = new MultiFile_Associazione_Collection();
			SqlConnection myConn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = myConn;

			myConn.Open();
			
			
			bool primavolta = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// On the first row the paging total is read from the paged query's
					// totaleRigheQuery; a plain query has no such column and the total stays 0.
					if (primavolta == true)
					{
						primavolta = false;
						try
						{	
							myMultiFile_AssociazioneCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					myMultiFile_AssociazioneCollection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlex)
			{
				// Any failure is rethrown as a plain Exception that keeps the original message and
				// the inner exception.
				throw new Exception(sqlex.Message, sqlex);
			}
			catch (Exception ex)
			{
				
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				myConn.Close();
				myConn.Dispose();
			}

			return myMultiFile_AssociazioneCollection;
		}

		/// <summary>
		/// Filters on the key through the query class and returns the first match, or null when no
		/// row has that id.
		/// </summary>
		public static MultiFile_Associazione GetByPk(
			object par_IdAssociazione)
		{
			MultiFile_Associazione_Query myQuery = new MultiFile_Associazione_Query();

			myQuery.AddWhereUguale("IdAssociazione", par_IdAssociazione);
			
			MultiFile_Associazione_Collection myColl = myQuery.GetCollection();
			if (myColl.Count > 0)
			{
				return myColl[0];
			}
			return null;
		}

		#endregion

		#region Metodi di scrittura

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter myParIdAssociazione;

			if (_IdAssociazione == null)
			{
				myParIdAssociazione = new SqlParameter("@IdAssociazione", DBNull.Value);
			}
			else
			{
				myParIdAssociazione = new SqlParameter("@IdAssociazione", _IdAssociazione);
			}
			myParIdAssociazione.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParIdAssociazione);

			
			SqlParameter myParCodiceCategoria;

			if (_CodiceCategoria == null)
			{
				myParCodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}
			else
			{
				myParCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
			}
			myParCodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParCodiceCategoria);

			
			SqlParameter myParCodCampoCategoria;

			if (_CodCampoCategoria == null)
			{
				myParCodCampoCategoria = new SqlParameter("@CodCampoCategoria", DBNull.Value);
			}
			else
			{
				myParCodCampoCategoria = new SqlParameter("@CodCampoCategoria", _CodCampoCategoria);
			}
			myParCodCampoCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParCodCampoCategoria);

			
			SqlParameter myParCodiceDittaCategoria;

			if (_CodiceDittaCategoria == null)
			{
				myParCodiceDittaCategoria = new SqlParameter("@CodiceDittaCategoria", DBNull.Value);
			}
			else
			{
				myParCodiceDittaCategoria = new SqlParameter("@CodiceDittaCategoria", _CodiceDittaCategoria);
			}
			myParCodiceDittaCategoria.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParCodiceDittaCategoria);

			
			SqlParameter myParCodiceTabBase;

			if (_CodiceTabBase == null)
			{
				myParCodiceTabBase = new SqlParameter("@CodiceTabBase", DBNull.Value);
			}
			else
			{
				myParCodiceTabBase = new SqlParameter("@CodiceTabBase", _CodiceTabBase);
			}
			myParCodiceTabBase.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(myParCodiceTabBase);

			
			SqlParameter myParCodiceDittaTabBase;

			if (_CodiceDittaTabBase == null)
			{
				myParCodiceDittaTabBase = new SqlParameter("@CodiceDittaTabBase", DBNull.Value);
			}
			else
			{
				myParCodiceDittaTabBase = new SqlParameter("@CodiceDittaTabBase", _CodiceDittaTabBase);
			}
			myParCodiceDittaTabBase.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParCodiceDittaTabBase);

			
			SqlParameter myParValoreKeyTabBase;

			if (_ValoreKeyTabBase == null)
			{
				myParValoreKeyTabBase = new SqlParameter("@ValoreKeyTabBase", DBNull.Value);
			}
			else
			{
				myParValoreKeyTabBase = new SqlParameter("@ValoreKeyTabBase", _ValoreKeyTabBase);
			}
			myParValoreKeyTabBase.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(myParValoreKeyTabBase);

		}

		public SqlCommand GetInsertCommand()
		{
			// Length checks run before the command is built, so an over-long ditta code throws
			// here and nothing reaches the database.
			Verifica();
			SqlCommand myCommand = new SqlCommand();

			AddParameters(myCommand);
			// IdAssociazione is inserted explicitly from the field. GetMax returns the current
			// highest id, or 0 for an empty table.
			myCommand.CommandText = "INSERT INTO MultiFile_Associazione(IdAssociazione, CodiceCategoria, CodCampoCategoria, CodiceDittaCategoria, CodiceTabBase, CodiceDittaTabBase, ValoreKeyTabBase) VALUES (@IdAssociazione, @CodiceCategoria, @CodCampoCategoria, @CodiceDittaCategoria, @CodiceTabBase, @CodiceDittaTabBase, @ValoreKeyTabBase)";
			return myCommand;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}


		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand myCommand = new SqlCommand();
			AddParameters(myCommand);

			myCommand.CommandText = "UPDATE MultiFile_Associazione SET CodiceCategoria = @CodiceCategoria,CodCampoCategoria = @CodCampoCategoria,CodiceDittaCategoria = @CodiceDittaCategoria,CodiceTabBase = @CodiceTabBase,CodiceDittaTabBase = @CodiceDittaTabBase,ValoreKeyTabBase = @ValoreKeyTabBase WHERE IdAssociazione = @IdAssociazione";
			return myCommand;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Only the key is bound, as DBNull when the id is null.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand myCommand = new SqlCommand();
			SqlParameter myParIdAssociazione;

			if (_IdAssociazione == null)
			{
				myParIdAssociazione = new SqlParameter("@IdAssociazione", DBNull.Value);
			}
			else
			{
				myParIdAssociazione = new SqlParameter("@IdAssociazione", _IdAssociazione);
			}
			myParIdAssociazione.SqlDbType = SqlDbType.Int;
			myCommand.Parameters.Add(myParIdAssociazione);

			myCommand.CommandText = "DELETE MultiFile_Associazione WHERE IdAssociazione = @IdAssociazione";
			return myCommand;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Save and GetSaveCommand choose by the same flag; Save does not change IsNew after
		/// inserting.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				Insert();
				return;
			}
			Update();
		}
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}

		#endregion

		/// <summary>
		/// Both ditta codes are limited to 15 characters, the same limits GetLength reports. Null
		/// or empty values pass, and ValoreKeyTabBase is not checked.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodiceDittaCategoria))
			if (_CodiceDittaCategoria.Length > 15)
			{
				throw new Exception("Campo CodiceDittaCategoria: la lunghezza eccede i 15 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CodiceDittaTabBase))
			if (_CodiceDittaTabBase.Length > 15)
			{
				throw new Exception("Campo CodiceDittaTabBase: la lunghezza eccede i 15 caratteri consentiti");
			}
		}


		/// <summary>
		/// Returns 15 for the two ditta code columns and -1 for ValoreKeyTabBase or any unknown
		/// name.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodiceDittaCategoria")
				return 15;
			if (campo == "CodiceDittaTabBase")
				return 15;
			if (campo == "ValoreKeyTabBase")
				return -1;
			
			return -1;
		}

		/// <summary>
		/// Column-name constants matching the keys in the query's type map and the reader's column
		/// lookups.
		/// </summary>
		public struct Columns
		{
			public const string IdAssociazione = "IdAssociazione";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string CodiceDittaCategoria = "CodiceDittaCategoria";
			public const string CodiceTabBase = "CodiceTabBase";
			public const string CodiceDittaTabBase = "CodiceDittaTabBase";
			public const string ValoreKeyTabBase = "ValoreKeyTabBase";
		}

		public static int GetMax()
		{
			// isnull turns an empty table's MAX into 0, so the first row read here always exists.
			return Convert.ToInt32( TnetSql.ExecuteReader(" SELECT  isnull(max(IdAssociazione),0) AS massimo FROM  MultiFile_Associazione ").Rows[0].Field<int>(0).ToString()) ;
		}
 
		/// <summary>
		/// Applies equality filters on all three values and returns an empty collection, never
		/// null, when nothing matches.
		/// </summary>
		public static MultiFile_Associazione_Collection GetByKeyDocumento(
		object par_CodiceCategoria,
		object par_CodCampoCategoria,
		object par_CodiceDittaCategoria)
		{
			MultiFile_Associazione_Query myQuery = new MultiFile_Associazione_Query();
			
			myQuery.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
			myQuery.AddWhereUguale("CodCampoCategoria", par_CodCampoCategoria);
			myQuery.AddWhereUguale("CodiceDittaCategoria", par_CodiceDittaCategoria);
			MultiFile_Associazione_Collection myColl = myQuery.GetCollection(); 
			if (myColl.Count > 0)
			    return myColl;		

			return new MultiFile_Associazione_Collection();
		}

		/// <summary>
		/// Deletes the BUS_SalvataggioDoc rows that point at this association first, then the
		/// association itself. With a null id only the association delete runs. The return value is
		/// the row count of that last delete.
		/// </summary>
		public int DeleteWithBus()
		{
			if (_IdAssociazione.HasValue)
			{
				SqlCommand myCommand = new SqlCommand();
				SqlParameter myParIdAssociazioneMultifile;

				myParIdAssociazioneMultifile = new SqlParameter("@par_IdAssociazioneMultifile", _IdAssociazione);

				myParIdAssociazioneMultifile.SqlDbType = SqlDbType.Int;
				myCommand.Parameters.Add(myParIdAssociazioneMultifile);

				myCommand.CommandText = "DELETE BUS_SalvataggioDoc WHERE IdAssociazioneMultifile = @par_IdAssociazioneMultifile";
				TnetSql.ExecuteNonQuery(myCommand);
			}

			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Inserts the association, then tries to add a matching BUS_SalvataggioDoc record. Any
		/// lookup that finds nothing ends the method with the first insert's row count, so the
		/// association can exist without a BUS row. When every step succeeds, it returns the BUS
		/// insert's row count.
		/// </summary>
		public int InsertWithBus()
		{
			int kret = TnetSql.ExecuteNonQuery(GetInsertCommand());

			if (kret > 0)
			{
				// The chain needs, in order: a base table with CodiceOggettoBus set, at least one
				// mapped field, a key field, a base-table row whose key equals ValoreKeyTabBase,
				// and a BUS_Ditte record for CodiceDittaCategoria.
				Tabelle myTabBase = Tabelle.GetByPk(CodiceTabBase);
				if (myTabBase == null)
					return kret;
				if (string.IsNullOrEmpty(myTabBase.CodiceOggettoBus))
					return kret;

				CampiTabella_Collection myCampiColl = CampiTabella.GetByCodiceMultifile(CodiceTabBase);
				if (myCampiColl == null)
					return kret;
				if (myCampiColl.Count == 0)
					return kret;
				CampiTabella myCampoKey = CampiTabella.GetCampoKeyTabella(CodiceTabBase);
				if (myCampoKey == null)
					return kret;

				List<ClsFiltroGenerico> myListF = new List<ClsFiltroGenerico>();

				ClsFiltroGenerico newFiltroKey = new ClsFiltroGenerico();
				newFiltroKey.NomeFiltro = myCampoKey.Nome;
				newFiltroKey.Operatore = "=";
				newFiltroKey.Tipo = Tipo.GetTipoGenericByLettera(myCampoKey.Tipo);
				newFiltroKey.Valore = ValoreKeyTabBase;
				myListF.Add(newFiltroKey);

				// The base record is also filtered on CodiceDitta, but only when a ditta for the
				// base table is set.
				if (!string.IsNullOrEmpty(this.CodiceDittaTabBase))
				{
					ClsFiltroGenerico newFiltroCodditt = new ClsFiltroGenerico();

					newFiltroCodditt.NomeFiltro = "CodiceDitta";
					newFiltroCodditt.Tipo = Tipo.GetTipoGenericByLettera("A");
					newFiltroCodditt.Operatore = "=";
					newFiltroCodditt.Valore = this.CodiceDittaTabBase;
					myListF.Add(newFiltroCodditt);
				}
				string FiltroGenerale;
			   
				// The filters are joined with AND; FiltroGenerale is filled by the call but not
				// used here.
				System.Data.DataTable dt = EntityDinamica.GetTabellaBase(false, CodiceTabBase.Value, myListF, "AND", CodiceDittaTabBase, out FiltroGenerale);
				if (dt == null)
					return kret;
				if (dt.Rows.Count == 0)
					return kret;
				BUS_Ditte myDitta = BUS_Ditte.GetByDittaBed(CodiceDittaCategoria);
				if (myDitta == null)
					return kret;
				string myAzienda =  myDitta.AziendaBusiness ;
				string myCodditt = myDitta.DittaBusiness ;

				SqlCommand myCommand = new SqlCommand();
 
				// The next Id is computed in the same batch as MAX(Id)+1, or 1 on an empty table,
				// just before the INSERT.
				string mySql = " declare @ID as int";
				mySql = mySql + " select   @ID= ISnull( Max (Id),0)+1 from BUS_SalvataggioDoc";
				mySql = mySql + " INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria, DaArchiviazioneAutomatica,   DaAssociazioneDifferita,  DaArchiviazioneConBarcode, Principale, AziendaBusiness,codditt,IdAssociazioneMultifile";

				// The four flag columns always receive the literals 'N', 'N', 'N' and 'S'.
				string mypar = " VALUES (@Id, @CodiceCategoria, @ChiaveRecordCategoria, 'N', 'N',  'N', 'S', @AziendaBusiness,@codditt,@IdAssociazioneMultifile";

				SqlParameter myParCodiceCategoria;

				myParCodiceCategoria = new SqlParameter("@CodiceCategoria", CodiceCategoria);
				myParCodiceCategoria.SqlDbType = SqlDbType.Int;
				myCommand.Parameters.Add(myParCodiceCategoria);	
				
				
				// ChiaveRecordCategoria is given the value of CodCampoCategoria.
				SqlParameter myParCodChiave = new SqlParameter("@ChiaveRecordCategoria", CodCampoCategoria);
				myParCodChiave.SqlDbType = SqlDbType.Int;
				myCommand.Parameters.Add(myParCodChiave);
				
				SqlParameter myParCodAzienda = new SqlParameter("@AziendaBusiness", myAzienda);
				myParCodAzienda.SqlDbType = SqlDbType.VarChar;
				myCommand.Parameters.Add(myParCodAzienda);	
				
				SqlParameter myParCodDitta = new SqlParameter("@codditt", myCodditt);
				myParCodDitta.SqlDbType = SqlDbType.VarChar;
				myCommand.Parameters.Add(myParCodDitta);
					
				SqlParameter myParIdAssociazioneMultifile = new SqlParameter("@IdAssociazioneMultifile",IdAssociazione);
				myParIdAssociazioneMultifile.SqlDbType = SqlDbType.Int;
				myCommand.Parameters.Add(myParIdAssociazioneMultifile);	

				// Each mapped field adds a column to the column list and a parameter to the VALUES
				// list, with its value taken from the first base-table row by the field's Nome.
				// For example, Nome "Cod" with CampoOggettoBus "CodCliente" adds " , CodCliente"
				// and " , @CodCliente" and binds dt.Rows[0]["Cod"].
				foreach (CampiTabella myCampoBase in myCampiColl)
				{
					// codditt, compared trimmed and lower-case, is skipped because it is already
					// among the fixed columns with its own @codditt parameter.
					if (myCampoBase.CampoOggettoBus.Trim().ToLower() != "codditt")
					{
						mySql = mySql + " , " + myCampoBase.CampoOggettoBus;
						mypar= mypar + " , " +  "@" + myCampoBase.CampoOggettoBus;

						SqlParameter myParCampoOggettoBus;

						myParCampoOggettoBus = new SqlParameter("@" + myCampoBase.CampoOggettoBus, DBNull.Value);

						// The SqlDbType comes from the field's Tipo, and the row value replaces
						// the DBNull given at construction.
						myParCampoOggettoBus.SqlDbType =    ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(myCampoBase.Tipo);
                        myParCampoOggettoBus.Value=  dt.Rows[0][myCampoBase.Nome];
						
						
						myCommand.Parameters.Add(myParCampoOggettoBus);
					}
				}
		    // Closing both lists and joining them gives "...IdAssociazioneMultifile , CodCliente )
		    // VALUES (@Id, ..., @CodCliente )".
		    mySql = mySql  + " )";
			mypar = mypar +" )";
			mySql = mySql+ mypar;

			myCommand.CommandText=mySql;
			kret=TnetSql.ExecuteNonQuery(myCommand);
			}
			return kret;
		}
	}

	/// <summary>
	/// A list of associations that also carries the total row count for paging, which stays 0
	/// unless a paged query supplies it.
	/// </summary>
	[Serializable()]
	public class MultiFile_Associazione_Collection : List<MultiFile_Associazione>
	{
		#region Attributi
		private int _totaleRighePerPaginazione;
		#endregion

		#region Proprieta

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion


	}
	public class MultiFile_Associazione_Query : EntityQuery
	{
		#region Costruttori

		public MultiFile_Associazione_Query()
		{
			
			// Both selects wrap the table in a derived table aliased with the table's own name.
			this.select = "SELECT * FROM (SELECT * FROM MultiFile_Associazione) AS MultiFile_Associazione";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM MultiFile_Associazione) AS MultiFile_Associazione";
			// Create the hash table to hold the mappings of column names to DbTypes
			EntityQuery_ColumnSqlDbType h = new EntityQuery_ColumnSqlDbType();

			// These types match the SqlDbTypes that AddParameters uses for the same columns.
			h.Add("IdAssociazione", System.Data.SqlDbType.Int);
			h.Add("CodiceCategoria", System.Data.SqlDbType.Int);
			h.Add("CodCampoCategoria", System.Data.SqlDbType.Int);
			h.Add("CodiceDittaCategoria", System.Data.SqlDbType.VarChar);
			h.Add("CodiceTabBase", System.Data.SqlDbType.Int);
			h.Add("CodiceDittaTabBase", System.Data.SqlDbType.VarChar);
			h.Add("ValoreKeyTabBase", System.Data.SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = h;
		}

		#endregion

		#region Metodi

		/// <summary>
		/// Both methods pass the built command to GetByDataReader, which attaches and opens the
		/// connection.
		/// </summary>
		public MultiFile_Associazione_Collection GetCollection()
		{
			return MultiFile_Associazione.GetByDataReader(GetSqlCommand());
		}

		public MultiFile_Associazione_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return MultiFile_Associazione.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

		#endregion
	}
}
