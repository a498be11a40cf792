/*
 * Maps rows of the TestataProspettiva table to objects and back, and works out which category
 * codes a user or company may reach. Reads go through three paths. TestataProspettiva_Query is
 * used for key and description lookups. GetByDataReader turns each reader row into an object
 * through GetByReaderRow. GetBySerialization wraps a query in FOR XML and deserializes the result.
 * Writes build a parameterized SqlCommand from the private fields through AddParameters, after
 * Verifica has checked string lengths, and Save chooses INSERT or UPDATE from IsNew, which the
 * constructor sets to true and every load path shown here sets to false. The permission methods
 * return the category codes granted through the user's groups and the company's rights and, unless
 * copying, merge in codes from UtenteVisibilita and DocumentiVisione.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;

namespace Lanveren.Model.DB
{
	/// <summary>
	/// Classe che rappresenta l'oggetto TestataProspettiva
	/// </summary>
	public class TestataProspettiva:EntityGeneric
	{
	/// <summary>
	/// Backing fields, one per table column listed in Columns; AddParameters sends a null value in
	/// any of them to the database as DBNull, and the constructor gives most of them a non-null
	/// default.
	/// </summary>
	private Nullable<int> _Codice;
    private String _Descrizione;
    private Nullable<int> _CartellaCorrente;
    private Nullable<int> _ProgressivoFile;
    private String _Versioning;
    private String _TipoProtocollo;
    private String _SerieProtocollo;
    private String _AmmettiCambioProtocollo;
    private Nullable<int> _NumeroMesiValiditaDocumenti;
    private String _DocumentiCriptati;
    private Nullable<int> _NotificheUtenti;
    private Nullable<bool> _AbilitaWatermark;
    private String _TestoWatermark;
    private String _FontWatermark;
    private Nullable<int> _ArgbFontWatermark;
    private Nullable<bool> _FlWatermarkPaginaEmptyPdf;
    #region Static_Method
        /// <summary>
        /// Metodo che ritorna il progressivo corretto per la tabella TestataProspettiva
        /// </summary>
        /// <returns>il valore del progressivo</returns>
        public static int GetProgressivo()
        {
            // Reads the counter row of type 'C' from Progressivi; only the first returned row is
            // used.
            string sql = "SELECT * FROM   Progressivi WHERE     (Tipologia = 'C')";
            bool imposta = false;
            int nuovoProgressivo = 0;
            DataTable dt = TnetSql.ExecuteReader(sql);
            // A null table and an empty table are treated alike: both mean the counter row does
            // not exist yet and must be seeded.
            if (dt == null)
            {
                imposta = true;
            }
            else
            {
                if (dt.Rows.Count == 0)
                {
                    imposta = true;
                }
                else
                {
                    // The Progressivo cell is converted through its string form; for example a
                    // stored 7 leaves nuovoProgressivo at 7 and the method returns 8.
                    nuovoProgressivo = Convert.ToInt32(dt.Rows[0]["Progressivo"].ToString());
                }
            }
            if (imposta)
            {
                // Seeds the counter row with Progressivo 0 so later reads find it; in this branch
                // nuovoProgressivo is still 0, so the call returns 1.
                TnetSql.ExecuteNonQuery("INSERT INTO Progressivi (Tipologia, Codice, Progressivo) Values ('C', 0, 0)");
                
            }
            
            // The stored value itself is not changed by this method; only the seeding insert above
            // writes to Progressivi.
            return nuovoProgressivo + 1;
        }

        /// <summary>
        /// Metodo che torna una istanza di TestataProspettiva con i valori trovati nella table TestataProspettiva filtrata per descrizione
        /// </summary>
        /// <param name="par_Descrizione"> di tipo String, filtro</param>
        public static TestataProspettiva GetByDescrizione(Object par_Descrizione)
        {

            // Exact-match filter on Descrizione; when several rows share the description, the
            // first item of the collection is returned, and null is returned when none match.
            TestataProspettiva_Query qry = new TestataProspettiva_Query();
            qry.AddWhereUguale(TestataProspettiva_Query.Columns.Descrizione, par_Descrizione);
            TestataProspettiva_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            return null;
        }

        /// <summary>
        /// Loads the headers whose Codice is in codCategorie and, when bvisibiliUtente is true,
        /// keeps only those the user can at least read for the given company. A null array returns
        /// null rather than an empty collection, so callers must check for null.
        /// </summary>
        public static TestataProspettiva_Collection GetCategorieTestataInLista( string[] codCategorie, bool bvisibiliUtente, Object par_Utente, Object par_Ditta)
        {
               TestataProspettiva_Query qry = new TestataProspettiva_Query();
                String[] categorieInLista = codCategorie;

               if(categorieInLista != null)
               {

                    qry.AddWhereIn(TestataProspettiva_Query.Columns.Codice, categorieInLista);
               }
               else
               {
                   return null;
               }

               TestataProspettiva_Collection collRestituire = qry.GetCollection();

                if (!bvisibiliUtente)
                {
                    return collRestituire;
                }
              
               // No category filter and bScrittura false, so this is the full read-or-write set,
               // including the UtenteVisibilita and DocumentiVisione codes because bCopia is false
               // in this overload.
               List<int> catVisibiliUtente =  TestataProspettiva.GetCategorieAssociateAUtente(par_Utente, par_Ditta, null, false);

               // Every row here matched the IN filter on Codice, and SQL NULL never matches IN, so
               // Codice has a value on each item.
               List<TestataProspettiva> categorieFiltrate = collRestituire.FindAll(x => catVisibiliUtente.Contains(x.Codice.Value));
               // FindAll returns a plain List, so the survivors are copied into a fresh
               // collection; properties set on the first collection, such as
               // TotaleRighePerPaginazione, are not carried over.
               collRestituire = new TestataProspettiva_Collection();
               foreach (TestataProspettiva TempTesta in categorieFiltrate)
               {
                   collRestituire.Add(TempTesta);
               }
              
               return collRestituire;
           
        }

        /// <summary>
        /// Returns the distinct category codes (Tipo 'C') for which the company has read or write
        /// rights; with bScrittura only write rights count. A null result table yields an empty
        /// list, never null.
        /// </summary>
        public static List<int> GetCategorieAssociateADitta(Object par_Ditta, Boolean bScrittura)
        {
            SqlCommand cmd = new SqlCommand();
           
            List<int> lista = new List<int>();
            string strSql = "  select DISTINCT Codice as codiceCategoria  from DirittiDitta  WHERE      (DirittiDitta.Ditta = @Ditta)    and  DirittiDitta.Tipo ='C'   AND  (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')";
            if (bScrittura)
            {
                // Appended with AND, so combined with the read-or-write clause it leaves only rows
                // whose Scrittura is 'S'.
                strSql += "  AND (DirittiDitta.Scrittura = 'S') ";
            }
            cmd.CommandText = strSql;
            // Ditta is bound as a VarChar parameter, whatever type the caller passes in the
            // Object.
            SqlParameter p2 = new SqlParameter("@Ditta", par_Ditta);
            p2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p2);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                // Each codiceCategoria value is converted with Convert.ToInt32, so a NULL in that
                // column would make the conversion throw.
                var list = dt.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"]));
                lista = list.ToList();
            }

            return lista;
        }

        /// <summary>
        /// Convenience overload with bCopia false, so the extra visibility sources below are merged
        /// in.
        /// </summary>
        public static List<int> GetCategorieAssociateAUtente(Object par_Utente, Object par_Ditta, Object par_CodCategoria, Boolean bScrittura)
        {
            return GetCategorieAssociateAUtente(par_Utente, par_Ditta, par_CodCategoria, bScrittura, false);

        }
        /// <summary>
        /// Builds the list from four tables: the user's groups, the group rights on category codes,
        /// the company rights on the same Tipo and Codice, and the group-company link for that
        /// group and company. Each of the three rights levels must grant read or write, and all
        /// three narrow further when writing or copying is requested.
        /// </summary>
        public static List<int> GetCategorieAssociateAUtente(Object par_Utente, Object par_Ditta, Object par_CodCategoria, Boolean bScrittura, bool bCopia)
        {
            SqlCommand cmd = new SqlCommand();
            List<int> lista = new List<int>();
            String strSql = " SELECT DISTINCT DirittiGruppi.Codice as codiceCategoria " +
                            " FROM         Gruppi_AssociazioneUtenti " +
                            " INNER JOIN " +
                            " DirittiGruppi   ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo " +
                            " INNER JOIN DirittiDitta  ON DirittiGruppi.Tipo = DirittiDitta.Tipo AND DirittiGruppi.Codice = DirittiDitta.Codice " +
                            " INNER JOIN " +
                            " DirittiGruppiDitta  ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo AND DirittiDitta.Ditta = DirittiGruppiDitta.CodiceDitta " +
                            " WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)   AND (DirittiDitta.Ditta = @Ditta)  AND (DirittiGruppi.Tipo = 'C')   AND (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')  AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S') AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S')";
                            
            
            // Write access requires Scrittura 'S' at the group level, the company level and the
            // group-company level together.
            if (bScrittura)
            {
                strSql +=" AND (DirittiGruppi.Scrittura = 'S') AND (DirittiDitta.Scrittura = 'S') and (DirittiGruppiDitta.Scrittura = 'S') ";
            }

            // Copy mode also requires CopiaFile 'S' on the group right, and it skips the extra
            // visibility sources merged further down.
            if (bCopia)
            {
                strSql += " AND (DirittiGruppi.CopiaFile = 'S')";

            }
            // Optional single-category check; the @CodCategoria parameter is added only when its
            // placeholder is appended, so text and parameters stay in step.
            if (par_CodCategoria != null)
            {
                strSql += " And DirittiGruppi.Codice =@CodCategoria";

                SqlParameter p4 = new SqlParameter("@CodCategoria", par_CodCategoria);
                p4.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(p4);
            }
            cmd.CommandText = strSql;

            // Utente and Ditta are bound as VarChar parameters; both are always required by the
            // WHERE clause.
            SqlParameter p2 = new SqlParameter("@Utente", par_Utente);
            p2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p2);

            SqlParameter p3 = new SqlParameter("@Ditta", par_Ditta);
            p3.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p3);

            // A null table or one with no rows leaves lista empty, and the merges below may still
            // add codes to it.
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    var list = dt.AsEnumerable().Select(row => Convert.ToInt32(row["codiceCategoria"]));
                    lista = list.ToList();
                }
            }

            // Outside copy mode, codes granted by UtenteVisibilita and DocumentiVisione are added
            // to the group-based ones.
            if (!bCopia)
            {
                // UtenteVisibilita gets the user, the write flag and the category but not the
                // company.
                DataTable dt2 = UtenteVisibilita.GetCategoriaByUtenteDitta(par_Utente, bScrittura, par_CodCategoria);
                if (dt2 != null)
                {
                    if (dt2.Rows.Count > 0)
                    {
                        foreach (DataRow drCat in dt2.Rows)
                        {
                            int value = 0;
                            // Only the first column of each row is read; when it does not parse as
                            // an integer TryParse leaves value at 0, so 0 is added to the list.
                            Int32.TryParse(drCat[0].ToString(), out value);
                            // The Contains check keeps the merged list free of duplicates; the SQL
                            // part is already DISTINCT, but the same code can come from more than
                            // one source.
                            if (!lista.Contains(value))
                            {
                                lista.Add(value);
                            }
                        }

                    }
                }
                // DocumentiVisione gets the company instead of the category, so a category filter
                // passed in par_CodCategoria does not restrict the codes added from this source.
                DataTable dt3 = DocumentiVisione.GetCategoriaByUtenteDitta(par_Utente, bScrittura, par_Ditta);
                if (dt3 != null)
                {
                    if (dt3.Rows.Count > 0)
                    {
                        foreach (DataRow dr in dt3.Rows)
                        {
                            int value = 0;
                            Int32.TryParse(dr[0].ToString(), out value);
                            if (!lista.Contains(value))
                            {
                                lista.Add(value);
                            }
                        }

                    }
                }
            }

            return lista;

        }




        /// <summary>
        /// Looks the header up by primary key and returns its Descrizione; an unknown code gives an
        /// empty string rather than null.
        /// </summary>
        public static string GetDescrizioneCategoria(Object par_Codice) {

            TestataProspettiva tmpTestataProspettiva;
            tmpTestataProspettiva = TestataProspettiva.GetByPk(par_Codice);
            if (tmpTestataProspettiva != null)
            {
                return tmpTestataProspettiva.Descrizione;
            }
            return "";
        }

       
    #endregion

        #region Properties
        /// <summary>
        /// Proprieta che rappresenta il campo Codice di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> Codice {
			get {
				return _Codice; 
			}
			set { _Codice = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo Descrizione di tipo String nella tabella
        /// </summary>
        public String Descrizione {
			get {
				return _Descrizione; 
			}
			set { _Descrizione = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo CartellaCorrente di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> CartellaCorrente {
			get {
				return _CartellaCorrente; 
			}
			set { _CartellaCorrente = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo ProgressivoFile di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> ProgressivoFile {
			get {
				return _ProgressivoFile; 
			}
			set { _ProgressivoFile = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo Versioning di tipo String nella tabella
        /// </summary>
        public String Versioning {
			get {
				return _Versioning; 
			}
			set { _Versioning = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo TipoProtocollo di tipo String nella tabella
        /// </summary>
        public String TipoProtocollo {
			get {
				return _TipoProtocollo; 
			}
			set { _TipoProtocollo = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo SerieProtocollo di tipo String nella tabella
        /// </summary>
        public String SerieProtocollo {
			get {
				return _SerieProtocollo; 
			}
			set { _SerieProtocollo = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo AmmettiCambioProtocollo di tipo String nella tabella
        /// </summary>
        public String AmmettiCambioProtocollo {
			get {
				return _AmmettiCambioProtocollo; 
			}
			set { _AmmettiCambioProtocollo = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo NumeroMesiValiditaDocumenti di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> NumeroMesiValiditaDocumenti {
			get {
				return _NumeroMesiValiditaDocumenti; 
			}
			set { _NumeroMesiValiditaDocumenti = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo DocumentiCriptati di tipo String nella tabella
        /// </summary>
        public String DocumentiCriptati {
			get {
				return _DocumentiCriptati; 
			}
			set { _DocumentiCriptati = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo NotificheUtenti di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> NotificheUtenti {
			get {
				return _NotificheUtenti; 
			}
			set { _NotificheUtenti = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo AbilitaWatermark di tipo Nullable<Boolean> nella tabella
        /// </summary>
        public Nullable<Boolean> AbilitaWatermark {
			get {
				return _AbilitaWatermark; 
			}
			set { _AbilitaWatermark = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo TestoWatermark di tipo String nella tabella
        /// </summary>
        public String TestoWatermark {
			get {
				return _TestoWatermark; 
			}
			set { _TestoWatermark = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo FontWatermark di tipo String nella tabella
        /// </summary>
        public String FontWatermark {
			get {
				return _FontWatermark; 
			}
			set { _FontWatermark = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo ArgbFontWatermark di tipo Nullable<Int32> nella tabella
        /// </summary>
        public Nullable<Int32> ArgbFontWatermark {
			get {
				return _ArgbFontWatermark; 
			}
			set { _ArgbFontWatermark = value; }
		}
        /// <summary>
        /// Proprieta che rappresenta il campo FlWatermarkPaginaEmptyPdf di tipo Nullable<Boolean> nella tabella
        /// </summary>
        public Nullable<Boolean> FlWatermarkPaginaEmptyPdf {
			get {
				return _FlWatermarkPaginaEmptyPdf; 
			}
			set { _FlWatermarkPaginaEmptyPdf = value; }
		}
	
		/// <summary>
		/// Convert.ToInt32 receives the boxed nullable, so an empty Codice becomes a null object
		/// and converts to 0; for example Codice 5 gives 5 and null gives 0.
		/// </summary>
		public Int32 NN_Codice 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_Codice);
				}
				catch {}
				return 0;
			}
		}
	
		public Int32 NN_CartellaCorrente 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_CartellaCorrente);
				}
				catch {}
				return 0;
			}
		}
	
		public Int32 NN_ProgressivoFile 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_ProgressivoFile);
				}
				catch {}
				return 0;
			}
		}

		public Int32 NN_NumeroMesiValiditaDocumenti 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_NumeroMesiValiditaDocumenti);
				}
				catch {}
				return 0;
			}
		}

		public Int32 NN_NotificheUtenti 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_NotificheUtenti);
				}
				catch {}
				return 0;
			}
		}
	
		/// <summary>
		/// An empty AbilitaWatermark converts to false in the same way, so callers get a plain
		/// bool.
		/// </summary>
		public Boolean NN_AbilitaWatermark 
		{
			get 
			{
				try 
				{
					return Convert.ToBoolean(_AbilitaWatermark);
				}
				catch {}
				return false;
			}
		}

		public Int32 NN_ArgbFontWatermark 
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_ArgbFontWatermark);
				}
				catch {}
				return 0;
			}
		}
	
		public Boolean NN_FlWatermarkPaginaEmptyPdf 
		{
			get 
			{
				try 
				{
					return Convert.ToBoolean(_FlWatermarkPaginaEmptyPdf);
				}
				catch {}
				return false;
			}
		}
	
            /// <summary>
            /// Decides whether Save and GetSaveCommand produce an INSERT or an UPDATE.
            /// </summary>
            private bool _IsNew;
            /// <summary>
            /// Proprietà che ritorna true se l'istanza su database non esiste
            /// </summary>
            public bool IsNew {
			    get {
				    return _IsNew; 
			    }
			    set { _IsNew = value; }
            }
        #endregion
            #region Constructors

            /// <summary>
            /// Metodo Costruttore della classe TestataProspettiva
            /// Metodo Costruttore di default
            /// </summary>
            public TestataProspettiva()
            {
                    // A freshly constructed object is treated as not yet stored, so Save inserts
                    // it.
                    _IsNew = true;
				  // inizializzazione private membri
					_Descrizione = "";
					// These defaults stay in place for any field not set later; GetByReaderRow
					// builds on this constructor and skips DBNull columns, so a NULL in the
					// database reads back as the default here rather than as null.
					_CartellaCorrente = 1;
					_ProgressivoFile = 0;
					_Versioning = "N";
					_AmmettiCambioProtocollo = "N";
					_NotificheUtenti = 0;
					_AbilitaWatermark = false;
					_TestoWatermark = "*RISERVATO*";
					_FontWatermark = "Arial Black";
					_ArgbFontWatermark = -1762704316;
					_FlWatermarkPaginaEmptyPdf = false;
            }

            #endregion

			#region Static_Method_Serialization
		/// <summary>
		/// Wraps the SQL text in a new command and defers to the SqlCommand overload.
		/// </summary>
		public static List<TestataProspettiva> GetBySerialization(string sql)
		{
			return GetBySerialization(new SqlCommand(sql));
        }

        /// <summary>
        /// Metodo che ritorna una lista di oggetti TestataProspettiva serializzati estraendo il risultato in XML, usare solo per tabelle con pochi campi
        /// </summary>
        /// <param name="cmd"> Oggetto di tipo Command per l'estrazione dei dati</param>
        public static List<TestataProspettiva> GetBySerialization ( SqlCommand cmd )
        {
            // The caller's SELECT becomes a subquery under FOR XML RAW('TestataProspettiva'),
            // ELEMENTS, giving one element per row with a child element per column, inside an
            // ArrayOfTestataProspettiva root. ISNULL turns an empty result into an empty root
            // element, and ELEMENTS leaves out the child element of any NULL column. The caller's
            // SQL must therefore be valid as a subquery.
            cmd.CommandText = "SELECT '<ArrayOfTestataProspettiva>' + ISNULL((" + cmd.CommandText +" FOR XML RAW ('TestataProspettiva'), ELEMENTS), '') + '</ArrayOfTestataProspettiva>' array";
            string resulString = Convert.ToString(TnetSql.ExecuteScalar(cmd));
            // The root name and element names match what XmlSerializer expects for a
            // List<TestataProspettiva>, so the column names returned must match the property
            // names.
            List<TestataProspettiva> list = (List<TestataProspettiva>)TnetByteArray.StringToObject(typeof(List<TestataProspettiva>), resulString);
            // Deserialized objects are marked as existing, so Save on them issues an UPDATE.
            list.ForEach(item => {item.IsNew = false;});
            return list;
        }



        #region No_Time_Out

        /// <summary>
        /// Same as GetBySerialization, but run through TnetSql.ExecuteScalarNoTimeout.
        /// </summary>
        public static List<TestataProspettiva> GetBySerializationNoTimeout(string sql)
        {
            return GetBySerializationNoTimeout(new SqlCommand(sql));
        }

        /// <summary>
        /// Metodo che ritorna una lista di oggetti TestataProspettiva serializzati estraendo il risultato in XML senza timeout, usare solo per tabelle con pochi campi
        /// </summary>
        /// <param name="cmd"> Oggetto di tipo Command per l'estrazione dei dati</param>
        public static List<TestataProspettiva> GetBySerializationNoTimeout(SqlCommand cmd)
        {
            // Builds the same XML wrapping as GetBySerialization; only the execution call differs.
            cmd.CommandText = "SELECT '<ArrayOfTestataProspettiva>' + ISNULL((" + cmd.CommandText + " FOR XML RAW ('TestataProspettiva'), ELEMENTS), '') + '</ArrayOfTestataProspettiva>' array";
            string resulString = Convert.ToString(TnetSql.ExecuteScalarNoTimeout(cmd));
            List<TestataProspettiva> list = (List<TestataProspettiva>)TnetByteArray.StringToObject(typeof(List<TestataProspettiva>), resulString);
            list.ForEach(item => { item.IsNew = false; });
            return list;
        }
        #endregion


        #endregion

        #region Public_Method

        /// <summary>
        /// Metodo statico di riempimento dell'oggetto TestataProspettiva dalla riga corrente del reader
        /// </summary>
        /// <param name="rd">SqlDataReader</param>
        private static TestataProspettiva GetByReaderRow(SqlDataReader rd)
        {
            // Builds on the default constructor, so any column read as DBNull keeps the
            // constructor's default. Every column named below must be present in the reader,
            // because the indexer throws on a missing name.
            TestataProspettiva tmp = new TestataProspettiva();

			if(rd["Codice"] != System.DBNull.Value ) 
			{
				tmp.Codice = Convert.ToInt32(rd["Codice"]); 
			}
			
			if(rd["Descrizione"] != System.DBNull.Value ) 
			{
				tmp.Descrizione = Convert.ToString(rd["Descrizione"]); 
			}
			
			if(rd["CartellaCorrente"] != System.DBNull.Value ) 
			{
				tmp.CartellaCorrente = Convert.ToInt32(rd["CartellaCorrente"]); 
			}
			
			if(rd["ProgressivoFile"] != System.DBNull.Value ) 
			{
				tmp.ProgressivoFile = Convert.ToInt32(rd["ProgressivoFile"]); 
			}
			
			if(rd["Versioning"] != System.DBNull.Value ) 
			{
				tmp.Versioning = Convert.ToString(rd["Versioning"]); 
			}
			
			if(rd["TipoProtocollo"] != System.DBNull.Value ) 
			{
				tmp.TipoProtocollo = Convert.ToString(rd["TipoProtocollo"]); 
			}
			
			if(rd["SerieProtocollo"] != System.DBNull.Value ) 
			{
				tmp.SerieProtocollo = Convert.ToString(rd["SerieProtocollo"]); 
			}
			
			if(rd["AmmettiCambioProtocollo"] != System.DBNull.Value ) 
			{
				tmp.AmmettiCambioProtocollo = Convert.ToString(rd["AmmettiCambioProtocollo"]); 
			}
			
			if(rd["NumeroMesiValiditaDocumenti"] != System.DBNull.Value ) 
			{
				tmp.NumeroMesiValiditaDocumenti = Convert.ToInt32(rd["NumeroMesiValiditaDocumenti"]); 
			}
			
			if(rd["DocumentiCriptati"] != System.DBNull.Value ) 
			{
				tmp.DocumentiCriptati = Convert.ToString(rd["DocumentiCriptati"]); 
			}
			
			if(rd["NotificheUtenti"] != System.DBNull.Value ) 
			{
				tmp.NotificheUtenti = Convert.ToInt32(rd["NotificheUtenti"]); 
			}
			
			if(rd["AbilitaWatermark"] != System.DBNull.Value ) 
			{
				tmp.AbilitaWatermark = Convert.ToBoolean(rd["AbilitaWatermark"]); 
			}
			
			if(rd["TestoWatermark"] != System.DBNull.Value ) 
			{
				tmp.TestoWatermark = Convert.ToString(rd["TestoWatermark"]); 
			}
			
			if(rd["FontWatermark"] != System.DBNull.Value ) 
			{
				tmp.FontWatermark = Convert.ToString(rd["FontWatermark"]); 
			}
			
			if(rd["ArgbFontWatermark"] != System.DBNull.Value ) 
			{
				tmp.ArgbFontWatermark = Convert.ToInt32(rd["ArgbFontWatermark"]); 
			}
			
			if(rd["FlWatermarkPaginaEmptyPdf"] != System.DBNull.Value ) 
			{
				tmp.FlWatermarkPaginaEmptyPdf = Convert.ToBoolean(rd["FlWatermarkPaginaEmptyPdf"]); 
			}
			
            // Rows read from the database are marked as existing, so Save updates rather than
            // inserts.
            tmp.IsNew = false;
            return tmp;
        }

		/// <summary>
        /// Metodo statico di riempimento degli attributi delle TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public static TestataProspettiva_Collection GetAllCollection()
        {
			// Loads every row through GetByDataReader, so each item is built by GetByReaderRow.
			return GetByDataReader(new SqlCommand("SELECT * FROM TestataProspettiva "));
        }
		
		    /// <summary>
        /// Metodo statico di riempimento degli attributi delle TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public static TestataProspettiva_Collection GetAllCollection_Ord(string ColsOrder)
        {
			// ColsOrder is inserted as it stands into the ORDER BY clause, so it must be one or
			// more valid column expressions, for example "Descrizione DESC".
			return GetByDataReader(new SqlCommand("SELECT * FROM TestataProspettiva ORDER BY " + ColsOrder + " "));
        }
		
		/// <summary>
		/// Metodo che torna un DataTable non tipizzato contenente tutti i dati della tabella TestataProspettiva
		/// </summary>
		public static DataTable GetAllDatatable()
        {
			// Returns the untyped table straight from TnetSql.ExecuteReader, without building
			// objects.
			return TnetSql.ExecuteReader("SELECT * FROM TestataProspettiva");
        }
		
		/// <summary>
		/// Metodo che torna un DataTable non tipizzato contenente tutti i dati della tabella TestataProspettiva
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
			// ColsOrder is inserted as it stands, the same way as in GetAllCollection_Ord.
			return TnetSql.ExecuteReader("SELECT * FROM TestataProspettiva ORDER BY " + ColsOrder + " ");
        }
		
		/// <summary>
        /// Metodo statico di riempimento degli attributi delle TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public static TestataProspettiva_Collection GetByDataReader(SqlCommand cmd)
        {
			// Opens its own connection from TnetSql.ConnectionString and assigns it to cmd,
			// replacing any connection the caller set. The command must return every column
			// GetByReaderRow reads.
			TestataProspettiva_Collection coll = new TestataProspettiva_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
			cmd.Connection = cn;			
            cn.Open();
            // Only the first row is checked for a totaleRigheQuery column. When the query has no
            // such column, or its value is not an int, the exception is swallowed and
            // TotaleRighePerPaginazione is left as it was.
            bool prendiTimeout = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (prendiTimeout)
                    {
                        prendiTimeout = false;
                        try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { };
                    }
					coll.Add(GetByReaderRow(rd));
               }
            }
			catch(SqlException ex)
			{
				// Both handlers rethrow as a plain Exception with the same message and the
				// original as InnerException, so callers cannot catch SqlException directly.
				throw new Exception(ex.Message, ex);
        	}
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally 
			{ 
				// Runs on success and on failure: the reader is closed before the connection, and
				// the connection is always disposed.
				if(rd != null && !rd.IsClosed) 
				{ 
					rd.Close(); 
				}
				
				cn.Close();
				cn.Dispose();
			}
			return coll;
        }




        /// <summary>
        /// Metodo statico di riempimento degli attributi della classe TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        /// <param name="par_Codice">Nullable<Int32> contentente il valore del campo Codice da filtrare</param>
		public static TestataProspettiva GetByPk(Object par_Codice) 
		{
			// Equality filter on the key through the query class; returns the first match, or null
			// when the code does not exist.
			TestataProspettiva_Query qry = new TestataProspettiva_Query();
			qry.AddWhereUguale(TestataProspettiva_Query.Columns.Codice, par_Codice);
			TestataProspettiva_Collection coll = qry.GetCollection();
			if(coll.Count > 0)
			{
				return coll[0];
			}
			return null;
		}
        /// <summary>
        /// Metodo che aggiunge i parametri all'oggetto TestataProspettiva sqlcommand per la tabella TestataProspettiva
        /// </summary>
        /// <param name="cmd">SqlCommand</param>
        private void AddParameters ( SqlCommand cmd )
        {
            // Adds all sixteen parameters with explicit SqlDbType values, turning null fields into
            // DBNull. Both the insert and the update command use this full set; the update uses
            // @Codice only in its WHERE clause.
            SqlParameter pCodice;
                if (!_Codice.HasValue)
                {
                    pCodice = new SqlParameter("@Codice", DBNull.Value);
                }
                else
                {
                    pCodice = new SqlParameter("@Codice", _Codice);
                }
                pCodice.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pCodice);
                SqlParameter pDescrizione;
                if (_Descrizione == null)
                {
                    pDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
                }
                else
                {
                    pDescrizione = new SqlParameter("@Descrizione", _Descrizione);
                }
                pDescrizione.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pDescrizione);
                SqlParameter pCartellaCorrente;
                if (!_CartellaCorrente.HasValue)
                {
                    pCartellaCorrente = new SqlParameter("@CartellaCorrente", DBNull.Value);
                }
                else
                {
                    pCartellaCorrente = new SqlParameter("@CartellaCorrente", _CartellaCorrente);
                }
                pCartellaCorrente.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pCartellaCorrente);
                SqlParameter pProgressivoFile;
                if (!_ProgressivoFile.HasValue)
                {
                    pProgressivoFile = new SqlParameter("@ProgressivoFile", DBNull.Value);
                }
                else
                {
                    pProgressivoFile = new SqlParameter("@ProgressivoFile", _ProgressivoFile);
                }
                pProgressivoFile.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pProgressivoFile);
                SqlParameter pVersioning;
                if (_Versioning == null)
                {
                    pVersioning = new SqlParameter("@Versioning", DBNull.Value);
                }
                else
                {
                    pVersioning = new SqlParameter("@Versioning", _Versioning);
                }
                pVersioning.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pVersioning);
                SqlParameter pTipoProtocollo;
                if (_TipoProtocollo == null)
                {
                    pTipoProtocollo = new SqlParameter("@TipoProtocollo", DBNull.Value);
                }
                else
                {
                    pTipoProtocollo = new SqlParameter("@TipoProtocollo", _TipoProtocollo);
                }
                pTipoProtocollo.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pTipoProtocollo);
                SqlParameter pSerieProtocollo;
                if (_SerieProtocollo == null)
                {
                    pSerieProtocollo = new SqlParameter("@SerieProtocollo", DBNull.Value);
                }
                else
                {
                    pSerieProtocollo = new SqlParameter("@SerieProtocollo", _SerieProtocollo);
                }
                pSerieProtocollo.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pSerieProtocollo);
                SqlParameter pAmmettiCambioProtocollo;
                if (_AmmettiCambioProtocollo == null)
                {
                    pAmmettiCambioProtocollo = new SqlParameter("@AmmettiCambioProtocollo", DBNull.Value);
                }
                else
                {
                    pAmmettiCambioProtocollo = new SqlParameter("@AmmettiCambioProtocollo", _AmmettiCambioProtocollo);
                }
                pAmmettiCambioProtocollo.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pAmmettiCambioProtocollo);
                SqlParameter pNumeroMesiValiditaDocumenti;
                if (!_NumeroMesiValiditaDocumenti.HasValue)
                {
                    pNumeroMesiValiditaDocumenti = new SqlParameter("@NumeroMesiValiditaDocumenti", DBNull.Value);
                }
                else
                {
                    pNumeroMesiValiditaDocumenti = new SqlParameter("@NumeroMesiValiditaDocumenti", _NumeroMesiValiditaDocumenti);
                }
                pNumeroMesiValiditaDocumenti.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pNumeroMesiValiditaDocumenti);
                SqlParameter pDocumentiCriptati;
                if (_DocumentiCriptati == null)
                {
                    pDocumentiCriptati = new SqlParameter("@DocumentiCriptati", DBNull.Value);
                }
                else
                {
                    pDocumentiCriptati = new SqlParameter("@DocumentiCriptati", _DocumentiCriptati);
                }
                pDocumentiCriptati.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pDocumentiCriptati);
                SqlParameter pNotificheUtenti;
                if (!_NotificheUtenti.HasValue)
                {
                    pNotificheUtenti = new SqlParameter("@NotificheUtenti", DBNull.Value);
                }
                else
                {
                    pNotificheUtenti = new SqlParameter("@NotificheUtenti", _NotificheUtenti);
                }
                pNotificheUtenti.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pNotificheUtenti);
                SqlParameter pAbilitaWatermark;
                if (!_AbilitaWatermark.HasValue)
                {
                    pAbilitaWatermark = new SqlParameter("@AbilitaWatermark", DBNull.Value);
                }
                else
                {
                    pAbilitaWatermark = new SqlParameter("@AbilitaWatermark", _AbilitaWatermark);
                }
                pAbilitaWatermark.SqlDbType = SqlDbType.Bit;
                cmd.Parameters.Add(pAbilitaWatermark);
                SqlParameter pTestoWatermark;
                if (_TestoWatermark == null)
                {
                    pTestoWatermark = new SqlParameter("@TestoWatermark", DBNull.Value);
                }
                else
                {
                    pTestoWatermark = new SqlParameter("@TestoWatermark", _TestoWatermark);
                }
                pTestoWatermark.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pTestoWatermark);
                SqlParameter pFontWatermark;
                if (_FontWatermark == null)
                {
                    pFontWatermark = new SqlParameter("@FontWatermark", DBNull.Value);
                }
                else
                {
                    pFontWatermark = new SqlParameter("@FontWatermark", _FontWatermark);
                }
                pFontWatermark.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pFontWatermark);
                SqlParameter pArgbFontWatermark;
                if (!_ArgbFontWatermark.HasValue)
                {
                    pArgbFontWatermark = new SqlParameter("@ArgbFontWatermark", DBNull.Value);
                }
                else
                {
                    pArgbFontWatermark = new SqlParameter("@ArgbFontWatermark", _ArgbFontWatermark);
                }
                pArgbFontWatermark.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pArgbFontWatermark);
                SqlParameter pFlWatermarkPaginaEmptyPdf;
                if (!_FlWatermarkPaginaEmptyPdf.HasValue)
                {
                    pFlWatermarkPaginaEmptyPdf = new SqlParameter("@FlWatermarkPaginaEmptyPdf", DBNull.Value);
                }
                else
                {
                    pFlWatermarkPaginaEmptyPdf = new SqlParameter("@FlWatermarkPaginaEmptyPdf", _FlWatermarkPaginaEmptyPdf);
                }
                pFlWatermarkPaginaEmptyPdf.SqlDbType = SqlDbType.Bit;
                cmd.Parameters.Add(pFlWatermarkPaginaEmptyPdf);
        }
        /// <summary>
        /// Metodo che ritorna il comando di inserimento della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetInsertCommand()
        {
                // Validation runs before any command is built, so a string that is too long throws
                // before the database is reached.
                Verifica();
                SqlCommand cmd = new SqlCommand();
                AddParameters(cmd);
                // Codice is written from the object rather than generated here, so the caller must
                // assign it beforehand; a null Codice is sent as DBNull.
                cmd.CommandText = "INSERT INTO TestataProspettiva(Codice, Descrizione, CartellaCorrente, ProgressivoFile, Versioning, TipoProtocollo, SerieProtocollo, AmmettiCambioProtocollo, NumeroMesiValiditaDocumenti, DocumentiCriptati, NotificheUtenti, AbilitaWatermark, TestoWatermark, FontWatermark, ArgbFontWatermark, FlWatermarkPaginaEmptyPdf)" +
                    " VALUES (@Codice, @Descrizione, @CartellaCorrente, @ProgressivoFile, @Versioning, @TipoProtocollo, @SerieProtocollo, @AmmettiCambioProtocollo, @NumeroMesiValiditaDocumenti, @DocumentiCriptati, @NotificheUtenti, @AbilitaWatermark, @TestoWatermark, @FontWatermark, @ArgbFontWatermark, @FlWatermarkPaginaEmptyPdf)";
                return cmd;
        }
        /// <summary>
        /// Metodo di insert della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public int Insert ()
        {
            // Builds the insert command, including validation, and returns the result of
            // TnetSql.ExecuteNonQuery.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        /// <summary>
        /// Metodo che ritorna il comando di modifica della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetUpdateCommand()
        {
                Verifica();
                SqlCommand cmd = new SqlCommand();
                AddParameters(cmd);
                // The row is matched by Codice; when no row has that code nothing changes, and a
                // null Codice matches no row because = NULL is never true in SQL.
                cmd.CommandText = "UPDATE TestataProspettiva SET Descrizione = @Descrizione,CartellaCorrente = @CartellaCorrente,ProgressivoFile = @ProgressivoFile,Versioning = @Versioning,TipoProtocollo = @TipoProtocollo,SerieProtocollo = @SerieProtocollo,AmmettiCambioProtocollo = @AmmettiCambioProtocollo,NumeroMesiValiditaDocumenti = @NumeroMesiValiditaDocumenti,DocumentiCriptati = @DocumentiCriptati,NotificheUtenti = @NotificheUtenti,AbilitaWatermark = @AbilitaWatermark,TestoWatermark = @TestoWatermark,FontWatermark = @FontWatermark,ArgbFontWatermark = @ArgbFontWatermark,FlWatermarkPaginaEmptyPdf = @FlWatermarkPaginaEmptyPdf WHERE Codice = @Codice";
                return cmd;
        }
        /// <summary>
        /// Metodo di update della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public int Update ()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        /// <summary>
        /// Metodo che ritorna il comando di cancellazione della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetDeleteCommand()
        {
                // Only the key is needed here, and Verifica is not run; with a null Codice the
                // WHERE clause matches no row and nothing is deleted.
                SqlCommand cmd = new SqlCommand();
                SqlParameter param;
                if (!_Codice.HasValue)
                {
                    param = new SqlParameter("@Codice", DBNull.Value);
                }
                else
                {
                    param = new SqlParameter("@Codice", _Codice);
                }
                param.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(param);
                cmd.CommandText = "DELETE TestataProspettiva WHERE Codice = @Codice";
                return cmd;
        }
        /// <summary>
        /// Metodo di delete della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public int Delete ()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Metodo di save della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        public void Save ( )
        {
            // IsNew is not changed here, so after an Insert the object still reports IsNew true
            // until the caller sets it; a second Save on the same object would insert again.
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
        /// Metodo che ritorna il comando di save della TestataProspettiva per la tabella TestataProspettiva
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetSaveCommand()
        {
                // Returns the insert or update command without running it, so the caller decides
                // how and when it is executed.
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
        /// Metodo di verifica per la tabella TestataProspettiva
        /// </summary>
        private void Verifica()
        {
				// Null or empty strings are never checked. For a non-empty string the length must
				// not exceed the column limit; for example Versioning "SN" has length 2, which
				// exceeds 1 and throws. These limits must stay in step with GetLength.
				if(!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 255) 
				{
					throw new Exception("Campo Descrizione: la lunghezza eccede i 255 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_Versioning) && _Versioning.Length > 1) 
				{
					throw new Exception("Campo Versioning: la lunghezza eccede i 1 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_TipoProtocollo) && _TipoProtocollo.Length > 50) 
				{
					throw new Exception("Campo TipoProtocollo: la lunghezza eccede i 50 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_SerieProtocollo) && _SerieProtocollo.Length > 50) 
				{
					throw new Exception("Campo SerieProtocollo: la lunghezza eccede i 50 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_AmmettiCambioProtocollo) && _AmmettiCambioProtocollo.Length > 1) 
				{
					throw new Exception("Campo AmmettiCambioProtocollo: la lunghezza eccede i 1 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_DocumentiCriptati) && _DocumentiCriptati.Length > 1) 
				{
					throw new Exception("Campo DocumentiCriptati: la lunghezza eccede i 1 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_TestoWatermark) && _TestoWatermark.Length > 255) 
				{
					throw new Exception("Campo TestoWatermark: la lunghezza eccede i 255 caratteri consentiti"); 
				}
				
				if(!string.IsNullOrEmpty(_FontWatermark) && _FontWatermark.Length > 255) 
				{
					throw new Exception("Campo FontWatermark: la lunghezza eccede i 255 caratteri consentiti"); 
				}
        }
		
		    /// <summary>
        /// Metodo che ritorna la lunghezza massima consentita di un campo della tabella TestataProspettiva
		/// </summary>
		/// <param name="campo">string, che rappresenta la colonna di cui si vuole avere la misura massima</param>
		/// <returns>int, -1 se il campo non è di tipo stringa</returns>
        public static int GetLength(string campo)
        {
				// Exact, case-sensitive name match, so "descrizione" falls through to -1; the
				// values must stay in step with the limits in Verifica.
				if(campo == "Descrizione") 
				{
					return 255;
				}
				
				if(campo == "Versioning") 
				{
					return 1;
				}
				
				if(campo == "TipoProtocollo") 
				{
					return 50;
				}
				
				if(campo == "SerieProtocollo") 
				{
					return 50;
				}
				
				if(campo == "AmmettiCambioProtocollo") 
				{
					return 1;
				}
				
				if(campo == "DocumentiCriptati") 
				{
					return 1;
				}
				
				if(campo == "TestoWatermark") 
				{
					return 255;
				}
				
				if(campo == "FontWatermark") 
				{
					return 255;
				}
                // se il campo non è di tipo stringa si restituisce -1
				return -1;
        }
        #endregion
        #region Proprietà di documentazione
        #region Descrizioni delle Colonne
        /// <summary>
        /// Nomi delle colonne della tabella TestataProspettiva
        /// </summary>

		public struct Columns
		{
#region Columns
			/// <summary>
			/// Compile-time constants, each equal to the table column name of the same name, so
			/// column names can be referenced without writing string literals.
			/// </summary>
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string CartellaCorrente = "CartellaCorrente";
			public const string ProgressivoFile = "ProgressivoFile";
			public const string Versioning = "Versioning";
			public const string TipoProtocollo = "TipoProtocollo";
			public const string SerieProtocollo = "SerieProtocollo";
			public const string AmmettiCambioProtocollo = "AmmettiCambioProtocollo";
			public const string NumeroMesiValiditaDocumenti = "NumeroMesiValiditaDocumenti";
			public const string DocumentiCriptati = "DocumentiCriptati";
			public const string NotificheUtenti = "NotificheUtenti";
			public const string AbilitaWatermark = "AbilitaWatermark";
			public const string TestoWatermark = "TestoWatermark";
			public const string FontWatermark = "FontWatermark";
			public const string ArgbFontWatermark = "ArgbFontWatermark";
			public const string FlWatermarkPaginaEmptyPdf = "FlWatermarkPaginaEmptyPdf";
#endregion
        }


        #endregion
#endregion
	}
}
