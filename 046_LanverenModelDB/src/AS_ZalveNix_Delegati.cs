/*
 * Maps rows of the AS_ZalveNix_Delegati table to objects of this class and writes them back
 * through parameterized SQL commands. Rows come in two ways: a reader path that copies each column
 * into a fresh instance, or an XML path that wraps a caller's SELECT in FOR XML and deserializes
 * the result. Either way, loaded objects get IsNew set to false. Writes go through Verifica, then
 * AddParameters, then a fixed INSERT or UPDATE keyed on Id. Save chooses between the two from
 * IsNew and stores the identity returned by an insert.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Xml.Serialization;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Entity for one row of AS_ZalveNix_Delegati. It reads rows into objects, checks field
	/// lengths before writing, and builds the insert, update and delete commands keyed on Id.
	/// </summary>
	public class AS_ZalveNix_Delegati : EntityGeneric
	{
		

		#region  CostantsColumns 
		/// <summary>
		/// Column names exactly as they appear in the table, matching the reader keys in
		/// GetByReaderRow and the names in the INSERT and UPDATE texts.
		/// </summary>
		public struct Columns
		{
			public const string Id = "Id";
			public const string DescrSintetica = "DescrSintetica";
			public const string CodFiscale = "CodFiscale";
			public const string TipoSoggetto = "TipoSoggetto";
			public const string Cognome = "Cognome";
			public const string Nome = "Nome";
			public const string Sesso = "Sesso";
			public const string ComuneStatoNascita = "ComuneStatoNascita";
			public const string Provincia = "Provincia";
			public const string DataNascita = "DataNascita";
			public const string Denominazione = "Denominazione";
			public const string DomFisc_ComuneStato = "DomFisc_ComuneStato";
			public const string DomFisc_Provincia = "DomFisc_Provincia";
			public const string DomFisc_FrazVia = "DomFisc_FrazVia";
			public const string DomFisc_NumCivico = "DomFisc_NumCivico";
			public const string DomFisc_Cap = "DomFisc_Cap";
			public const string Delegato_RelevantDocument = "Delegato_RelevantDocument";
			public const string Delegato_Role = "Delegato_Role";
			public const string DtInizioValDelegato = "DtInizioValDelegato";
			public const string DtFineValDelegato = "DtFineValDelegato";
		}


		/// <summary>
		/// Names of the string date properties of this class; these are not table columns, and no
		/// SQL here selects or writes them.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataNascita_Str = "DataNascita_Str";
			public const string DtInizioValDelegato_Str = "DtInizioValDelegato_Str";
			public const string DtFineValDelegato_Str = "DtFineValDelegato_Str";
		}
		#endregion


		#region  Variabili Private 
		/// <summary>
		/// Stays null on a new object until Save stores the identity from Insert, or until a loader
		/// reads it from the row.
		/// </summary>
		private int? _Id;
		private string _DescrSintetica;
		private string _CodFiscale;
		private string _TipoSoggetto;
		private string _Cognome;
		private string _Nome;
		private string _Sesso;
		private string _ComuneStatoNascita;
		private string _Provincia;
		/// <summary>
		/// A new object starts at 1 January 1900, not null, so an insert writes that date unless
		/// the caller changes or clears it.
		/// </summary>
		private DateTime? _DataNascita;
		private string _Denominazione;
		private string _DomFisc_ComuneStato;
		private string _DomFisc_Provincia;
		private string _DomFisc_FrazVia;
		private string _DomFisc_NumCivico;
		private string _DomFisc_Cap;
		/// <summary>
		/// Holds the column's raw bytes, sent as VarBinary; Verifica applies no length limit to it.
		/// </summary>
		private byte[] _Delegato_RelevantDocument;
		private string _Delegato_Role;
		private DateTime? _DtInizioValDelegato;
		private DateTime? _DtFineValDelegato;
		#endregion


		#region  Variabili Proprietà 
		public int? Id
		{
			get{return _Id;}
			set{_Id = value;}
		}

		public string DescrSintetica
		{
			get{return _DescrSintetica;}
			set{_DescrSintetica = value;}
		}

		public string CodFiscale
		{
			get{return _CodFiscale;}
			set{_CodFiscale = value;}
		}

		public string TipoSoggetto
		{
			get{return _TipoSoggetto;}
			set{_TipoSoggetto = value;}
		}

		public string Cognome
		{
			get{return _Cognome;}
			set{_Cognome = value;}
		}

		public string Nome
		{
			get{return _Nome;}
			set{_Nome = value;}
		}

		public string Sesso
		{
			get{return _Sesso;}
			set{_Sesso = value;}
		}

		public string ComuneStatoNascita
		{
			get{return _ComuneStatoNascita;}
			set{_ComuneStatoNascita = value;}
		}

		public string Provincia
		{
			get{return _Provincia;}
			set{_Provincia = value;}
		}

		public DateTime? DataNascita
		{
			get{return _DataNascita;}
			set{_DataNascita = value;}
		}

		/// <summary>
		/// String view of the same field as DataNascita; both the getter and the setter go through
		/// TnetConvert, so the two properties always stay in step.
		/// </summary>
		public string DataNascita_Str
		{
			//---
			get{return TnetConvert.ToDataString(_DataNascita);}
			set{_DataNascita = TnetConvert.ToDatetimeOrNull(value);}
		}

		public string Denominazione
		{
			get{return _Denominazione;}
			set{_Denominazione = value;}
		}

		public string DomFisc_ComuneStato
		{
			get{return _DomFisc_ComuneStato;}
			set{_DomFisc_ComuneStato = value;}
		}

		public string DomFisc_Provincia
		{
			get{return _DomFisc_Provincia;}
			set{_DomFisc_Provincia = value;}
		}

		public string DomFisc_FrazVia
		{
			get{return _DomFisc_FrazVia;}
			set{_DomFisc_FrazVia = value;}
		}

		public string DomFisc_NumCivico
		{
			get{return _DomFisc_NumCivico;}
			set{_DomFisc_NumCivico = value;}
		}

		public string DomFisc_Cap
		{
			get{return _DomFisc_Cap;}
			set{_DomFisc_Cap = value;}
		}

		       public byte[] Delegato_RelevantDocument
        {
            get { return _Delegato_RelevantDocument; }
            set { _Delegato_RelevantDocument = value; }
        }

		public string Delegato_Role
		{
			get{return _Delegato_Role;}
			set{_Delegato_Role = value;}
		}

		public DateTime? DtInizioValDelegato
		{
			get{return _DtInizioValDelegato;}
			set{_DtInizioValDelegato = value;}
		}

		/// <summary>
		/// String view of DtInizioValDelegato, converted through TnetConvert in both directions
		/// like DataNascita_Str.
		/// </summary>
		public string DtInizioValDelegato_Str
		{
			//---
			get{return TnetConvert.ToDataString(_DtInizioValDelegato);}
			set{_DtInizioValDelegato = TnetConvert.ToDatetimeOrNull(value);}
		}

		public DateTime? DtFineValDelegato
		{
			get{return _DtFineValDelegato;}
			set{_DtFineValDelegato = value;}
		}

		/// <summary>
		/// String view of DtFineValDelegato, converted through TnetConvert in both directions like
		/// DataNascita_Str.
		/// </summary>
		public string DtFineValDelegato_Str
		{
			//---
			get{return TnetConvert.ToDataString(_DtFineValDelegato);}
			set{_DtFineValDelegato = TnetConvert.ToDatetimeOrNull(value);}
		}

		/// <summary>
		/// Non-nullable Id. Convert.ToInt32 on a null object returns 0, so an unsaved object reads
		/// 0 here, and the catch also falls back to 0.
		/// </summary>
		public int NN_Id
		{
			get
			{
				try
				{
					//---
					return Convert.ToInt32(_Id);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Non-nullable birth date; if the conversion throws, it falls back to 1 January 1900, the
		/// same value the constructor sets.
		/// </summary>
		public DateTime NN_DataNascita
		{
			get
			{
				try
				{
					//---
					return Convert.ToDateTime(_DataNascita);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		/// <summary>
		/// Non-nullable start date, with the same 1900 fallback as NN_DataNascita if the conversion
		/// throws.
		/// </summary>
		public DateTime NN_DtInizioValDelegato
		{
			get
			{
				try
				{
					//---
					return Convert.ToDateTime(_DtInizioValDelegato);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		/// <summary>
		/// Non-nullable end date, with the same 1900 fallback as NN_DataNascita if the conversion
		/// throws.
		/// </summary>
		public DateTime NN_DtFineValDelegato
		{
			get
			{
				try
				{
					//---
					return Convert.ToDateTime(_DtFineValDelegato);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		/// <summary>
		/// True se il record è una nuova insert
		/// </summary>
		private bool _IsNew;
		/// <summary>
		/// Decides between INSERT and UPDATE in Save and GetSaveCommand. The constructor sets it to
		/// true, both loaders set it to false, and Save clears it after a successful insert.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion


		/// <summary>
		/// Defaults every string to empty rather than null, so AddParameters sends empty strings,
		/// not DBNull, for fields left untouched. TipoSoggetto and Sesso start as one-character
		/// values, which passes the one-character limit in Verifica.
		/// </summary>
		public AS_ZalveNix_Delegati()
		{
			_IsNew = true;
			_DescrSintetica = "";
			_CodFiscale = "";
			_TipoSoggetto = "F";
			_Cognome = "";
			_Nome = "";
			_Sesso = "M";
			_ComuneStatoNascita = "";
			_Provincia = "";
			// Parsed with the it-IT culture, which reads day first; "01/01/1900" gives 1 January
			// 1900 in either order.
			_DataNascita = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
			_Denominazione = "";
			_DomFisc_ComuneStato = "";
			_DomFisc_Provincia = "";
			_DomFisc_FrazVia = "";
			_DomFisc_NumCivico = "";
			_DomFisc_Cap = "";
			_Delegato_Role = "";
		}


		#region  Metodo Serializzazione 
		#region  ---GetBySerialization  
		///<summary>
		/// Metodo di Select nella tabella AS_ZalveNix_Delegati
		/// </summary>
		/// <param name="sql">Stringa di select</param>
		/// <returns>Lista Valori della classe AS_ZalveNix_Delegati</returns>
		public static List<AS_ZalveNix_Delegati> GetBySerialization(string sql)
		{
			//---
			return GetBySerialization(new SqlCommand(sql));
		}

		///<summary>
		/// Metodo di Select nella tabella AS_ZalveNix_Delegati
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		/// <returns>Lista Valori della classe AS_ZalveNix_Delegati</returns>
		public static List<AS_ZalveNix_Delegati> GetBySerialization(SqlCommand cmd)
		{
			//---
			cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_Delegati>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_Delegati'), ELEMENTS), '') + '</ArrayOfAS_ZalveNix_Delegati>' array";
			//---
			string xml = Convert.ToString(TnetSql.ExecuteScalar(cmd));
			//---
			List<AS_ZalveNix_Delegati> objs = ((List<AS_ZalveNix_Delegati>)(TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_Delegati>), xml)));
			//---
			objs.ForEach(delegate(AS_ZalveNix_Delegati a) { a.IsNew = false; });
			//---
			return objs;
		}


		///<summary>
		/// Metodo di Select nella tabella AS_ZalveNix_Delegati
		/// </summary>
		/// <param name="sql">Stringa di select</param>
		/// <returns>Lista Valori della classe AS_ZalveNix_Delegati</returns>
		public static List<AS_ZalveNix_Delegati> GetBySerializationNoTimeout(string sql)
		{
			//---
			return GetBySerializationNoTimeout(new SqlCommand(sql));
		}

		///<summary>
		/// Metodo di Select nella tabella AS_ZalveNix_Delegati
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		/// <returns>Lista Valori della classe AS_ZalveNix_Delegati</returns>
		public static List<AS_ZalveNix_Delegati> GetBySerializationNoTimeout(SqlCommand cmd)
		{
			//---
			cmd.CommandText = "SELECT '<ArrayOfAS_ZalveNix_Delegati>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('AS_ZalveNix_Delegati'), ELEMENTS), '') + '</ArrayOfAS_ZalveNix_Delegati>' array";
			//---
			string xml = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
			//---
			List<AS_ZalveNix_Delegati> objs = ((List<AS_ZalveNix_Delegati>)(TnetByteArray.StringToObject(typeof(List<AS_ZalveNix_Delegati>), xml)));
			//---
			objs.ForEach(delegate(AS_ZalveNix_Delegati a) { a.IsNew = false; });
			//---
			return objs;
		}

		#endregion


		#endregion


		#region  Metodi GetByDataReader 
		/// <summary>
		/// Metodo di Get
		/// </summary>
		/// <param name="rd">SqlDataReader</param>
		/// <returns></returns>
		private static AS_ZalveNix_Delegati GetByReaderRow(SqlDataReader rd)
		{
			// Starts from a default instance, so a NULL column keeps the constructor value. For
			// example, a NULL Sesso reads back as "M" and a NULL DataNascita as 1900-01-01, while
			// NULL Id and the NULL end dates stay null. The row must contain every column named
			// below, or the reader indexer throws.
			AS_ZalveNix_Delegati p = new AS_ZalveNix_Delegati();
			//---
			if(rd["Id"] != DBNull.Value)
			{
				// Convert.ToInt32 accepts any numeric column type that fits in an int.
				p.Id = Convert.ToInt32(rd["Id"]);
			}
			if(rd["DescrSintetica"] != DBNull.Value)
			{
				p.DescrSintetica = Convert.ToString(rd["DescrSintetica"]);
			}
			if(rd["CodFiscale"] != DBNull.Value)
			{
				p.CodFiscale = Convert.ToString(rd["CodFiscale"]);
			}
			if(rd["TipoSoggetto"] != DBNull.Value)
			{
				p.TipoSoggetto = Convert.ToString(rd["TipoSoggetto"]);
			}
			if(rd["Cognome"] != DBNull.Value)
			{
				p.Cognome = Convert.ToString(rd["Cognome"]);
			}
			if(rd["Nome"] != DBNull.Value)
			{
				p.Nome = Convert.ToString(rd["Nome"]);
			}
			if(rd["Sesso"] != DBNull.Value)
			{
				p.Sesso = Convert.ToString(rd["Sesso"]);
			}
			if(rd["ComuneStatoNascita"] != DBNull.Value)
			{
				p.ComuneStatoNascita = Convert.ToString(rd["ComuneStatoNascita"]);
			}
			if(rd["Provincia"] != DBNull.Value)
			{
				p.Provincia = Convert.ToString(rd["Provincia"]);
			}
			if(rd["DataNascita"] != DBNull.Value)
			{
				// DataNascita is converted with Convert.ToDateTime, so a date or datetime column
				// becomes a local DateTime with no time zone adjustment.
				p.DataNascita = Convert.ToDateTime(rd["DataNascita"]);
			}
			if(rd["Denominazione"] != DBNull.Value)
			{
				p.Denominazione = Convert.ToString(rd["Denominazione"]);
			}
			if(rd["DomFisc_ComuneStato"] != DBNull.Value)
			{
				p.DomFisc_ComuneStato = Convert.ToString(rd["DomFisc_ComuneStato"]);
			}
			if(rd["DomFisc_Provincia"] != DBNull.Value)
			{
				p.DomFisc_Provincia = Convert.ToString(rd["DomFisc_Provincia"]);
			}
			if(rd["DomFisc_FrazVia"] != DBNull.Value)
			{
				p.DomFisc_FrazVia = Convert.ToString(rd["DomFisc_FrazVia"]);
			}
			if(rd["DomFisc_NumCivico"] != DBNull.Value)
			{
				p.DomFisc_NumCivico = Convert.ToString(rd["DomFisc_NumCivico"]);
			}
			if(rd["DomFisc_Cap"] != DBNull.Value)
			{
				p.DomFisc_Cap = Convert.ToString(rd["DomFisc_Cap"]);
			}
			if(rd["Delegato_RelevantDocument"] != DBNull.Value)
			{
				// A direct cast rather than a conversion: the column has to come back as binary
				// data, or this line throws InvalidCastException.
				p.Delegato_RelevantDocument = (Byte[])rd["Delegato_RelevantDocument"];
			}
			if(rd["Delegato_Role"] != DBNull.Value)
			{
				p.Delegato_Role = Convert.ToString(rd["Delegato_Role"]);
			}
			if(rd["DtInizioValDelegato"] != DBNull.Value)
			{
				p.DtInizioValDelegato = Convert.ToDateTime(rd["DtInizioValDelegato"]);
			}
			if(rd["DtFineValDelegato"] != DBNull.Value)
			{
				p.DtFineValDelegato = Convert.ToDateTime(rd["DtFineValDelegato"]);
			}
			//---
			p.IsNew = false;
			//---
			return p;
		}

		/// <summary>
		/// Verifica che l'elenco di colonne per l'ordinamento non contenga caratteri non ammessi
		/// </summary>
		/// <param name="ColsOrder">Colonne di ordinamento</param>
		/// <returns>Colonne di ordinamento</returns>
		private static string CheckColsOrder(string ColsOrder)
		{
			// Only a comma-separated list of column names (plain, dotted or bracketed), each
			// optionally followed by ASC or DESC, is allowed, because the value is concatenated
			// into ORDER BY. "Cognome DESC, [Nome]" passes, while anything else throws.
			// A null value is passed through unchecked.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ColonneOrdinamento))
			{
				throw new ArgumentException("Colonne di ordinamento non valide");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <returns>Lista Valori</returns>
		public static AS_ZalveNix_Delegati_Collection GetAllCollection()
		{
			//---
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_Delegati "));
		}

		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <returns>Lista Valori</returns>
		public static AS_ZalveNix_Delegati_Collection GetAllCollection_Ord(string ColsOrder)
		{
			//---
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_ZalveNix_Delegati ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}

		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable()
		{
			//---
			return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_Delegati");
		}

		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			//---
			return TnetSql.ExecuteReader("SELECT * FROM AS_ZalveNix_Delegati ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}

		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <returns>Lista Valori della classe AS_ZalveNix_Delegati</returns>
		public static AS_ZalveNix_Delegati_Collection GetByDataReader(SqlCommand cmd)
		{
			//---
			AS_ZalveNix_Delegati_Collection res = new AS_ZalveNix_Delegati_Collection();
			//---
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			// Each call opens its own connection from TnetSql.ConnectionString and closes it in
			// finally, so the command passed in does not need a connection. Any connection it
			// already has is overwritten.
			SqlDataReader reader = null;
			cmd.Connection = cn;
			cn.Open();
			//--
			bool first = true;
			//--
			try
			{
				// A query that returns no rows gives an empty collection, never null. Only the two
				// lookups at the end of the class turn an empty result into null.
				reader = cmd.ExecuteReader();
				while(reader.Read())
				{
					// The total count for paging is read from the first row only, from a column
					// named totaleRigheQuery. If that column is missing or is not an int, the
					// failure is swallowed and TotaleRighePerPaginazione keeps its default.
					if (first)
					{
						//--
						first = false;
						//--
						try {
							//--
							res.TotaleRighePerPaginazione = ((int)reader["totaleRigheQuery"]);
							//--
						}
						catch {
						}
					}
					//--
					res.Add(GetByReaderRow(reader));
				}
			}
			catch(SqlException sqlEx)
			{
				// Both SQL errors and other failures are rethrown as a plain Exception with the
				// same message, and the original is kept as InnerException. Callers therefore
				// cannot catch SqlException directly.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Runs on success and on failure, so the reader and the connection are released
				// even when a row fails to convert.
				if (reader != null && !reader.IsClosed)
				{
					reader.Close();
				}
				cn.Close();
				cn.Dispose();
			}
			//---
			return res;
		}
		#endregion


		#region  Metodi GetByPkWith 
		/// <summary>
		/// Metodo di Select
		/// </summary>
		/// <param name="par_Id">Int</param>
		/// <returns>AS_ZalveNix_Delegati</returns>
		public static AS_ZalveNix_Delegati GetByPk(object par_Id)
		{
			// Filters on Id through the query class and returns the first match, or null when no
			// row has that Id.
			AS_ZalveNix_Delegati_Query q = new AS_ZalveNix_Delegati_Query();
			q.AddWhereUguale("Id", par_Id);
			AS_ZalveNix_Delegati_Collection res = q.GetCollection();
			if(res.Count == 0)
			{
				return null;
			}
			else
			{
				return res[0];
			}
		}

		#endregion


		#region  Metodo AddParameters 
		/// <summary>
		/// Metodo AddParameters
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		private void AddParameters(SqlCommand cmd)
		{
			//---
			SqlParameter _Id;
			// Every call adds all twenty parameters, @Id included. The INSERT text never
			// references @Id and only the UPDATE uses it. Calling this twice on the same command
			// would add duplicate names.
			if (!this._Id.HasValue)
			{
				_Id = new SqlParameter("@Id", DBNull.Value);
			}
			else
			{
				_Id = new SqlParameter("@Id", this._Id);
			}
			// The SQL type is set after construction, so a DBNull value still goes out as an Int
			// parameter.
			_Id.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_Id);

			
			SqlParameter _DescrSintetica;
			// A null string becomes DBNull, while an empty string is sent as an empty NVarChar;
			// the constructor defaults mean untouched fields take the second path.
			if (this._DescrSintetica == null)
			{
				_DescrSintetica = new SqlParameter("@DescrSintetica", DBNull.Value);
			}
			else
			{
				_DescrSintetica = new SqlParameter("@DescrSintetica", this._DescrSintetica);
			}
			_DescrSintetica.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DescrSintetica);

			
			SqlParameter _CodFiscale;
			if (this._CodFiscale == null)
			{
				_CodFiscale = new SqlParameter("@CodFiscale", DBNull.Value);
			}
			else
			{
				_CodFiscale = new SqlParameter("@CodFiscale", this._CodFiscale);
			}
			_CodFiscale.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_CodFiscale);

			
			SqlParameter _TipoSoggetto;
			if (this._TipoSoggetto == null)
			{
				_TipoSoggetto = new SqlParameter("@TipoSoggetto", DBNull.Value);
			}
			else
			{
				_TipoSoggetto = new SqlParameter("@TipoSoggetto", this._TipoSoggetto);
			}
			_TipoSoggetto.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_TipoSoggetto);

			
			SqlParameter _Cognome;
			if (this._Cognome == null)
			{
				_Cognome = new SqlParameter("@Cognome", DBNull.Value);
			}
			else
			{
				_Cognome = new SqlParameter("@Cognome", this._Cognome);
			}
			_Cognome.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Cognome);

			
			SqlParameter _Nome;
			if (this._Nome == null)
			{
				_Nome = new SqlParameter("@Nome", DBNull.Value);
			}
			else
			{
				_Nome = new SqlParameter("@Nome", this._Nome);
			}
			_Nome.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Nome);

			
			SqlParameter _Sesso;
			if (this._Sesso == null)
			{
				_Sesso = new SqlParameter("@Sesso", DBNull.Value);
			}
			else
			{
				_Sesso = new SqlParameter("@Sesso", this._Sesso);
			}
			_Sesso.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Sesso);

			
			SqlParameter _ComuneStatoNascita;
			if (this._ComuneStatoNascita == null)
			{
				_ComuneStatoNascita = new SqlParameter("@ComuneStatoNascita", DBNull.Value);
			}
			else
			{
				_ComuneStatoNascita = new SqlParameter("@ComuneStatoNascita", this._ComuneStatoNascita);
			}
			_ComuneStatoNascita.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_ComuneStatoNascita);

			
			SqlParameter _Provincia;
			if (this._Provincia == null)
			{
				_Provincia = new SqlParameter("@Provincia", DBNull.Value);
			}
			else
			{
				_Provincia = new SqlParameter("@Provincia", this._Provincia);
			}
			_Provincia.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Provincia);

			
			SqlParameter _DataNascita;
			if (!this._DataNascita.HasValue)
			{
				_DataNascita = new SqlParameter("@DataNascita", DBNull.Value);
			}
			else
			{
				_DataNascita = new SqlParameter("@DataNascita", this._DataNascita);
			}
			_DataNascita.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(_DataNascita);

			
			SqlParameter _Denominazione;
			if (this._Denominazione == null)
			{
				_Denominazione = new SqlParameter("@Denominazione", DBNull.Value);
			}
			else
			{
				_Denominazione = new SqlParameter("@Denominazione", this._Denominazione);
			}
			_Denominazione.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Denominazione);

			
			SqlParameter _DomFisc_ComuneStato;
			if (this._DomFisc_ComuneStato == null)
			{
				_DomFisc_ComuneStato = new SqlParameter("@DomFisc_ComuneStato", DBNull.Value);
			}
			else
			{
				_DomFisc_ComuneStato = new SqlParameter("@DomFisc_ComuneStato", this._DomFisc_ComuneStato);
			}
			_DomFisc_ComuneStato.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DomFisc_ComuneStato);

			
			SqlParameter _DomFisc_Provincia;
			if (this._DomFisc_Provincia == null)
			{
				_DomFisc_Provincia = new SqlParameter("@DomFisc_Provincia", DBNull.Value);
			}
			else
			{
				_DomFisc_Provincia = new SqlParameter("@DomFisc_Provincia", this._DomFisc_Provincia);
			}
			_DomFisc_Provincia.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DomFisc_Provincia);

			
			SqlParameter _DomFisc_FrazVia;
			if (this._DomFisc_FrazVia == null)
			{
				_DomFisc_FrazVia = new SqlParameter("@DomFisc_FrazVia", DBNull.Value);
			}
			else
			{
				_DomFisc_FrazVia = new SqlParameter("@DomFisc_FrazVia", this._DomFisc_FrazVia);
			}
			_DomFisc_FrazVia.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DomFisc_FrazVia);

			
			SqlParameter _DomFisc_NumCivico;
			if (this._DomFisc_NumCivico == null)
			{
				_DomFisc_NumCivico = new SqlParameter("@DomFisc_NumCivico", DBNull.Value);
			}
			else
			{
				_DomFisc_NumCivico = new SqlParameter("@DomFisc_NumCivico", this._DomFisc_NumCivico);
			}
			_DomFisc_NumCivico.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DomFisc_NumCivico);

			
			SqlParameter _DomFisc_Cap;
			if (this._DomFisc_Cap == null)
			{
				_DomFisc_Cap = new SqlParameter("@DomFisc_Cap", DBNull.Value);
			}
			else
			{
				_DomFisc_Cap = new SqlParameter("@DomFisc_Cap", this._DomFisc_Cap);
			}
			_DomFisc_Cap.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_DomFisc_Cap);

			
			// A null array becomes DBNull; an empty array is sent as a zero-length binary value.
			SqlParameter _Delegato_RelevantDocument;
			if (this._Delegato_RelevantDocument == null)
			{
				_Delegato_RelevantDocument = new SqlParameter("@Delegato_RelevantDocument", DBNull.Value);
			}
			else
			{
				_Delegato_RelevantDocument = new SqlParameter("@Delegato_RelevantDocument", this._Delegato_RelevantDocument);
			}
			// Setting VarBinary keeps the parameter typed as binary even when its value is DBNull.
			_Delegato_RelevantDocument.SqlDbType = System.Data.SqlDbType.VarBinary;
			cmd.Parameters.Add(_Delegato_RelevantDocument);

			
			SqlParameter _Delegato_Role;
			if (this._Delegato_Role == null)
			{
				_Delegato_Role = new SqlParameter("@Delegato_Role", DBNull.Value);
			}
			else
			{
				_Delegato_Role = new SqlParameter("@Delegato_Role", this._Delegato_Role);
			}
			_Delegato_Role.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(_Delegato_Role);

			
			SqlParameter _DtInizioValDelegato;
			if (!this._DtInizioValDelegato.HasValue)
			{
				_DtInizioValDelegato = new SqlParameter("@DtInizioValDelegato", DBNull.Value);
			}
			else
			{
				_DtInizioValDelegato = new SqlParameter("@DtInizioValDelegato", this._DtInizioValDelegato);
			}
			_DtInizioValDelegato.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(_DtInizioValDelegato);

			
			SqlParameter _DtFineValDelegato;
			if (!this._DtFineValDelegato.HasValue)
			{
				_DtFineValDelegato = new SqlParameter("@DtFineValDelegato", DBNull.Value);
			}
			else
			{
				_DtFineValDelegato = new SqlParameter("@DtFineValDelegato", this._DtFineValDelegato);
			}
			_DtFineValDelegato.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(_DtFineValDelegato);

		}
		#endregion


		#region  Metodo GetInsertCommand 
		/// <summary>
		/// Metodo di insert completo
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetInsertCommand()
		{
			//---
			Verifica();
			//---
			SqlCommand cmd = new SqlCommand();
			//---
			AddParameters(cmd);
			// Id is left out of the column list so that the database assigns it. The trailing
			// SELECT returns the new identity as the command's scalar result, which Insert reads.
			cmd.CommandText = "INSERT INTO AS_ZalveNix_Delegati(DescrSintetica, CodFiscale, TipoSoggetto, Cognome, Nome, Sesso, ComuneStatoNascita, Provincia, DataNascita, Denominazione, DomFisc_ComuneStato, DomFisc_Provincia, DomFisc_FrazVia, DomFisc_NumCivico, DomFisc_Cap, Delegato_RelevantDocument, Delegato_Role, DtInizioValDelegato, DtFineValDelegato) VALUES (@DescrSintetica, @CodFiscale, @TipoSoggetto, @Cognome, @Nome, @Sesso, @ComuneStatoNascita, @Provincia, @DataNascita, @Denominazione, @DomFisc_ComuneStato, @DomFisc_Provincia, @DomFisc_FrazVia, @DomFisc_NumCivico, @DomFisc_Cap, @Delegato_RelevantDocument, @Delegato_Role, @DtInizioValDelegato, @DtFineValDelegato) SELECT @@IDENTITY ";
			//---
			return cmd;
		} //InsertCommand 

		/// <summary>
		/// Metodo di insert
		/// </summary>
		/// <returns>int (Id)</returns>
		public int Insert()
		{
			//--
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
		}
		#endregion


		#region  Metodo GetUpdate 
		/// <summary>
		/// Metodo di update completo
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetUpdateCommand()
		{
			//---
			Verifica();
			//---
			SqlCommand cmd = new SqlCommand();
			//---
			AddParameters(cmd);
			// Every column except Id is overwritten with the object's current values, so fields
			// never loaded or set are written back as their defaults. With a null Id, WHERE Id =
			// NULL matches no row and the call affects 0 rows.
			cmd.CommandText = "UPDATE AS_ZalveNix_Delegati SET DescrSintetica = @DescrSintetica,CodFiscale = @CodFiscale,TipoSoggetto = @TipoSoggetto,Cognome = @Cognome,Nome = @Nome,Sesso = @Sesso,ComuneStatoNascita = @ComuneStatoNascita,Provincia = @Provincia,DataNascita = @DataNascita,Denominazione = @Denominazione,DomFisc_ComuneStato = @DomFisc_ComuneStato,DomFisc_Provincia = @DomFisc_Provincia,DomFisc_FrazVia = @DomFisc_FrazVia,DomFisc_NumCivico = @DomFisc_NumCivico,DomFisc_Cap = @DomFisc_Cap,Delegato_RelevantDocument = @Delegato_RelevantDocument,Delegato_Role = @Delegato_Role,DtInizioValDelegato = @DtInizioValDelegato,DtFineValDelegato = @DtFineValDelegato WHERE Id = @Id";
			//---
			return cmd;
		} //UpdateCommand 

		/// <summary>
		/// Metodo di update
		/// </summary>
		/// <returns>int (Record Affected)</returns>
		public int Update()
		{
			//--
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion


		#region  Metodo GetDelete 
		/// <summary>
		/// Metodo di delete
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetDeleteCommand()
		{
			//---
			SqlCommand cmd = new SqlCommand();
			//---
			SqlParameter _Id;
			// Builds only the @Id parameter and skips Verifica, since a delete needs no field
			// values. A null Id is sent as DBNull and matches no row.
			if (!this._Id.HasValue)
			{
				_Id = new SqlParameter("@Id", DBNull.Value);
			}
			else
			{
				_Id = new SqlParameter("@Id", this._Id);
			}
			_Id.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(_Id);
			// Returns the affected row count through ExecuteNonQuery: 1 when the Id exists, 0
			// otherwise.
			cmd.CommandText = "DELETE AS_ZalveNix_Delegati WHERE Id = @Id";
			//---
			return cmd;
		} //DeleteCommand 

		/// <summary>
		/// Metodo di delete
		/// </summary>
		/// <returns>int (Record Affected)</returns>
		public int Delete()
		{
			//--
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion


		#region  Metodo GetSaveCommand 
		/// <summary>
		/// Save Method
		/// </summary>
		public void Save()
		{
			// The new Id returned by Insert is stored back into this object, so a later Save updates it.
			if(IsNew)
			{
				_Id = Insert();
				// Cleared only after Insert returns, so if the insert throws, the object stays new
				// and a retry inserts again.
				_IsNew = false;
			}
			else
				Update();
		}

		/// <summary>
		/// Metodo di insert completo
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetSaveCommand()
		{
			//---
			if(IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		} //SaveCommand 
		#endregion


		#region  Metodo Verifica 
		/// <summary>
		/// Metodo per verificare la coerenza (lunghezza) dei dati
		/// </summary>
		/// <returns></returns>
		private void Verifica()
		{
			// The checks run in order and throw a plain Exception for the first field over its
			// limit. For example, a 17-character CodFiscale fails against 16. Null and empty
			// strings always pass, and the dates and the binary document are not checked.
			if (!string.IsNullOrEmpty(_DescrSintetica) && _DescrSintetica.Length > 100)
			{
				throw new Exception("Campo DescrSintetica: la lunghezza eccede i 100 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_CodFiscale) && _CodFiscale.Length > 16)
			{
				throw new Exception("Campo CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_TipoSoggetto) && _TipoSoggetto.Length > 1)
			{
				throw new Exception("Campo TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Cognome) && _Cognome.Length > 60)
			{
				throw new Exception("Campo Cognome: la lunghezza eccede i 60 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Nome) && _Nome.Length > 60)
			{
				throw new Exception("Campo Nome: la lunghezza eccede i 60 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Sesso) && _Sesso.Length > 1)
			{
				throw new Exception("Campo Sesso: la lunghezza eccede i 1 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_ComuneStatoNascita) && _ComuneStatoNascita.Length > 40)
			{
				throw new Exception("Campo ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Provincia) && _Provincia.Length > 2)
			{
				throw new Exception("Campo Provincia: la lunghezza eccede i 2 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_Denominazione) && _Denominazione.Length > 60)
			{
				throw new Exception("Campo Denominazione: la lunghezza eccede i 60 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_DomFisc_ComuneStato) && _DomFisc_ComuneStato.Length > 40)
			{
				throw new Exception("Campo DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_DomFisc_Provincia) && _DomFisc_Provincia.Length > 2)
			{
				throw new Exception("Campo DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_DomFisc_FrazVia) && _DomFisc_FrazVia.Length > 35)
			{
				throw new Exception("Campo DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_DomFisc_NumCivico) && _DomFisc_NumCivico.Length > 6)
			{
				throw new Exception("Campo DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_DomFisc_Cap) && _DomFisc_Cap.Length > 5)
			{
				throw new Exception("Campo DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");
			}

			// The last check; these limits must match the values in GetLength, because the two
			// lists are kept by hand.
			if (!string.IsNullOrEmpty(_Delegato_Role) && _Delegato_Role.Length > 50)
			{
				throw new Exception("Campo Delegato_Role: la lunghezza eccede i 50 caratteri consentiti");
			}

		}

		/// <summary>
		/// Returns the maximum length that Verifica enforces for a column name, such as 16 for
		/// "CodFiscale". The match is exact and case-sensitive.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "DescrSintetica")
			{
				return 100;
			}

			if (campo == "CodFiscale")
			{
				return 16;
			}

			if (campo == "TipoSoggetto")
			{
				return 1;
			}

			if (campo == "Cognome")
			{
				return 60;
			}

			if (campo == "Nome")
			{
				return 60;
			}

			if (campo == "Sesso")
			{
				return 1;
			}

			if (campo == "ComuneStatoNascita")
			{
				return 40;
			}

			if (campo == "Provincia")
			{
				return 2;
			}

			if (campo == "Denominazione")
			{
				return 60;
			}

			if (campo == "DomFisc_ComuneStato")
			{
				return 40;
			}

			if (campo == "DomFisc_Provincia")
			{
				return 2;
			}

			if (campo == "DomFisc_FrazVia")
			{
				return 35;
			}

			if (campo == "DomFisc_NumCivico")
			{
				return 6;
			}

			if (campo == "DomFisc_Cap")
			{
				return 5;
			}

			if (campo == "Delegato_Role")
			{
				return 50;
			}

			// Returned for any name not listed, including Id, the date columns, the binary
			// document and a misspelled name.
			return -1;
		}
		#endregion


		#region  Metodo GetMax 
		/// <summary>
		/// Metodo di Massimo
		/// </summary>
		/// <returns>Massimo</returns>
		public static int GetMax()
		{
			// isnull turns the max of an empty table into 0, so the result is 0 rather than DBNull
			// when there are no rows.
			DataTable dt = TnetSql.ExecuteReader(" SELECT  isnull(max(id),0) AS massimo FROM  AS_ZalveNix_Delegati ");
			// Field<int> requires the column to come back as int, which max over an int Id column
			// gives.
			return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString());
		}
		#endregion


		#region AS_ZalveNix_DitteDelegati
		/// <summary>
		/// Recupera la lista dei delegati a partire dal codice anagrafe impronta ditta
		/// </summary>
		/// <param name="codiceDittaImprInf"></param>
		/// <returns></returns>
		public static AS_ZalveNix_Delegati_Collection GetDelegatiByCodDittaImprInf(string codiceDittaImprInf)
		{
			// Joins through the link table AS_ZalveNix_DitteDelegati on IdDelegato and returns the
			// delegate rows linked to the given code, with no check on validity dates.
			SqlCommand cmd = new SqlCommand("SELECT AS_ZalveNix_Delegati.*\r\nFROM AS_ZalveNix_DitteDelegati AS DI INNER JOIN AS_ZalveNix_Delegati \r\n    ON DI.IdDelegato = AS_ZalveNix_Delegati.Id\r\nWHERE DI.CodiceAnagrafeDittaImprInf = @codiceDittaImprInf");
			//---
			SqlParameter _codiceDittaImprInf = new SqlParameter("@codiceDittaImprInf", codiceDittaImprInf);
			// The code is sent as VarChar, not NVarChar, to match the way it is compared in the
			// link table.
			_codiceDittaImprInf.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_codiceDittaImprInf);
			// Reads through GetByDataReader, so the query must return every table column; it does
			// this with AS_ZalveNix_Delegati.*.
			AS_ZalveNix_Delegati_Collection delegati = GetByDataReader(cmd);
			//--
			if (delegati.Count > 0)
			{
				return delegati;
			}
			else
			{
				// Unlike GetByDataReader, this returns null rather than an empty collection when
				// nothing matches, so callers must check for null.
				return null;
			}
		}

		/// <summary>
		/// Recupera la lista dei delegati validi a partire dal codice anagrafe impronta ditta
		/// </summary>
		/// <param name="codiceDittaImprInf"></param>
		/// <returns></returns>
		public static AS_ZalveNix_Delegati_Collection GetAllValidiByCodDittaImprInf(object codiceDittaImprInf)
		{
			// Keeps a delegate only if both its own row and its link row are valid now. Each
			// window is inclusive and open where its bound is NULL. For example, a delegate whose
			// end date is yesterday is dropped even if the link row has no end date. DISTINCT
			// removes duplicates when several link rows qualify.
			SqlCommand cmd = new SqlCommand("SELECT distinct DE.*\r\n                FROM AS_ZalveNix_DitteDelegati AS DI INNER JOIN AS_ZalveNix_Delegati DE\r\n                ON DI.IdDelegato = DE.Id\r\n                WHERE DI.CodiceAnagrafeDittaImprInf = @codiceDittaImprInf\r\n                  and (DE.DtInizioValDelegato IS NULL OR DE.DtInizioValDelegato <= GETDATE())\r\n                  AND (DE.DtFineValDelegato IS NULL OR DE.DtFineValDelegato >= GETDATE()) \r\n                  and (DI.DtInizioValDelegato IS NULL OR DI.DtInizioValDelegato <= GETDATE())\r\n                  AND (DI.DtFineValDelegato IS NULL OR DI.DtFineValDelegato >= GETDATE())  ");
			//---
			SqlParameter _codiceDittaImprInf = new SqlParameter("@codiceDittaImprInf", codiceDittaImprInf);
			// The parameter is typed VarChar while the value is passed as object, so the caller's
			// value has to be convertible to a string.
			_codiceDittaImprInf.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(_codiceDittaImprInf);
			AS_ZalveNix_Delegati_Collection delegati = GetByDataReader(cmd);
			//--
			if (delegati.Count > 0)
			{
				return delegati;
			}
			else
			{
				// Returns null, not an empty collection, when no delegate is currently valid for
				// the code.
				return null;
			}
		}


		#endregion
	}
}
