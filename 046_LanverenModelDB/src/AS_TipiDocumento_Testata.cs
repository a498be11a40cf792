/*
 * Maps rows of the AS_TipiDocumento_Testata table to AS_TipiDocumento_Testata objects and writes
 * them back. It also offers a query and a list type for AS_TipiDocumento_Corpo rows, which point
 * to a header through CodTipoDocumento. Reads go either through GetByDataReader, which opens its
 * own connection and turns each row into an object with GetByReaderRow, or through the XML path of
 * GetBySerialization; both mark loaded objects as not new. Save and GetSaveCommand use IsNew to
 * choose between the insert and update commands. Both commands run Verifica first and share the
 * parameters built by AddParameters. DeleteCascate removes the Corpo rows of a header before the
 * header itself.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.Model.DB
{
	[Serializable()]
	public class AS_TipiDocumento_Corpo_Collection : List<AS_TipiDocumento_Corpo>
	{
		/// <summary>
		/// Row total kept beside the list's own Count; it stays 0 unless a loader sets it.
		/// </summary>
		int _totaleRighePerPaginazione;

		public AS_TipiDocumento_Corpo_Collection()
		{
		}

		public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
	}


	public class AS_TipiDocumento_Corpo_Query : EntityQuery
	{
		public AS_TipiDocumento_Corpo_Query()
		{
			// Wrapping the table in a derived table that keeps the table's name as alias lets
			// column references qualified with AS_TipiDocumento_Corpo still resolve against the
			// outer SELECT.
			this.select = "SELECT * FROM (SELECT * FROM AS_TipiDocumento_Corpo) AS AS_TipiDocumento_Corpo";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_TipiDocumento_Corpo) AS AS_TipiDocumento_Corpo";
			// Pairs each AS_TipiDocumento_Corpo column name with its SQL type and hands the map to
			// the base query through ColumnCollectionSqldbtype; a column added to the table needs
			// an entry here to appear in the map.
			EntityQuery_ColumnSqlDbType columns = new EntityQuery_ColumnSqlDbType();
			columns.Add("CodTipoDocumento", SqlDbType.Int);
			columns.Add("CodCampo", SqlDbType.Int);
			columns.Add("Descrizione", SqlDbType.NVarChar);
			columns.Add("Tipo", SqlDbType.NVarChar);
			columns.Add("Lunghezza", SqlDbType.SmallInt);
			columns.Add("ProgressivoNumerico", SqlDbType.NVarChar);
			columns.Add("ProgressivoDataDa", SqlDbType.NVarChar);
			columns.Add("ProgressivoDataA", SqlDbType.NVarChar);
			columns.Add("CampoRottura", SqlDbType.NVarChar);
			columns.Add("Obbligatorio", SqlDbType.NVarChar);
			columns.Add("CampoControlloProgrLottoPrecedenti", SqlDbType.NVarChar);
			columns.Add("CodiceMetadatoPostel", SqlDbType.NVarChar);
			columns.Add("DataInizioValiditaDocumenti", SqlDbType.NVarChar);
			columns.Add("DataFineValiditaDocumenti", SqlDbType.NVarChar);
			columns.Add("CodCampoObbligatorietaAlternativa", SqlDbType.Int);
			columns.Add("AttributoDocEasy", SqlDbType.NVarChar);
			columns.Add("AttributoConservazione", SqlDbType.NVarChar);
			columns.Add("AmmettiSpazio", SqlDbType.NVarChar);
			columns.Add("AttributoArancia", SqlDbType.NVarChar);
			columns.Add("MetadatoDocumentoInformatico", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = columns;
		}

		/// <summary>
		/// Runs the command the base query builds and lets AS_TipiDocumento_Corpo turn the
		/// resulting rows into objects.
		/// </summary>
		public AS_TipiDocumento_Corpo_Collection GetCollection()
		{
			return AS_TipiDocumento_Corpo.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Same as GetCollection, but with the command from GetSqlCommandPaged for the given page
		/// number, page size and grid order; numPagina may be null.
		/// </summary>
		public AS_TipiDocumento_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return AS_TipiDocumento_Corpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}

	public class AS_TipiDocumento_Testata_Validation
	{
		public AS_TipiDocumento_Testata_Validation()
		{
		}
	}

	/// <summary>
	/// One row of AS_TipiDocumento_Testata. Codice is the key that update and delete match on, and
	/// IsNew tells Save whether the row still has to be inserted.
	/// </summary>
	public class AS_TipiDocumento_Testata : EntityGeneric
	{

		/// <summary>
		/// Exact column names. GetOrderBy accepts only these and writes them in this spelling,
		/// whatever case the caller used.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string AmmetteControlloProgressivi = "AmmetteControlloProgressivi";
			public const string Obbligatorio = "Obbligatorio";
			public const string TipoProceduraPostel = "TipoProceduraPostel";
			public const string TipoDocZalveNix = "TipoDocZalveNix";
			public const string flgDocEasy = "flgDocEasy";
			public const string CartellaDocEasy = "CartellaDocEasy";
			public const string ClasseDocumentaleDocEasy = "ClasseDocumentaleDocEasy";
			public const string LUL = "LUL";
			public const string flgArancia = "flgArancia";
			public const string TipologiaDocumentale = "TipologiaDocumentale";
			public const string TipologiaFlusso = "TipologiaFlusso";
			public const string RuoloDitta = "RuoloDitta";
		}

		#region Fields

		/// <summary>
		/// Key value, left null by the constructor, so a new object sends NULL as Codice unless the
		/// caller sets it first, for instance from GetProgressivo.
		/// </summary>
		private int? _Codice;
		private string _Descrizione;
		private string _AmmetteControlloProgressivi;
		private string _Obbligatorio;
		private string _TipoProceduraPostel;
		/// <summary>
		/// Nullable short so it maps onto the SmallInt parameter and a database NULL stays distinct
		/// from a value.
		/// </summary>
		private short? _TipoDocZalveNix;
		private string _flgDocEasy;
		private string _CartellaDocEasy;
		private string _ClasseDocumentaleDocEasy;
		private string _LUL;
		private string _flgArancia;

		private string _TipologiaDocumentale;

		private string _TipologiaFlusso;

		private string _RuoloDitta;

		/// <summary>
		/// True from the constructor; GetByReaderRow and the serialization loaders set it to false.
		/// </summary>
		private bool _IsNew;

		#endregion

		#region Public Properties

		public int? Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
		public string AmmetteControlloProgressivi
		{
			get { return _AmmetteControlloProgressivi; }
			set { _AmmetteControlloProgressivi = value; }
		}
		public string Obbligatorio
		{
			get { return _Obbligatorio; }
			set { _Obbligatorio = value; }
		}
		public string TipoProceduraPostel
		{
			get { return _TipoProceduraPostel; }
			set { _TipoProceduraPostel = value; }
		}
		public short? TipoDocZalveNix
		{
			get { return _TipoDocZalveNix; }
			set { _TipoDocZalveNix = value; }
		}
		public string flgDocEasy
		{
			get { return _flgDocEasy; }
			set { _flgDocEasy = value; }
		}
		public string CartellaDocEasy
		{
			get { return _CartellaDocEasy; }
			set { _CartellaDocEasy = value; }
		}
		public string ClasseDocumentaleDocEasy
		{
			get { return _ClasseDocumentaleDocEasy; }
			set { _ClasseDocumentaleDocEasy = value; }
		}
		public string LUL
		{
			get { return _LUL; }
			set { _LUL = value; }
		}
		public string flgArancia
		{
			get { return _flgArancia; }
			set { _flgArancia = value; }
		}

		public string TipologiaDocumentale
		{
			get
			{
				return _TipologiaDocumentale;
			}

			set
			{
				_TipologiaDocumentale = value;
			}
		}

		public string TipologiaFlusso
		{
			get
			{
				return _TipologiaFlusso;
			}

			set
			{
				_TipologiaFlusso = value;
			}
		}

		public string RuoloDitta
		{
			get
			{
				return _RuoloDitta;
			}

			set
			{
				_RuoloDitta = value;
			}
		}

		/// <summary>
		/// Non-null view of Codice: the nullable int is boxed into Convert.ToInt32(object), which
		/// returns 0 for null, so null gives 0 and 17 gives 17.
		/// </summary>
		public int NN_Codice
		{
			get
			{
				try
				{
					return System.Convert.ToInt32(_Codice);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Same for TipoDocZalveNix through Convert.ToInt16: null gives 0, 85 gives 85.
		/// </summary>
		public Int16 NN_TipoDocZalveNix
		{
			get
			{
				try
				{
					return System.Convert.ToInt16(_TipoDocZalveNix);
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

		#region Costruttore

		/// <summary>
		/// Flags start at N and most texts at an empty string, while Codice, CartellaDocEasy,
		/// ClasseDocumentaleDocEasy and RuoloDitta stay null and are therefore written as DB NULL.
		/// GetByReaderRow starts from these values, so a NULL column read back keeps the default
		/// instead of becoming null.
		/// </summary>
		public AS_TipiDocumento_Testata()
		{
			this._IsNew = true;
			this._Descrizione = "";
			this._AmmetteControlloProgressivi = "N";
			this._Obbligatorio = "N";
			this._TipoProceduraPostel = "";
			this._TipoDocZalveNix = 85;
			this._flgDocEasy = "N";
			this._LUL = "N";
			this._flgArancia = "N";
			this._TipologiaDocumentale = "";
			this._TipologiaFlusso = "";
		}
		#endregion

		#region Metodi Statici

		/// <summary>
		/// Wraps the raw SQL text in a new command and passes it to the overload below.
		/// </summary>
		public static List<AS_TipiDocumento_Testata> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
		}
		/// <summary>
		/// Reads all rows in one scalar. The caller's SELECT is nested in FOR XML RAW with
		/// ELEMENTS, which gives one AS_TipiDocumento_Testata element per row inside an
		/// ArrayOfAS_TipiDocumento_Testata root, and TnetByteArray.StringToObject turns that string
		/// back into a list.
		/// </summary>
		public static List<AS_TipiDocumento_Testata> GetBySerialization(SqlCommand cmd)
		{
			// The command text is replaced in place, so the caller's command must hold a SELECT
			// that can stand as a subquery, and running the same command again would wrap it
			// twice. ISNULL keeps the root element when no row matches, since FOR XML over no rows
			// yields NULL. With ELEMENTS, a NULL column produces no element at all.
			cmd.CommandText = "SELECT '<ArrayOfAS_TipiDocumento_Testata>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipiDocumento_Testata'), ELEMENTS), '') + '</ArrayOfAS_TipiDocumento_Testata>' array";
			string data = System.Convert.ToString(TnetSql.ExecuteScalar(cmd));
			List<AS_TipiDocumento_Testata> lst = (List<AS_TipiDocumento_Testata>)TnetByteArray.StringToObject(typeof(List<AS_TipiDocumento_Testata>), data);
			// The rows came from the database, so each object is marked as existing and Save will
			// update rather than insert.
			lst.ForEach(A =>
			{
				A.IsNew = false;
			});
			return lst;
		}
		public static List<AS_TipiDocumento_Testata> GetBySerializationNoTimeout(string sql)
		{
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}
		/// <summary>
		/// Same as GetBySerialization, but the scalar is read through
		/// TnetSql.ExecuteScalarNoTimeout.
		/// </summary>
		public static List<AS_TipiDocumento_Testata> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			cmd.CommandText = "SELECT '<ArrayOfAS_TipiDocumento_Testata>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_TipiDocumento_Testata'), ELEMENTS), '') + '</ArrayOfAS_TipiDocumento_Testata>' array";
			string data = System.Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			List<AS_TipiDocumento_Testata> lst = (List<AS_TipiDocumento_Testata>)TnetByteArray.StringToObject(typeof(List<AS_TipiDocumento_Testata>), data);
			lst.ForEach(A =>
			{
				A.IsNew = false;
			});
			return lst;
		}
		/// <summary>
		/// Turns the current reader row into an object. All fourteen columns must be present in the
		/// result, since the reader's indexer throws on an unknown name. A DBNull column leaves the
		/// constructor default in place, so a NULL Descrizione reads back as an empty string and a
		/// NULL LUL as N.
		/// </summary>
		private static AS_TipiDocumento_Testata GetByReaderRow(SqlDataReader rd)
		{
			AS_TipiDocumento_Testata o_AS_TipiDocumento_Testata = new AS_TipiDocumento_Testata();
			if (rd["Codice"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.Codice = System.Convert.ToInt32(rd["Codice"]);
			if (rd["Descrizione"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.Descrizione = System.Convert.ToString(rd["Descrizione"]);
			if (rd["AmmetteControlloProgressivi"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.AmmetteControlloProgressivi = System.Convert.ToString(rd["AmmetteControlloProgressivi"]);
			if (rd["Obbligatorio"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.Obbligatorio = System.Convert.ToString(rd["Obbligatorio"]);
			if (rd["TipoProceduraPostel"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.TipoProceduraPostel = System.Convert.ToString(rd["TipoProceduraPostel"]);
			if (rd["TipoDocZalveNix"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.TipoDocZalveNix = System.Convert.ToInt16(rd["TipoDocZalveNix"]);
			if (rd["flgDocEasy"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.flgDocEasy = System.Convert.ToString(rd["flgDocEasy"]);
			if (rd["CartellaDocEasy"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.CartellaDocEasy = System.Convert.ToString(rd["CartellaDocEasy"]);
			if (rd["ClasseDocumentaleDocEasy"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.ClasseDocumentaleDocEasy = System.Convert.ToString(rd["ClasseDocumentaleDocEasy"]);
			if (rd["LUL"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.LUL = System.Convert.ToString(rd["LUL"]);
			if (rd["flgArancia"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.flgArancia = System.Convert.ToString(rd["flgArancia"]);
			if (rd["TipologiaDocumentale"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.TipologiaDocumentale = System.Convert.ToString(rd["TipologiaDocumentale"]);
			if (rd["TipologiaFlusso"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.TipologiaFlusso = System.Convert.ToString(rd["TipologiaFlusso"]);
			if (rd["RuoloDitta"] != DBNull.Value)
				o_AS_TipiDocumento_Testata.RuoloDitta = System.Convert.ToString(rd["RuoloDitta"]);

			// Marks the object as loaded, so that Save issues an UPDATE keyed on Codice.
			o_AS_TipiDocumento_Testata.IsNew = false;
			return o_AS_TipiDocumento_Testata;
		}

		/// <summary>
		/// Every row, with no ORDER BY, so the order is whatever the server returns.
		/// </summary>
		public static AS_TipiDocumento_Testata_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_TipiDocumento_Testata "));
		}

		/// <summary>
		/// ColsOrder goes through GetOrderBy before it is placed after ORDER BY; invalid text
		/// throws ArgumentException and no query runs.
		/// </summary>
		public static AS_TipiDocumento_Testata_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_TipiDocumento_Testata ORDER BY " + GetOrderBy(ColsOrder) + " "));
		}

		/// <summary>
		/// Same rows as a plain DataTable, without objects or IsNew.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Testata");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Testata ORDER BY " + GetOrderBy(ColsOrder) + " ");
		}

		/// <summary>
		/// Rebuilds an ORDER BY list from caller text, admitting only known column names and ASC or
		/// DESC. Each comma-separated part must be a column, optionally in square brackets,
		/// followed by nothing or by a direction; anything else throws. Example: "descrizione desc,
		/// [Codice]" becomes "[Descrizione] DESC, [Codice]". Null or empty input, a trailing comma
		/// or any empty part also throws, because that part yields no tokens.
		/// </summary>
		private static string GetOrderBy(string colsOrder)
		{
			string[] colonne = { Columns.Codice, Columns.Descrizione, Columns.AmmetteControlloProgressivi, Columns.Obbligatorio, Columns.TipoProceduraPostel, Columns.TipoDocZalveNix, Columns.flgDocEasy, Columns.CartellaDocEasy, Columns.ClasseDocumentaleDocEasy, Columns.LUL, Columns.flgArancia, Columns.TipologiaDocumentale, Columns.TipologiaFlusso, Columns.RuoloDitta };
			List<string> parti = new List<string>();
			foreach (string parte in (colsOrder ?? "").Split(','))
			{
				// Splitting on any whitespace with empty entries removed lets several spaces, tabs
				// or line breaks separate the column from the direction.
				string[] token = parte.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length < 1 || token.Length > 2)
					throw new ArgumentException("Ordinamento non valido: " + parte);
				string nome = token[0].Trim('[', ']');
				// The match ignores case, but the spelling from colonne is what goes into the SQL,
				// so caller text never reaches the query.
				string colonna = Array.Find(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
				if (colonna == null)
					throw new ArgumentException("Ordinamento non valido: " + parte);
				string direzione = "";
				if (token.Length == 2)
				{
					if (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
						direzione = " " + token[1].ToUpperInvariant();
					else
						throw new ArgumentException("Ordinamento non valido: " + parte);
				}
				// Brackets are put back around the matched name.
				parti.Add("[" + colonna + "]" + direzione);
			}
			return string.Join(", ", parti);
		}

		/// <summary>
		/// Runs the command on a new connection from TnetSql.ConnectionString, replacing any
		/// connection the command had, and builds one object per row through GetByReaderRow. The
		/// reader and connection are closed in finally whether or not reading fails. Any error is
		/// rethrown as a plain Exception carrying the original message, with the original error as
		/// inner exception.
		/// </summary>
		public static AS_TipiDocumento_Testata_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_TipiDocumento_Testata_Collection col = new AS_TipiDocumento_Testata_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool isPrimaRiga = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (isPrimaRiga)
					{
						isPrimaRiga = false;
						try
						{
							// Only the first row is read for a totaleRigheQuery column. If that
							// column is absent or does not hold a boxed int, the failure is
							// ignored and the total stays 0.
							col.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{ }
					}
					col.Add(GetByReaderRow(rd));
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
				if (rd != null && !rd.IsClosed)
					rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return col;
		}

		/// <summary>
		/// Looks the row up by Codice through the query class and returns the first match, or null
		/// when none is found.
		/// </summary>
		public static AS_TipiDocumento_Testata GetByPk(object par_Codice)
		{
			AS_TipiDocumento_Testata_Query qry = new AS_TipiDocumento_Testata_Query();
			qry.AddWhereUguale("Codice", par_Codice);
			AS_TipiDocumento_Testata_Collection col = qry.GetCollection();
			if (col.Count > 0)
				return col[0];
			else
				return null;
		}

		#endregion

		#region Metodi di Istanza
		/// <summary>
		/// Adds all fourteen column parameters, shared by the insert and update commands. A null
		/// field becomes DBNull.Value, and each parameter gets its SqlDbType set explicitly, so its
		/// type does not depend on the value passed in, even when that value is DBNull.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

			SqlParameter prm_Codice;
			if (_Codice == null)
				prm_Codice = new SqlParameter("@Codice", DBNull.Value);
			else
				prm_Codice = new SqlParameter("@Codice", _Codice);
			prm_Codice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Codice);
			SqlParameter prm_Descrizione;
			if (_Descrizione == null)
				prm_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
			else
				prm_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
			prm_Descrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_Descrizione);
			SqlParameter prm_AmmetteControlloProgressivi;
			if (_AmmetteControlloProgressivi == null)
				prm_AmmetteControlloProgressivi = new SqlParameter("@AmmetteControlloProgressivi", DBNull.Value);
			else
				prm_AmmetteControlloProgressivi = new SqlParameter("@AmmetteControlloProgressivi", _AmmetteControlloProgressivi);
			prm_AmmetteControlloProgressivi.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_AmmetteControlloProgressivi);
			SqlParameter prm_Obbligatorio;
			if (_Obbligatorio == null)
				prm_Obbligatorio = new SqlParameter("@Obbligatorio", DBNull.Value);
			else
				prm_Obbligatorio = new SqlParameter("@Obbligatorio", _Obbligatorio);
			prm_Obbligatorio.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_Obbligatorio);
			SqlParameter prm_TipoProceduraPostel;
			if (_TipoProceduraPostel == null)
				prm_TipoProceduraPostel = new SqlParameter("@TipoProceduraPostel", DBNull.Value);
			else
				prm_TipoProceduraPostel = new SqlParameter("@TipoProceduraPostel", _TipoProceduraPostel);
			prm_TipoProceduraPostel.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_TipoProceduraPostel);
			SqlParameter prm_TipoDocZalveNix;
			if (_TipoDocZalveNix == null)
				prm_TipoDocZalveNix = new SqlParameter("@TipoDocZalveNix", DBNull.Value);
			else
				prm_TipoDocZalveNix = new SqlParameter("@TipoDocZalveNix", _TipoDocZalveNix);
			prm_TipoDocZalveNix.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_TipoDocZalveNix);
			SqlParameter prm_flgDocEasy;
			if (_flgDocEasy == null)
				prm_flgDocEasy = new SqlParameter("@flgDocEasy", DBNull.Value);
			else
				prm_flgDocEasy = new SqlParameter("@flgDocEasy", _flgDocEasy);
			prm_flgDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_flgDocEasy);
			SqlParameter prm_CartellaDocEasy;
			if (_CartellaDocEasy == null)
				prm_CartellaDocEasy = new SqlParameter("@CartellaDocEasy", DBNull.Value);
			else
				prm_CartellaDocEasy = new SqlParameter("@CartellaDocEasy", _CartellaDocEasy);
			prm_CartellaDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_CartellaDocEasy);
			SqlParameter prm_ClasseDocumentaleDocEasy;
			if (_ClasseDocumentaleDocEasy == null)
				prm_ClasseDocumentaleDocEasy = new SqlParameter("@ClasseDocumentaleDocEasy", DBNull.Value);
			else
				prm_ClasseDocumentaleDocEasy = new SqlParameter("@ClasseDocumentaleDocEasy", _ClasseDocumentaleDocEasy);
			prm_ClasseDocumentaleDocEasy.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_ClasseDocumentaleDocEasy);
			SqlParameter prm_LUL;
			if (_LUL == null)
				prm_LUL = new SqlParameter("@LUL", DBNull.Value);
			else
				prm_LUL = new SqlParameter("@LUL", _LUL);
			prm_LUL.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_LUL);
			SqlParameter prm_flgArancia;
			if (_flgArancia == null)
				prm_flgArancia = new SqlParameter("@flgArancia", DBNull.Value);
			else
				prm_flgArancia = new SqlParameter("@flgArancia", _flgArancia);
			prm_flgArancia.SqlDbType = SqlDbType.NVarChar;

			cmd.Parameters.Add(prm_flgArancia);

			SqlParameter prm_TipologiaDocumentale;
			if (_TipologiaDocumentale == null)
				prm_TipologiaDocumentale = new SqlParameter("@TipologiaDocumentale", DBNull.Value);
			else
				prm_TipologiaDocumentale = new SqlParameter("@TipologiaDocumentale", _TipologiaDocumentale);
			prm_TipologiaDocumentale.SqlDbType = SqlDbType.NVarChar;

			cmd.Parameters.Add(prm_TipologiaDocumentale);

			SqlParameter prm_TipologiaFlusso;
			if (_TipologiaFlusso == null)
				prm_TipologiaFlusso = new SqlParameter("@TipologiaFlusso", DBNull.Value);
			else
				prm_TipologiaFlusso = new SqlParameter("@TipologiaFlusso", _TipologiaFlusso);
			prm_TipologiaFlusso.SqlDbType = SqlDbType.NVarChar;

			cmd.Parameters.Add(prm_TipologiaFlusso);

			SqlParameter prm_RuoloDitta;
			if (_RuoloDitta == null)
				prm_RuoloDitta = new SqlParameter("@RuoloDitta", DBNull.Value);
			else
				prm_RuoloDitta = new SqlParameter("@RuoloDitta", _RuoloDitta);
			prm_RuoloDitta.SqlDbType = SqlDbType.NVarChar;

			cmd.Parameters.Add(prm_RuoloDitta);
		}

		/// <summary>
		/// Checks lengths with Verifica before anything else, so an overlong field throws and no
		/// command is returned. Codice is inserted as given, so a new object needs it set
		/// beforehand. The command carries no connection: Insert hands it to TnetSql, while
		/// GetSaveCommand returns it to the caller.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO AS_TipiDocumento_Testata" +
			"(" +
				"Codice, " +
				"Descrizione, " +
				"AmmetteControlloProgressivi, " +
				"Obbligatorio, " +
				"TipoProceduraPostel, " +
				"TipoDocZalveNix, " +
				"flgDocEasy, " +
				"CartellaDocEasy, " +
				"ClasseDocumentaleDocEasy, " +
				"LUL, " +
				"flgArancia, " +

				"TipologiaDocumentale, " +
				"TipologiaFlusso, " +
				"RuoloDitta" +
			") " +

			"VALUES (" +

				"@Codice, " +
				"@Descrizione, " +
				"@AmmetteControlloProgressivi, " +
				"@Obbligatorio, " +
				"@TipoProceduraPostel, " +
				"@TipoDocZalveNix, " +
				"@flgDocEasy, " +
				"@CartellaDocEasy, " +
				"@ClasseDocumentaleDocEasy, " +
				"@LUL, " +
				"@flgArancia, " +

				"@TipologiaDocumentale, " +
				"@TipologiaFlusso, " +
				"@RuoloDitta" +
			")";
			return cmd;
		}

		public int  Insert()
		{
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Runs Verifica, then writes every field except Codice over the row whose Codice matches;
		/// null fields become NULL in the table. A Codice that matches no row changes nothing.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE AS_TipiDocumento_Testata SET Descrizione = @Descrizione,AmmetteControlloProgressivi = @AmmetteControlloProgressivi,Obbligatorio = @Obbligatorio,TipoProceduraPostel = @TipoProceduraPostel,TipoDocZalveNix = @TipoDocZalveNix,flgDocEasy = @flgDocEasy,CartellaDocEasy = @CartellaDocEasy,ClasseDocumentaleDocEasy = @ClasseDocumentaleDocEasy,LUL = @LUL,flgArancia = @flgArancia,TipologiaDocumentale = @TipologiaDocumentale,TipologiaFlusso = @TipologiaFlusso,RuoloDitta = @RuoloDitta WHERE Codice = @Codice";
			return cmd;
		}

		public int Update()
		{
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Builds its own Codice parameter instead of calling AddParameters, and skips Verifica,
		/// since only the key is needed.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter prm_Codice;
			if (_Codice == null)
				prm_Codice = new SqlParameter("@Codice", DBNull.Value);
			else
				prm_Codice = new SqlParameter("@Codice", _Codice);
			prm_Codice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Codice);
			cmd.CommandText = "DELETE AS_TipiDocumento_Testata WHERE Codice = @Codice";
			return cmd;
		}


		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// IsNew picks the command here but is not changed, so after an insert the object still
		/// counts as new until the caller sets IsNew to false.
		/// </summary>
		public void Save()
		{
			if (this.IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Same choice as Save, but the command is returned unrun so the caller decides when and
		/// how to execute it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}


		/// <summary>
		/// Throws on the first text field longer than its column limit, skipping null and empty
		/// fields. Example: a Descrizione of 51 characters throws, while one of 50 passes. Codice
		/// and TipoDocZalveNix are not checked. The limits match those in GetLength and must change
		/// together with them.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Descrizione))
			{
				if (_Descrizione.Length > 50)
					throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_AmmetteControlloProgressivi))
			{
				if (_AmmetteControlloProgressivi.Length > 1)
					throw new Exception("Campo AmmetteControlloProgressivi: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Obbligatorio))
			{
				if (_Obbligatorio.Length > 1)
					throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_TipoProceduraPostel))
			{
				if (_TipoProceduraPostel.Length > 2)
					throw new Exception("Campo TipoProceduraPostel: la lunghezza eccede i 2 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_flgDocEasy))
			{
				if (_flgDocEasy.Length > 1)
					throw new Exception("Campo flgDocEasy: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CartellaDocEasy))
			{
				if (_CartellaDocEasy.Length > 150)
					throw new Exception("Campo CartellaDocEasy: la lunghezza eccede i 150 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_ClasseDocumentaleDocEasy))
			{
				if (_ClasseDocumentaleDocEasy.Length > 200)
					throw new Exception("Campo ClasseDocumentaleDocEasy: la lunghezza eccede i 200 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_LUL))
			{
				if (_LUL.Length > 1)
					throw new Exception("Campo LUL: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_flgArancia))
			{
				if (_flgArancia.Length > 1)
					throw new Exception("Campo flgArancia: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_TipologiaDocumentale))
			{
				if (_TipologiaDocumentale.Length > 200)
					throw new Exception("Campo TipologiaDocumentale: la lunghezza eccede i 200 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_TipologiaFlusso))
			{
				if (_TipologiaFlusso.Length > 1)
					throw new Exception("Campo TipologiaFlusso: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_RuoloDitta))
			{
				if (_RuoloDitta.Length > 50)
					throw new Exception("Campo RuoloDitta: la lunghezza eccede i 50 caratteri consentiti");
			}
		}
		/// <summary>
		/// Returns the maximum text length for a column name, matched case-sensitively. Unknown
		/// names, and the numeric columns Codice and TipoDocZalveNix, give -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "Descrizione")
				return 50;
			if (campo == "AmmetteControlloProgressivi")
				return 1;
			if (campo == "Obbligatorio")
				return 1;
			if (campo == "TipoProceduraPostel")
				return 2;
			if (campo == "flgDocEasy")
				return 1;
			if (campo == "CartellaDocEasy")
				return 150;
			if (campo == "ClasseDocumentaleDocEasy")
				return 200;
			if (campo == "LUL")
				return 1;
			if (campo == "flgArancia")
				return 1;
			if (campo == "TipologiaDocumentale")
				return 200;
			if (campo == "TipologiaFlusso")
				return 1;
			if (campo == "RuoloDitta")
				return 50;
			return -1;
		}

        /// <summary>
        /// Returns true only when the flgFenberia column exists, the code parses as an integer, a row
        /// has that code and its value trimmed is "S" in any case. Every other case returns false.
        /// </summary>
        public static bool GetflgFenberia(object par_Codice)
        {

            // INFORMATION_SCHEMA is queried first so that the later SELECT is never sent to a
            // database whose table lacks the flgFenberia column, where it would fail.
            DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name
        FROM INFORMATION_SCHEMA.columns
        WHERE table_name = 'AS_TipiDocumento_Testata'
            AND column_name = 'flgFenberia'");

            if (dt == null || dt.Rows.Count == 0)
            {/*non esite il campo nella tabella di test*/
                return false;
            }

            int codice;
            // Parsing to int means only the parsed number's own text is concatenated into the SQL
            // below.
            if (par_Codice == null || !int.TryParse(par_Codice.ToString(), out codice))
                return false;

            dt = TnetSql.ExecuteReader(@" select flgFenberia 
                                      FROM[AS_TipiDocumento_Testata]
                                      where codice = " + codice.ToString());
            if (dt == null || dt.Rows.Count == 0)
            {
                return false;
            }
            else
            {
                // Field<string> expects a text column, and only the first row is read. NULL
                // becomes an empty string and gives false; " s " lowers and trims to s and gives
                // true.
                return (dt.Rows[0].Field<string>(0) ?? "").ToLower().Trim() == "S".ToLower();
            }
        }

        /// <summary>
        /// Matches Descrizione exactly through the query class and returns the first row the query
        /// yields, or null; when several rows share the description, only one is returned.
        /// </summary>
        public static AS_TipiDocumento_Testata GetByDescrizione(object par_Descrizione)
		{
			AS_TipiDocumento_Testata_Query qry = new AS_TipiDocumento_Testata_Query();
			qry.AddWhereUguale("Descrizione", par_Descrizione);
			AS_TipiDocumento_Testata_Collection col = qry.GetCollection();
			if (col.Count > 0)
				return col[0];
			else
				return null;
		}


		/// <summary>
		/// Next key computed as MAX(Codice) + 1. An empty table gives NULL, which is read as 0, so
		/// the first key is 1; with a largest Codice of 41 the result is 42.
		/// </summary>
		public static int GetProgressivo()
		{
			return System.Convert.ToInt32(TnetSql.ExecuteReader("SELECT MAX(Codice) AS massimo FROM  [AS_TipiDocumento_Testata]").Rows[0].Field<int?>(0).GetValueOrDefault().ToString()) + 1; 
		}


		/// <summary>
		/// Deletes the header's AS_TipiDocumento_Corpo rows and then the header itself, passing
		/// both commands together to TnetSql.ExecuteTransaction. Returns 1 when that call completes
		/// and -1 on any exception, which is not rethrown, so callers must check the result.
		/// </summary>
		public int DeleteCascate()
		{
			try
			{
				TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();

				SqlCommand cmd_Testata_figlio1 = new SqlCommand();
				// A separate parameter object is built here because a SqlParameter already added
				// to one command's collection cannot be added to another; GetDeleteCommand makes
				// its own.
				SqlParameter prm_Codice;
				if (_Codice == null)
					prm_Codice = new SqlParameter("@Codice", DBNull.Value);
				else
					prm_Codice = new SqlParameter("@Codice", _Codice);
				prm_Codice.SqlDbType = SqlDbType.Int;
				cmd_Testata_figlio1.Parameters.Add(prm_Codice);
				cmd_Testata_figlio1.CommandText = "DELETE AS_TipiDocumento_Corpo WHERE CodTipoDocumento = @Codice";
				// Corpo rows are queued first, ahead of the header row they refer to through
				// CodTipoDocumento.
				comandi.AddCommand(cmd_Testata_figlio1);

				SqlCommand cmd = this.GetDeleteCommand();
				comandi.AddCommand(cmd);
				TnetSql.ExecuteTransaction(comandi);
				return 1;
			}
			catch (Exception)
			{
				return -1;
			}
		}

		#endregion
	}

	[Serializable()]
	public class AS_TipiDocumento_Testata_Collection : List<AS_TipiDocumento_Testata>
	{

		int _totaleRighePerPaginazione;

		public AS_TipiDocumento_Testata_Collection()
		{
		}

		/// <summary>
		/// GetByDataReader fills this from the first row's totaleRigheQuery column when that column
		/// is present; otherwise it stays 0.
		/// </summary>
		public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
	}
}
