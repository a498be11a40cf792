/*
 * Turns SQL Server query results into filtro objects and collections, and holds many static
 * lookups over catalog views, document-saving tables and per-category tables. The two
 * GetByDataReader overloads open a connection, run a prepared SqlCommand and pass each row to
 * GetByReaderRow. That method copies the first four columns by position into codice, descrizione,
 * tipo and dettaglio, so every helper that returns a filtro_Collection orders its SELECT list to
 * fit. Other helpers run their SQL through TnetSql and either turn the returned DataTable into
 * Categoria or Documento lists or return the DataTable itself. Some helpers read the database
 * chosen by idDb; the others use the default connection string of TnetSql.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace Lanveren.Model.DB
{
    /// <summary>
    /// Holds four string values and a new-or-loaded flag. The static members build and run their
    /// own SqlCommand on each call, and no static state is kept between calls.
    /// </summary>
    public class filtro : EntityGeneric
    {
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
            public const string Tipo = "Tipo";
            public const string Dettaglio = "Dettaglio";
        }

        /// <summary>
        /// First column of a loaded row, whatever that column is in the query: a field number, a
        /// field code, an object or column name, or an article code.
        /// </summary>
        private string _codice;
        public string codice
        {
            get { return _codice; }
            set { _codice = value; }
        }

        /// <summary>
        /// Second column, if present. Depending on the query it is a field name, a description, the
        /// type label of a catalog object or a data type name.
        /// </summary>
        private string _descrizione;
        public string descrizione
        {
            get { return _descrizione; }
            set { _descrizione = value; }
        }

        /// <summary>
        /// Third column, if present. GetSysColumnsType puts the length as text here, and the
        /// field-listing queries put the Si/No primary-key label here.
        /// </summary>
        private string _tipo;
        public string tipo
        {
            get { return _tipo; }
            set { _tipo = value; }
        }

        /// <summary>
        /// Fourth column, if present. It stays null for queries that return fewer than four
        /// columns, such as the catalog lookups and the lot lookup.
        /// </summary>
        private string _dettaglio;
        public string dettaglio
        {
            get { return _dettaglio; }
            set { _dettaglio = value; }
        }


        /// <summary>
        /// True for objects built with the constructor and false once GetByReaderRow has filled
        /// them. It separates rows read from the database from objects created in code.
        /// </summary>
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// Every instance starts as new; only GetByReaderRow clears the flag, after it has copied a
        /// row.
        /// </summary>
        public filtro()
        {
            _IsNew = true;
        }

        /// <summary>
        /// Runs cmd on the database chosen by idDb and returns one filtro per row. The command's
        /// Connection is replaced, so any connection the caller set is ignored. If the first row
        /// fails to map, the error propagates; if a later row fails, that row is silently left out.
        /// Any exception raised inside the try is rewrapped as a plain Exception with the same
        /// message and the original as InnerException. chekSql relies on that throw to return
        /// false.
        /// </summary>
        public static filtro_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            filtro_Collection col = new filtro_Collection();
            // Create the connection
            SqlConnection cn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;

            // Attaching the new connection here is what makes the command run against idDb;
            // callers only fill CommandText and parameters.
            cmd.Connection = cn;

            cn.Open();

            // _bFirst separates the first row, whose mapping errors must surface, from later rows,
            // whose errors are ignored.
            bool _bFirst = true;
            try
            {
                // ExecuteReader throws here when the SQL text is invalid or names a missing object
                // or column, which is the case chekSelect and chekFiltro test for.
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (_bFirst)
                    {
                        _bFirst = false;
                        col.Add(filtro.GetByReaderRow(rd));
                    }
                    else
                    {
                        // Example: with three rows where the second throws while being read, the
                        // returned collection holds rows one and three, and no error reaches the
                        // caller.
                        try
                        {
                            col.Add(filtro.GetByReaderRow(rd));
                        }
                        catch
                        {

                        }
                    }
                }
            }
            catch (SqlException e)
            {
                // A SqlException is wrapped like any other exception, so callers catch
                // System.Exception and read the server error from InnerException.
                throw new Exception(e.Message, e);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // The reader is closed before the connection. The null check covers the case where
                // ExecuteReader threw and rd was never assigned.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                // Close then Dispose releases the per-call connection whatever the outcome; no
                // connection is shared between calls.
                cn.Close();
                cn.Dispose();
            }

            return col;
        }

        /// <summary>
        /// Same read loop as the idDb overload, but on TnetSql.ConnectionString, and no faulty row
        /// is skipped: any row that throws ends the whole read with a wrapped Exception. On the
        /// first row it sets the collection's TotaleRighePerPaginazione to zero and ignores any
        /// error from that setter.
        /// </summary>
        public static filtro_Collection GetByDataReader(SqlCommand cmd)
        {
            filtro_Collection col = new filtro_Collection();

            // Create the connection
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = cn;

            cn.Open();
            bool _bFirst = true;

            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (_bFirst)
                    {
                        _bFirst = false;
                        try
                        {
                            // Runs once, and only when at least one row exists; an empty result
                            // never reaches this assignment.
                            col.TotaleRighePerPaginazione = 0;

                        }
                        catch { }
                    }
                    // Unlike the idDb overload, a mapping error here is not caught locally and
                    // ends the read.
                    col.Add(filtro.GetByReaderRow(rd));
                }
            }
            catch (SqlException e)
            {
                throw new Exception(e.Message, e);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }

            return col;
        }


        /// <summary>
        /// Copies up to four leading columns by ordinal position, not by name, so the order of the
        /// SELECT list decides which property gets which value. Example: GetSysColumnsType selects
        /// column_name, NomeTipo and Lunghezza, giving codice = column name, descrizione = type
        /// name, tipo = length and dettaglio = null. Columns after the fourth are ignored, and a
        /// DBNull leaves its property null.
        /// </summary>
        private static filtro GetByReaderRow(SqlDataReader rd)
        {
            filtro _filtro = new filtro();

            // Column 0 is read without a FieldCount check, so every query passed through here must
            // return at least one column.
            if (rd[0] != DBNull.Value)
            {
                _filtro.codice = Convert.ToString(rd[0]);
            }

            // The FieldCount guards let two- and three-column queries, such as the sysobjects and
            // lot lookups, map without an index error.
            if (rd.FieldCount > 1 && rd[1] != DBNull.Value)
            {
                _filtro.descrizione = Convert.ToString(rd[1]);
            }

            if (rd.FieldCount > 2 && rd[2] != DBNull.Value)
            {
                _filtro.tipo = Convert.ToString(rd[2]);
            }

            if (rd.FieldCount > 3 && rd[3] != DBNull.Value)
            {
                _filtro.dettaglio = Convert.ToString(rd[3]);
            }

            // Marks the instance as read from a row; the constructor had set the flag to true.
            _filtro.IsNew = false;

            return _filtro;
        }




        //------------------------------------------------------------------/
        // insieme Delle funzioni nstruite per le scelte di salvataggio doc /
        //------------------------------------------------------------------/


        public static  filtro_Collection   GetAllColumnsCategoria(int CodCategoria)
        {
            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand("SELECT NumCampo,Nome "
     + " , CASE ChiavePrimaria WHEN 'S' then 'Si' WHEN 'N' then 'No' END AS ChiavePrimariaDato "
   + " , CASE Tipo WHEN 'A' then 'Alfanumerico'"
	+ " WHEN 'D' then 'Data' WHEN 'N' then 'Numerico intero'" 
	+ " WHEN 'V' then 'Numerico con virgola' END AS TipoDato " 
   + " , CASE WHEN Tipo='A' then CAST(Lunghezza AS varchar)"
	+ " ELSE ''"
	+ " END AS LunghezzaDato " 
   + " , CASE Obbligatorio WHEN 'S' then 'Si' WHEN 'N' then 'No'  END AS ObbligatorioDato"
	+ " FROM StrutturaProspettive   " 
   + " 	WHERE CodCategoria=@CodCategoria")
;


            // The SELECT returns six columns, but GetByReaderRow keeps only the first four:
            // NumCampo as codice, Nome as descrizione, the Si/No primary-key label as tipo and the
            // type label as dettaglio. LunghezzaDato and ObbligatorioDato are read into no
            // property. A CodCategoria of 0 is sent as NULL; under the default NULL comparison
            // rules CodCategoria = NULL matches no row, so 0 returns an empty collection.
            SqlParameter parame;
            if (CodCategoria == 0)
            {
                parame = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                parame = new SqlParameter("@CodCategoria", CodCategoria);
            }
            // Forcing Int keeps the parameter typed the same whether it holds a number or DBNull.
            parame.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parame);
            // Runs on the default connection, not on a database chosen by idDb.
            filtro_Collection  col = filtro.GetByDataReader(cmd);
            return col;
        }

        /// <summary>
        /// Same shape as GetAllColumnsCategoria, but over CampiTabella. CodCampo, Nome, the
        /// primary-key label and the type label fill the four properties, and only visible fields
        /// with Autoincrementante = 'N' are returned. A CodTabella of 0 is again sent as NULL and
        /// so matches no row.
        /// </summary>
        public static filtro_Collection GetAllCololumns(int CodTabella)
        {
            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand("SELECT CodCampo,Nome "
+ " , CASE ChiavePrimaria WHEN 'S' then 'Si' WHEN 'N' then 'No' END AS ChiavePrimariaDato "
+ " , CASE Tipo WHEN 'A' then 'Alfanumerico'"
+ " WHEN 'D' then 'Data' WHEN 'N' then 'Numerico intero'"
+ " WHEN 'V' then 'Numerico con virgola' END AS TipoDato "
+ " , CASE WHEN Tipo='A' then CAST(Lunghezza AS varchar)"
+ " ELSE ''"
+ " END AS LunghezzaDato "
+ " , CASE Obbligatorio WHEN 'S' then 'Si' WHEN 'N' then 'No'  END AS ObbligatorioDato"
+ " FROM CampiTabella   "
+ " 	WHERE CodTabella=@CodTabella AND Visibile='S'"
+ "AND Autoincrementante='N'"
+ "	")

;


            SqlParameter parame;
            if (CodTabella == 0)
            {
                parame = new SqlParameter("@CodTabella", DBNull.Value);
            }
            else
            {
                parame = new SqlParameter("@CodTabella", CodTabella);
            }
            parame.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parame);
            filtro_Collection  col = filtro.GetByDataReader(cmd);

            return col;
        }

        #region Gestione provenienza queries da qualunque database

        /// <summary>
        /// Torna l'elenco delle tabelle e viste di un database
        /// </summary>
        /// <returns></returns>
        public static filtro_Collection GetSysobjectsCollection(string idDb)
        {
            // Lists user tables and views from sysobjects on the database chosen by idDb. The name
            // goes to codice and the label 'Tabella utente' or 'Vista' to descrizione. Sorting by
            // that label puts tables before views, each group sorted by name.
            string _strsql = @"
			SELECT name, CASE xtype	WHEN 'U' then 'Tabella utente' WHEN 'V' then 'Vista' END AS TipoTabella 
				FROM sysobjects		
				WHERE (xtype = 'U' OR xtype = 'V') order by TipoTabella,name ";

            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand(_strsql);

            return filtro.GetByDataReader(cmd, idDb);
        }
        /// <summary>
        /// Torna un filtro con il tipo di uno dei campi della tabella
        /// e un array di stringhe come fisso.
        /// </summary>
        /// <param name="sysobjectsName">
        /// Nome della tabella
        /// </param>
        /// <param name="syscolumnsName">
        /// Nome del campo
        /// </param>
        /// <returns></returns>
        public static filtro GetSysColumnsType(string sysobjectsName, string syscolumnsName)
        {
            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand(@"SELECT column_name
  ,data_type AS NomeTipo
  ,CAST(character_maximum_length AS varchar) AS Lunghezza
FROM information_schema.columns
WHERE table_name = @sysobjectsName
  AND column_name = @syscolumnsName");

            // Looks up one column in information_schema.columns on the default connection and
            // returns it as a filtro: codice = column name, descrizione = data_type, tipo =
            // character_maximum_length as text. It returns null when nothing matches. A null table
            // or column name is sent as NULL and matches no row. If tables of the same name exist
            // in several schemas, only the first row returned is kept.
            SqlParameter param1;
            if (sysobjectsName == null)
            {
                param1 = new SqlParameter("@sysobjectsName", DBNull.Value);
            }
            else
            {
                param1 = new SqlParameter("@sysobjectsName", sysobjectsName);
            }
            param1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param1);

            SqlParameter param2;
            if (syscolumnsName == null)
            {
                param2 = new SqlParameter("@syscolumnsName", DBNull.Value);
            }
            else
            {
                param2 = new SqlParameter("@syscolumnsName", syscolumnsName);
            }
            param2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param2);

            // GetByDataReader returns the collection it built or throws, so only the count needs
            // checking before taking the first row.
            filtro_Collection col = filtro.GetByDataReader(cmd);
            if (col.Count > 0)
            {
                return col[0];
            }
            return null;
        }
        /// <summary>
        /// Torna un filtro con il tipo di uno dei campi della tabella
        /// e un array di stringhe come fisso.
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="sysobjectsName">
        /// Nome della tabella
        /// </param>
        /// <param name="syscolumnsName">
        /// Nome del campo
        /// </param>
        /// <returns></returns>
        public static filtro GetSysColumnsType(string idDb, string sysobjectsName, string syscolumnsName)
        {
            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand(@"SELECT column_name
  ,data_type AS NomeTipo
  ,CAST(character_maximum_length AS varchar) AS Lunghezza
FROM information_schema.columns
WHERE table_name = @sysobjectsName
  AND column_name = @syscolumnsName");

            // Same lookup as the two-argument overload, but run on the database chosen by idDb
            // through the idDb overload of GetByDataReader. That overload skips rows after the
            // first that fail to map.
            SqlParameter param1;
            if (sysobjectsName == null)
            {
                param1 = new SqlParameter("@sysobjectsName", DBNull.Value);
            }
            else
            {
                param1 = new SqlParameter("@sysobjectsName", sysobjectsName);
            }
            param1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param1);

            SqlParameter param2;
            if (syscolumnsName == null)
            {
                param2 = new SqlParameter("@syscolumnsName", DBNull.Value);
            }
            else
            {
                param2 = new SqlParameter("@syscolumnsName", syscolumnsName);
            }
            param2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param2);

            filtro_Collection col = filtro.GetByDataReader(cmd, idDb);
            // The first matching row is returned; when no row matches, the result is null.
            if (col != null)
            {
                if (col.Count > 0)
                {
                    return col[0];
                }
                return null;
            }
            return null;
        }

        /// <summary>
        /// Torna l'elenco delle colonne di una tabella di un database
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="sysobjectsName">
        /// Nome della tabella
        /// </param>
        /// <returns></returns>
        public static filtro_Collection GetSysColumnsCollection(string idDb, string sysobjectsName)
        {
            // Build the parameterized SQL query
            SqlCommand cmd = new SqlCommand(@"
	SELECT syscolumns.name, 
	 systypes.name AS NomeTipo,  
	 CASE 
		WHEN (syscolumns.xtype = 175 OR syscolumns.xtype = 239 OR syscolumns.xtype = 231 OR syscolumns.xtype = 167) THEN CAST(syscolumns.length AS varchar) 
		ELSE '' 
	 END AS Lunghezza 
 FROM  sysobjects JOIN syscolumns 
			ON sysobjects.id = syscolumns.id 
			JOIN systypes 
			ON syscolumns.xtype = systypes.xtype
WHERE sysobjects.name=@sysobjectsName or  @sysobjectsName is null
	 order by syscolumns.name");
            // Lists every column of the named object on database idDb. The system type name goes
            // to descrizione; for the four xtype codes tested in the CASE, tipo gets
            // syscolumns.length as text, and for other types an empty string. A null name is sent
            // as NULL, and the '@sysobjectsName is null' branch then removes the filter, so the
            // columns of all objects are returned, sorted by column name.
            SqlParameter parame;
            if (sysobjectsName == null)
            {
                parame = new SqlParameter("@sysobjectsName", DBNull.Value);
            }
            else
            {
                parame = new SqlParameter("@sysobjectsName", sysobjectsName);
            }
            parame.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parame);

            filtro_Collection col = filtro.GetByDataReader(cmd, idDb);
            return col;
        }

        #endregion


        /// <summary>
        /// Verifica se una query è eseguibile (il campo è presente nella tabella o la tabella o vista è presente)
        /// Verifica se esiste la "Select"
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="Tabella">nome vista o tabella</param>
        /// <param name="campo"></param>
        /// <returns>true o false</returns>
        public static bool chekSelect(string idDb, string Tabella, string campo)
        {
            // Builds a one-row test query with both names in brackets and any ']' doubled, so each
            // name is read as a single identifier. Example: campo 'Prezzo]X' and Tabella 'Listino'
            // give Select top 1 [Prezzo]]X] from [Listino]. A campo of '*' is left without
            // brackets so that all columns are selected.
            string testStrSql = "Select top 1 " + (campo == "*" ? campo : "[" + (campo ?? string.Empty).Replace("]", "]]") + "]") + " from [" + (Tabella ?? string.Empty).Replace("]", "]]") + "]";
            // The result says only whether the query ran; a table that exists but is empty still
            // gives true.
            return  chekSql(idDb, testStrSql);
        }

        /// <summary>
        /// Verifica se una query è eseguibile (il campo è presente nella tabella o la tabella o vista è presente)
        /// Verifica se esiste la "Select"
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="filtro"></param>
        /// <param name="Tabella">nome vista o tabella</param>
        /// <returns>true o false</returns>
        public static bool chekFiltro(string idDb, string filtro, string Tabella)
        {
            // Unlike chekSelect, Tabella and filtro are inserted into the text as given, so the
            // filter is tested in its raw SQL form. Example: Tabella artico and filtro codditt='X'
            // run Select top 1  * from artico Where codditt='X'.
            string testStrSql = "Select top 1  * from " + Tabella + " Where " + filtro;
            return  chekSql(idDb, testStrSql);
        }

        /// <summary>
        /// Verifica se una query è eseguibile (il campo è presente nella tabella o la tabella o vista è presente)
        /// Verifica se esiste la "Select"
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="sqltest">query da validare</param>
        /// <returns>true o false</returns>
        public static bool chekSql(string idDb, string sqltest)
        {
            // Runs sqltest through the idDb overload of GetByDataReader and turns any exception
            // into false: a syntax error, a missing object or a connection that fails to open. The
            // rows read are discarded.
            SqlCommand cmd = new SqlCommand(sqltest);
            try
            {
                 filtro.GetByDataReader(cmd, idDb);
                return true;
            }
            catch (System.Exception e)
            {
                return false;
            }
        }

        
        
        public static List<string> GetArticoliEstesi(string idDb, string DittaBusiness, string codiceArticolo)
        {
            SqlCommand cmd = new SqlCommand()
            {
                CommandText = "VELTADEX_SP_TrovaArticoliDaDistBase"
            };
            cmd.Parameters.Add("@Ditta", SqlDbType.VarChar).Value = DittaBusiness;
            cmd.Parameters.Add("@CodDB", SqlDbType.VarChar).Value = codiceArticolo;
            cmd.Parameters.Add("@DataDB", SqlDbType.DateTime).Value = DateTime.Now;
            // CommandType must be StoredProcedure so that CommandText is taken as a procedure
            // name, not as SQL text.
            cmd.CommandType = CommandType.StoredProcedure;
            return TnetSql.ExecuteStoredProcedure(cmd, idDb).AsEnumerable().Select(x => x[0].ToString()).ToList();
        }

        /// <summary>
        /// Finds the articles linked to a lot code for one company on database idDb. It returns
        /// them keyed by article code, with the description as the value. The query returns codice
        /// then descrizione, matching the first two positions read by GetByReaderRow.
        /// </summary>
        public static Dictionary<string, string> GetArticoliLottoByCodalfanumerico(string par_CodiceDitta, string par_alo_codalf, string idDb)
        {
            string strsql = " SELECT DISTINCT artico.ar_codart as codice, artico.ar_descr as descrizione " +
" FROM  analotti INNER JOIN " +
"            artico ON analotti.codditt = artico.codditt AND analotti.alo_codart = artico.ar_codart " +
" WHERE  (analotti.alo_codalf = @paralo_codalf) AND (analotti.codditt = @CodiceDitta)";
            SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            cmdSql.Parameters.Add("@paralo_codalf", SqlDbType.VarChar).Value = par_alo_codalf;
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            filtro_Collection col = GetByDataReader(cmdSql, idDb);
            Dictionary<string, string> elenco=new Dictionary<string, string>();

            if (col != null)
            {
                foreach (filtro elemento in col)
                {
                    // Dictionary.Add throws ArgumentException if two rows share an article code,
                    // for example one code with two different descriptions surviving DISTINCT. It
                    // throws ArgumentNullException on a null code.
                    elenco.Add(elemento.codice, elemento.descrizione);
                }
            }

            return elenco;
        }

        /// <summary>
        /// Counts, per category, the documents saved for one article in one company, on the default
        /// connection; the article matches either ar_codart or alo_codart. The inner DISTINCT keeps
        /// one row per category and record key, so NumDoc is the number of distinct records.
        /// Example: saved rows for records 10, 10 and 11 in category 3 collapse to two inner rows,
        /// giving numDocInCat = 2.
        /// </summary>
        public static List<Categoria> GetCategorieWithCountDoc(string par_CodiceDitta,  string par_ar_CodArt)
        {
            string strsql = @" select COUNT(TT.Descrizione) as NumDoc, TT.Descrizione as Descrizione, TT.Codice 
  from (
     SELECT DISTINCT TestataProspettiva.Descrizione, BUS_SalvataggioDoc.CodiceCategoria, TestataProspettiva.Codice, BUS_SalvataggioDoc.ChiaveRecordCategoria
  FROM                                 BUS_SalvataggioDoc iNNER JOIN
  TestataProspettiva    ON BUS_SalvataggioDoc.CodiceCategoria = TestataProspettiva.Codice
  WHERE 
   (( BUS_SalvataggioDoc.ar_codart =@par_ar_CodArt ) or ( BUS_SalvataggioDoc.alo_codart =@par_ar_CodArt ))
   and  BUS_SalvataggioDoc.codditt=@CodiceDitta)TT
  GROUP BY TT.Descrizione, TT.Codice ";


            SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            cmdSql.Parameters.Add("@par_ar_CodArt", SqlDbType.VarChar).Value = par_ar_CodArt;
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;



            // Rows are read by column name, so the aliases Descrizione, Codice and NumDoc in the
            // SELECT must stay as they are.
            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Categoria()
            { DescrizioneCategoria = x["Descrizione"].ToString(),
              idCategoria = Convert.ToInt32(x["Codice"]),
              numDocInCat = Convert.ToInt32(x["NumDoc"]),
            }).ToList();
        }

        /// <summary>
        /// Counts, per category, the distinct ChiaveProspettiva values of dossier rows whose
        /// automatic dossier belongs to any of the given articles, on the default connection. Each
        /// article is bound as its own numbered parameter rather than being written into the text.
        /// </summary>
        public static List<Categoria> GetListaCategorieWithCountDoc(string par_CodiceDitta,  List<string> par_ar_CodArts)
        {
            string strsql = "select COUNT(TT.Descrizione) as NumDoc, TT.Descrizione as Descrizione, TT.Codice" +
                "  from (" +
            "  SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice" +
            "  FROM         Fascicoli_Corpo INNER JOIN" +
            "  BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN" +
            "  TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice" +
            "  WHERE     (BUS_FascicoliAutomatici.ar_codart IN (";
            // bPrimo puts a comma before every placeholder except the first. Example: three
            // articles give @par_ar_CodArt0 , @par_ar_CodArt1 , @par_ar_CodArt2.
            bool bPrimo = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if (!bPrimo)
                {
                    strsql += " , ";
                }
                else
                {
                    bPrimo = false;
                }
                strsql += "@par_ar_CodArt" + i.ToString();
            }
            // Closes the IN list and the WHERE group, adds the company filter, and closes the
            // derived table TT that the GROUP BY then counts.
            strsql += ") ) AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta)) TT " +
                " GROUP BY TT.Descrizione, TT.Codice";

            SqlCommand cmdSql = new SqlCommand();
            cmdSql.CommandText = strsql;
            // Parameters are added with the same index sequence used for the placeholders, so each
            // name stays paired with its value.
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                cmdSql.Parameters.Add("@par_ar_CodArt" + i.ToString(), SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;



            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Categoria()
            {
                DescrizioneCategoria = x["Descrizione"].ToString(),
                idCategoria = Convert.ToInt32(x["Codice"]),
                numDocInCat = Convert.ToInt32(x["NumDoc"]),
            }).ToList();
        }


        /// <summary>
        /// Returns the distinct categories used in one dossier of one company. Only the description
        /// and id are set, so numDocInCat keeps its default value.
        /// </summary>
        public static List<Categoria> GetListaCategorieByFascicolo(string par_CodiceDitta, int par_CodFascicolo)
        {
            string strsql = @"SELECT DISTINCT TestataProspettiva.Descrizione as Descrizione, TestataProspettiva.Codice as Codice
 FROM         Fascicoli_Corpo INNER JOIN
                      TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice
  WHERE     (Fascicoli_Corpo.CodFascicolo = @CodFascicolo) AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta)";
            
           SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@CodFascicolo", SqlDbType.Int).Value = par_CodFascicolo;

            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Categoria() { DescrizioneCategoria = x["Descrizione"].ToString(), 
                idCategoria = Convert.ToInt32(x["Codice"])}).ToList();
        }

        /// <summary>
        /// Lists the saved-document records of one category for one article, read directly from
        /// BUS_SalvataggioDoc rather than through dossiers. No DISTINCT is applied, so a record
        /// saved more than once appears once per saved row. Only the category id and record key are
        /// mapped.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticoloNoFascicolo(
            string par_CodiceDitta, 
            string par_ar_CodArts,
            int par_CodCategoria, bool principale)
        {
            string strsql = @" SELECT   TestataProspettiva.Descrizione, TestataProspettiva.Codice, 
     BUS_SalvataggioDoc.ChiaveRecordCategoria as ChiaveProspettiva
 FROM  BUS_SalvataggioDoc INNER JOIN
TestataProspettiva ON BUS_SalvataggioDoc.CodiceCategoria = TestataProspettiva.Codice
 WHERE";
            // With principale true, only records flagged Principale = 'S' are kept. The trailing
            // 'and' joins this condition to the company filter added next, and the leading space
            // keeps 'WHERE' apart from the next word.
            if (principale)
            {
                strsql += " " +
            " BUS_SalvataggioDoc.Principale ='S' and " +
            " ";
            }

            strsql += " BUS_SalvataggioDoc.codditt= @CodiceDitta "  +
             " AND TestataProspettiva.Codice = @Codice " +
             " AND (BUS_SalvataggioDoc.ar_codart=@codart or BUS_SalvataggioDoc.alo_codart=@codart ) ";

            SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            // par_ar_CodArts is a single string here. It is bound once to @codart and compared
            // with both ar_codart and alo_codart.
            cmdSql.Parameters.Add("@codart", SqlDbType.VarChar).Value = par_ar_CodArts;
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@Codice", SqlDbType.Int).Value = par_CodCategoria;



            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["Codice"]),
                idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]),   
            }).ToList();
        }

        /// <summary>
        /// Uses the same numbered IN list as GetListaCategorieWithCountDoc, but returns the
        /// distinct record keys of one category found through the automatic dossiers of the given
        /// articles, instead of counts.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCategoriaByCodArticolo(
            string par_CodiceDitta,
            List<string> par_ar_CodArts,
            int par_CodCategoria)
        {
            string strsql = @" SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice
 FROM         Fascicoli_Corpo INNER JOIN
 BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN
 TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice
 WHERE     (BUS_FascicoliAutomatici.ar_codart IN (";
            bool bPrimo = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if(!bPrimo)
                {
                    strsql += " , ";
                }
                else
                {
                    bPrimo = false;
                }
                strsql += "@par_ar_CodArt" + i.ToString();
            }
            // Closes the IN list and its group, then adds the company and category filters; the
            // category is bound as an Int parameter.
            strsql += "))  AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta) " +
             " AND (TestataProspettiva.Codice = @Codice) ";

            SqlCommand cmdSql = new SqlCommand();
            cmdSql.CommandText = strsql;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                cmdSql.Parameters.Add("@par_ar_CodArt" + i.ToString(), SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@Codice", SqlDbType.Int).Value = par_CodCategoria;



            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["Codice"]),
                idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]),
            }).ToList();
        }

        /// <summary>
        /// Same as GetListaDocumentiByCategoriaByCodArticolo without the category filter, so
        /// records of every category for the given articles are returned, each tagged with its
        /// category id.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCodArticolo(
            string par_CodiceDitta,
            List<string> par_ar_CodArts)
        {
            string strsql = @" SELECT DISTINCT TestataProspettiva.Descrizione, Fascicoli_Corpo.ChiaveProspettiva, TestataProspettiva.Codice
 FROM         Fascicoli_Corpo INNER JOIN
 BUS_FascicoliAutomatici ON Fascicoli_Corpo.CodFascicolo = BUS_FascicoliAutomatici.CodFascicolo INNER JOIN
 TestataProspettiva ON Fascicoli_Corpo.CodProspettiva = TestataProspettiva.Codice
 WHERE     (BUS_FascicoliAutomatici.ar_codart IN (";
            bool bPrimo = true;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                if (!bPrimo)
                {
                    strsql += " , ";
                }
                else
                {
                    bPrimo = false;
                }
                strsql += "@par_ar_CodArt" + i.ToString();
            }
            strsql += "))  AND (Fascicoli_Corpo.CodiceDitta = @CodiceDitta) ";

            SqlCommand cmdSql = new SqlCommand();
            cmdSql.CommandText = strsql;
            for (int i = 0; i < par_ar_CodArts.Count; i++)
            {
                cmdSql.Parameters.Add("@par_ar_CodArt" + i.ToString(), SqlDbType.VarChar).Value = par_ar_CodArts[i];
            }
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;


            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["Codice"]),
                idDocumento = Convert.ToInt32(x["ChiaveProspettiva"]),
            }).ToList();
        }

        /// <summary>
        /// Finds the distinct category and record pairs saved against one warehouse document,
        /// identified by type, year, series and number in the tm_ columns. Every key part is bound
        /// as a VarChar string.
        /// </summary>
        public static List<Documento> GetListaDocumentiByDocMagazzino           
        ( string par_CodiceDitta,
            string par_Tipork,
            string par_Anno,
            string par_Serie,
            string par_Numero)
        {
            string strsql = " SELECT   distinct  CodiceCategoria, ChiaveRecordCategoria "+
" FROM         BUS_SalvataggioDoc " +
" WHERE     (tm_tipork = @tm_tipork) AND (codditt = @CodiceDitta) " +
               " AND (tm_anno = @tm_anno) AND (tm_serie = @tm_serie) AND (tm_numdoc = @tm_numdoc)";

            SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_Tipork;
            cmdSql.Parameters.Add("@tm_anno", SqlDbType.VarChar).Value = par_Anno;
            cmdSql.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_Serie;
            cmdSql.Parameters.Add("@tm_numdoc", SqlDbType.VarChar).Value = par_Numero;



            // Rows are read by column name into idCategoria and idDocumento, using CodiceCategoria
            // and ChiaveRecordCategoria directly rather than a Codice alias.
            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["CodiceCategoria"]),
                idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]),
            }).ToList();
        }



        /// <summary>
        /// Works in two steps on the default connection. First it reads the category's description
        /// from TestataProspettiva. Then it selects all columns of the per-category table named P_
        /// plus that description, joined to BUS_SalvataggioDoc on IdCampo and filtered by category,
        /// job order, company and business company. It returns null with errore set when no
        /// description is found; database errors are not caught here.
        /// </summary>
        public static DataTable GetListaDocumentiByCommessa
            (
            string par_CodiceDitta, string DbAzienza, int CodCommessa, int IdCategoria,out string errore)
        {

            string strsql = "";
            string strDescrizione = "";
            DataTable dtPro;
            errore = "";

            SqlCommand cmdSqlPro = new SqlCommand();
            // IdCategoria is an int, so its ToString holds only digits and an optional minus sign
            // and can be written into the text directly.
            strsql = "SELECT\t\t[Descrizione] FROM [TestataProspettiva] where  [Codice]=" + IdCategoria.ToString();
            cmdSqlPro.CommandText = strsql;

            dtPro = TnetSql.ExecuteReader(cmdSqlPro);
            if (dtPro != null)
            {
                if (dtPro.Rows.Count > 0)
                {
                    strDescrizione = dtPro.Rows[0][0].ToString();
                }
            }

            // No matching row and an empty description are handled the same way; both end here.
            if (strDescrizione == "")
            {
                errore = "Nessuna categoria trovata con id: '" + IdCategoria.ToString() + "'.";
                return null;
            }

            // Example: the description 'Fatture' gives [P_Fatture]. Any ']' in the description is
            // doubled so the bracketed name stays a single identifier.
            string Tabella = "[P_" + strDescrizione.Replace("]", "]]") + "]";
            strsql = " SELECT distinct tab.*" +
" FROM " + Tabella + "  tab" +
" INNER JOIN " +
" BUS_SalvataggioDoc ON tab.IdCampo = BUS_SalvataggioDoc.ChiaveRecordCategoria" +
" WHERE        (BUS_SalvataggioDoc.CodiceCategoria = @CodiceCategoria) " +
" and BUS_SalvataggioDoc.co_comme=@co_comme" +
" and (codditt = @CodiceDitta)" +
" and BUS_SalvataggioDoc.AziendaBusiness=@AziendaBusiness";


            SqlCommand cmdSql = new SqlCommand() { CommandText = strsql };
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@AziendaBusiness", SqlDbType.VarChar).Value = DbAzienza;
            cmdSql.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = IdCategoria;
            cmdSql.Parameters.Add("@co_comme", SqlDbType.Int).Value = CodCommessa;



            // The DataTable holds the per-category table's own columns, which vary from one
            // category to another.
            dtPro = TnetSql.ExecuteReader(cmdSql);
            return dtPro;

        }


        /// <summary>
        /// Returns at most one Documento. The inner query takes the BUS_SalvataggioDoc row with the
        /// highest ID for the lot code, company and category, and the outer DISTINCT keeps its
        /// category and record key. A lot with no match gives an empty list.
        /// </summary>
        public static List<Documento> GetListaDocumentiByCodAlafnumericoLotto(string par_CodiceDitta, string par_CodAlfanumericoLotto, int parCodCategoria)
        {
            string strsql = " SELECT   distinct CodiceCategoria, ChiaveRecordCategoria  " +
" FROM  (  Select   top 1 [ID],CodiceCategoria, ChiaveRecordCategoria  " +
" FROM         BUS_SalvataggioDoc  " +
" WHERE     (alo_codalf = @alo_codalf) AND (codditt = @CodiceDitta) AND (CodiceCategoria=@CodiceCategoria) ORDER BY [ID] Desc  ) A  ";

            SqlCommand cmdSql = new SqlCommand(); 
            // Parameters can be added before CommandText is set, because they are matched by name
            // only when the command runs.
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@alo_codalf", SqlDbType.VarChar).Value = par_CodAlfanumericoLotto;
            cmdSql.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = parCodCategoria;
            cmdSql.CommandText = strsql;



            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["CodiceCategoria"]),
                idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]),
            }).ToList();
        }

        /// <summary>
        /// Controlla se la chiave passata del nome oggetto business è valida.
        /// ogni elemento dell' hastable deve contenere il nome del campo del valore
        /// ripetore nel campo 'del valore passato'
        /// Gestisce la query e legge il risultato e torna il primo risultato valido
        /// torna true o false
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="nomeTabella"></param>
        /// <param name="ElencoValori"></param>
        /// <param name="CampoTipoDocumento"></param>
        /// <param name="CampoSerie"></param>
        /// <param name="CampoRegistro"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public static bool ChekEsistenzaOggettoBusiness(string idDb, string nomeTabella, Dictionary<string, string> ElencoValori, string CampoTipoDocumento, string CampoSerie, string CampoRegistro,
            ref string tipoDocumento, ref string serie, ref string registro,
            ref string msgErrore)
        {
            // Forwards with bGetDescrizione false and empty description settings, so the full
            // overload fills only tipoDocumento, serie and registro. Its InfoOggetto output goes
            // into the local testo and is dropped.
            string testo = "";
            return ChekEsistenzaOggettoBusiness(idDb,  nomeTabella,  ElencoValori,  CampoTipoDocumento,  CampoSerie,  CampoRegistro,
             false, "",  "",  "",  "",
             ref  tipoDocumento,  ref  serie,  ref  registro,
             ref testo,
             ref msgErrore);
        }


        /// <summary>
        ///  Controlla se la chiave passata del nome oggetto business è valida.
        ///ogni elemento dell' hastable deve contenere il nome del campo del valore
        ///ripetore nel campo 'del valore passato'
        ///Gestisce la query e legge il risultato e torna il primo risultato valido
        ///torna true o false
        /// </summary>
        /// <param name="idDb">
        /// Identificativo del database Es. STD, TESTSTD
        /// </param>
        /// <param name="nomeTabella"></param>
        /// <param name="ElencoValori"></param>
        /// <param name="CampoTipoDocumento"></param>
        /// <param name="CampoSerie"></param>
        /// <param name="CampoRegistro"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="InfoOggetto"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public static bool ChekEsistenzaOggettoBusiness
            (  string idDb,
            string nomeTabella,
            Dictionary<string, string> ElencoValori,
            string CampoTipoDocumento, 
            string CampoSerie,
             string CampoRegistro,
             bool bGetDescrizione,
             string DescNomeCampoTabPrincipale,
             string DescTabDecodifica,
             string DescKeyTabDecodifica,
             string DescNomeCampoTabDecodifica,
             ref string tipoDocumento,
             ref string serie,
             ref string registro, 
             ref string InfoOggetto,
             ref string msgErrore)
        {
            //encogliere gli attributi
            string _StrFiltriQuery = string.Join(",", ElencoValori.Select(x => "'" + x.Key.Replace("'", "''") + "'").ToArray());

            // Checks the key names against information_schema for nomeTabella on idDb and keeps
            // their data types to type the parameters below. Each key is quoted, with single
            // quotes doubled. Example: the keys codditt and ar_codart give column_name in
            // ('codditt','ar_codart'). If no key matches a column, the method returns false
            // without querying the table.
            DataTable dtColonne = (TnetSql.ExecuteReader(
                "SELECT column_name, data_type " +
  "FROM information_schema.COLUMNS " +
  "WHERE table_name = '" + (nomeTabella ?? string.Empty).Replace("'", "''") + "' " +
  " and column_name in (" + _StrFiltriQuery + ")", idDb)) as DataTable;

            if (dtColonne == null) return false;
            if (dtColonne.Rows.Count == 0) return false;


            SqlCommand cmdSqlPrincipale = new SqlCommand();
            string strsql = @"
			SELECT * from [" + nomeTabella.Replace("]", "]]") + "]";
            // WHERE (1=1) lets each key below be added with AND, whether or not it comes first.
            strsql += " WHERE (1=1)";

            // Every key must be one of the columns found above. Select(filter)[0] throws
            // IndexOutOfRangeException for a key that is not a column of nomeTabella, even when
            // other keys matched.
            foreach (KeyValuePair<string, string> valore in ElencoValori)
            {
                // The column is put in brackets with ']' doubled, but the parameter is named '@'
                // plus the raw key, so each key must also form a valid parameter name.
                strsql += " AND  [" + valore.Key.Replace("]", "]]") + "]=@" + valore.Key;
                SqlParameter elemento = new SqlParameter("@" + valore.Key, valore.Value);

                string filter = "column_name ='" + valore.Key.Replace("'", "''") + "'";
                string tipoSql = dtColonne.Select(filter)[0]["data_type"].ToString();
                // The data_type text read from information_schema is turned into the SqlDbType
                // given to the parameter.
                elemento.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(tipoSql);
                cmdSqlPrincipale.Parameters.Add(elemento);
            }
            cmdSqlPrincipale.CommandText = strsql;

            // Only the first returned row feeds the outputs below; further matches are ignored.
            // Finding at least one row is what makes the method return true.
            DataTable dtRisultato = TnetSql.ExecuteReaderBus(cmdSqlPrincipale, idDb);
            if (dtRisultato != null)
            {
                if (dtRisultato.Rows.Count > 0)
                {
                    // Each output is overwritten only when its field name is given and the result
                    // has that column; otherwise the caller's ref value stays as it was passed in.
                    if (!string.IsNullOrEmpty(CampoTipoDocumento))
                    {
                        if(dtRisultato.Columns.Contains(CampoTipoDocumento))
                        {
                            tipoDocumento = dtRisultato.Rows[0][CampoTipoDocumento].ToString();
                        }
                    }

                    if (!string.IsNullOrEmpty(CampoRegistro))
                    {
                        if (dtRisultato.Columns.Contains(CampoRegistro))
                        {
                            registro = dtRisultato.Rows[0][CampoRegistro].ToString();
                        }
                    }

                    if (!string.IsNullOrEmpty(CampoSerie))
                    {
                        if (dtRisultato.Columns.Contains(CampoSerie))
                        {
                            serie = dtRisultato.Rows[0][CampoSerie].ToString();
                        }
                    }

                    // With bGetDescrizione, the value of DescNomeCampoTabPrincipale is either
                    // returned as it is or used as the key into DescTabDecodifica, whose
                    // DescNomeCampoTabDecodifica column then becomes InfoOggetto.
                    // DescNomeCampoTabPrincipale must name a column of the result, because the row
                    // indexer throws otherwise.
                    if (bGetDescrizione)
                    {
                        string _val = dtRisultato.Rows[0][DescNomeCampoTabPrincipale].ToString();

                        if (string.IsNullOrEmpty(DescTabDecodifica))
                        {
                            InfoOggetto = _val;
                        }
                        else
                        {
                            // An empty key skips the decode lookup and leaves InfoOggetto
                            // unchanged.
                            if (_val != string.Empty)
                            {
                                // The decode key column is checked in information_schema first. If
                                // it is missing, InfoOggetto stays unchanged, but the method still
                                // returns true.
                                dtColonne = (TnetSql.ExecuteReader(
                                "SELECT column_name, data_type " +
                              "FROM information_schema.COLUMNS " +
                              "WHERE table_name = '" + DescTabDecodifica.Replace("'", "''") + "' " +
                              " and column_name ='" + (DescKeyTabDecodifica ?? string.Empty).Replace("'", "''") + "'", idDb)) as DataTable;
                                if (dtColonne != null)
                                {
                                    if (dtColonne.Rows.Count > 0)
                                    {
                                        SqlCommand cmdSqlSecondaria = new SqlCommand();
                                        string strsqlSec = @"
			SELECT * from [" + DescTabDecodifica.Replace("]", "]]") + "]";
                                        strsqlSec += " WHERE [" + DescKeyTabDecodifica.Replace("]", "]]") + "]=@" + DescKeyTabDecodifica;
                                        SqlParameter elemento = new SqlParameter("@" + DescKeyTabDecodifica, _val);

                                        string filter = "column_name ='" + DescKeyTabDecodifica.Replace("'", "''") + "'";
                                        string tipoSql = dtColonne.Select(filter)[0]["data_type"].ToString();
                                        elemento.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(tipoSql);
                                        cmdSqlSecondaria.Parameters.Add(elemento);

                                        // A second catalog check tells whether the decode table
                                        // has a codditt column. Only in that case, and only when
                                        // ElencoValori has a codditt key in any letter case, is
                                        // the company filter added.
                                        dtColonne = (TnetSql.ExecuteReader(
                                "SELECT column_name, data_type " +
                              "FROM information_schema.COLUMNS " +
                              "WHERE table_name = '" + DescTabDecodifica.Replace("'", "''") + "' " +
                              " and column_name ='codditt'", idDb)) as DataTable;
                                        if (dtColonne != null)
                                        {
                                            if (dtColonne.Rows.Count > 0)
                                            {
                                                // Example: a key 'CODDITT' with value 'A1' adds AND
                                                // codditt=@codditt, bound to 'A1' as VarChar.
                                                var exists = ElencoValori.Any(x => x.Key.ToLower() == "codditt".ToLower());
                                                if (exists)
                                                {
                                                    string _valCodDitt = ElencoValori.First(x => x.Key.ToLower() == "codditt".ToLower()).Value;
                                                    strsqlSec += " AND codditt=@codditt";
                                                    SqlParameter elementoCodidtt = new SqlParameter("@codditt", _valCodDitt);
                                                    elementoCodidtt.SqlDbType = SqlDbType.VarChar;
                                                    cmdSqlSecondaria.Parameters.Add(elementoCodidtt);
                                                }
                                            }
                                        }
                                        // CommandText is set only here because the codditt
                                        // condition may have been added just above.
                                        cmdSqlSecondaria.CommandText = strsqlSec;

                                        DataTable dtRisultatoSecondario = TnetSql.ExecuteReaderBus(cmdSqlSecondaria, idDb);

                                        if (dtRisultatoSecondario != null)
                                        {
                                            if (dtRisultatoSecondario.Rows.Count > 0)
                                            {
                                                // The first decode row wins; if no row matches,
                                                // InfoOggetto stays unchanged.
                                                InfoOggetto = dtRisultatoSecondario.Rows[0][DescNomeCampoTabDecodifica].ToString();
                                            }
                                        }
                                    }
                                }

                            }

                        }
                    }

                
               
                 
                    // Reached whenever the main query found a row, whether or not the optional
                    // decode step found anything.
                    return true;
                }
            }

            return false;
        }



        #region ZoomGenerico

        /// <summary>
        /// esegue la query indicata nel box di testo.
        /// </summary>
        /// <param name="idDb"></param>
        /// <param name="coddittBus"></param>
        /// <param name="codiceBusOggetti"></param>
        /// <param name="ElencoFiltroValorFissi"></param>
        /// <param name="bStruttura"></param>
        /// <param name="iTop"></param>
        /// <param name="ElencoFiltriImpostati"></param>
        /// <param name="dtDati"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public static bool ZoomOggettoBusiness(string idDb,string coddittBus, string codiceBusOggetti, 
            Dictionary<string, string> ElencoFiltroValorFissi, bool bStruttura, 
            int iTop, List<ClsFiltroGenerico> ElencoFiltriImpostati,
            ref DataTable dtDati, ref string msgErrore)
        {
            // Builds and runs a filtered SELECT from the definition stored in BUS_Oggetti for
            // codiceBusOggetti. The definition needs a WhereFiltro that contains FROM and a
            // non-empty CampiSalvataggioDoc; otherwise the method returns false with msgErrore
            // set. A first run with 'and 1=2' gives dtDati with only the column layout. If
            // bStruttura is true, that empty table is the result; otherwise the fixed and user
            // filters are added and dtDati is replaced by the matching rows.
            BUS_Oggetti elemento = BUS_Oggetti.GetByPk(codiceBusOggetti);

            if (elemento == null)
            {
                msgErrore = "Codice oggetto business non valido.";
                return false;
            }

            if (string.IsNullOrEmpty(elemento.WhereFiltro))
            {
                msgErrore = "Codice oggetto business senza parametri di zoom nel campo 'where filtro'.";
                return false;
            }
            if (string.IsNullOrEmpty(elemento.CampiSalvataggioDoc))
            {
                msgErrore = "Codice oggetto business senza parametri di zoom nel campo 'CampiSalvataggioDoc'.";
                return false;
            }

            // The FROM test ignores letter case, and the same lowercase search later finds the
            // text that follows FROM.
            if (!elemento.WhereFiltro.ToLower().Contains("FROM".ToLower()))
            {
                msgErrore = "Il campo  'WhereFiltro' deve contenere la parola chiave 'FROM'.";
                return false;
            }

            string _strsql = @" select ";

            // An iTop of 0 or less adds no TOP clause, so all matching rows are returned.
            if (iTop > 0)
            {
                _strsql += " top " + iTop.ToString() + " ";
            }

            //recupero i campi dalla select con la lista del salvataggio documenti.
            List<string> lstCampiScelti = elemento.CampiSalvataggioDoc.Split(',').ToList();
            // Entries from the comma split are not trimmed, so only an entry written exactly as
            // 'codditt' is dropped, and only its first occurrence.
            if (lstCampiScelti.Contains("codditt"))
            {
                lstCampiScelti.Remove("codditt");
            }


            // When the object accepts a document type, its type column is also removed from the
            // selected fields.
            if (elemento.AmmetteTipoDoc == "S")
            {
                if (lstCampiScelti.Contains(elemento.CampoTipoDoc))
                {
                    lstCampiScelti.Remove(elemento.CampoTipoDoc);
                }
            }

            List<string> lstCampiFiltroFissi = new List<string>();

            _strsql += string.Join(", ", lstCampiScelti.ToArray());
            // SelectCampiAggiuntivi is added to the SELECT as written and also split by comma into
            // lstCampiFiltroFissi, so those names are not selected a second time below.
            if (!string.IsNullOrEmpty(elemento.SelectCampiAggiuntivi.Trim()))
            {
                _strsql += "," + elemento.SelectCampiAggiuntivi;

                lstCampiFiltroFissi = elemento.SelectCampiAggiuntivi.Split(',').ToList();
            }

            // In a data run, each fixed-filter column not already selected is added to the SELECT.
            // The structure table then contains it, and its DataType is later used to type the
            // filter parameter.
            if (!bStruttura)
            {
                foreach (KeyValuePair<string, string> valore in ElencoFiltroValorFissi)
                {
                    if (valore.Key.Trim() != string.Empty)
                    {
                        if (!lstCampiScelti.Contains(valore.Key))
                        {
                            if (!lstCampiFiltroFissi.Contains(valore.Key))
                            {
                                _strsql += " , [" + valore.Key.Replace("]", "]]") + "]";
                            }
                        }
                    }
                }
            }
            // WhereFiltro supplies the FROM clause and any WHERE conditions of its own.
            _strsql += @" " +elemento.WhereFiltro+" ";

            //recupero alias tabella filtro nella clausula whfiltro.
            int iDovePartenza = elemento.WhereFiltro.ToLower().IndexOf("FROM".ToLower());
            // Takes the first word after FROM. Example: WhereFiltro ' from artico a where
            // ar_tipo=1' gives 'artico a where ar_tipo=1' after TrimStart; the space at position 6
            // cuts it to 'artico', so the condition reads artico.codditt. When nothing follows the
            // name, IndexOf returns -1 and the whole remaining text is used.
            string subStrFIND = elemento.WhereFiltro.Substring(iDovePartenza + 4);
            subStrFIND = subStrFIND.TrimStart();
            iDovePartenza = subStrFIND.IndexOf(" ");
            //se il prossimo elemento è uno spazio allora uso tutta la restante stringa.
            if (iDovePartenza <= 0)
            {
                iDovePartenza = subStrFIND.Length;
            }


            string stralias = subStrFIND.Substring(0, iDovePartenza).Trim();
            // If WhereFiltro has no WHERE, the company condition starts one; otherwise it is
            // joined with AND.
            if (!elemento.WhereFiltro.ToLower().Contains("WHERE".ToLower()))
            {
                _strsql += " WHERE ";
            }
            else
            {
                _strsql += " AND ";
            }
            // The company code is written into the text with single quotes doubled; it is the only
            // filter value not sent as a parameter.
            _strsql += stralias + ".codditt='" + (coddittBus ?? string.Empty).Replace("'", "''") + "'";
            //per prendere la query in modo che mi ritorni il primo campo di salvataggio doc vuoto
            //aggiungo condizione di filtro che non mi  rtorna risultati in modo da creare la datatable.
            var _strsqlVuota = _strsql + "   and 1=2";

            // With 1=2 added, this returns no rows but gives the columns and their .NET types.
            // _strsql itself keeps no such condition for the real run.
            dtDati = TnetSql.ExecuteReader(_strsqlVuota, idDb);

            // Structure mode stops here, so the fixed filters are neither added nor checked.
            if (bStruttura) return true;

            //imposto due filtri di default
            SqlCommand cmdSql = new SqlCommand();
            // Fixed filters become equality conditions; each parameter's type comes from the
            // matching column of the structure table.
            foreach (KeyValuePair<string, string> valore in ElencoFiltroValorFissi)
            {
                if (valore.Key.Trim() != string.Empty)
                {
                    _strsql += " AND [" + valore.Key.Replace("]", "]]") + "]=@" + valore.Key + "";
                    SqlParameter elemento1 = new SqlParameter("@" + valore.Key, valore.Value);
                    SqlDbType dtSql = ClsOperatoreFiltro.GetSqlType(dtDati.Columns[valore.Key].DataType);
                    elemento1.SqlDbType = dtSql;
                    cmdSql.Parameters.Add(elemento1);
                }
            }

            //lettura delle condizioni scelte dall utente nei filtri impostambili.
            foreach (ClsFiltroGenerico valore in ElencoFiltriImpostati)
            {
                // A filter is applied only when both its operator and its value are non-blank;
                // blank filters are skipped without error.
                if (valore.Operatore.Trim() != string.Empty)
                {
                    if (valore.Valore.Trim() != string.Empty)
                    {
                        // The parameter is typed from the structure table's column for NomeFiltro,
                        // so that column must be among the selected ones.
                        SqlDbType dtSql = ClsOperatoreFiltro.GetSqlType(dtDati.Columns[valore.NomeFiltro].DataType);
                        string nomeColonna = "[" + valore.NomeFiltro.Replace("]", "]]") + "]";

                        SqlParameter _parametro = new SqlParameter("@" + valore.NomeFiltro, valore.Valore);
                        _parametro.SqlDbType = dtSql;
                        cmdSql.Parameters.Add(_parametro);

                        // 'not like' is tested before 'like' because the first text also contains
                        // the second. The value is wrapped in % on both sides, so 'abc' excludes
                        // every value that contains abc.
                        if (valore.Operatore.ToLower().Contains("not like".ToLower()))
                        {
                            _strsql += " AND " + nomeColonna + " not like @" + valore.NomeFiltro;
                            _parametro.Value = "%" + _parametro.Value?.ToString() + "%";
                        }
                        else if (valore.Operatore.ToLower().Contains("like".ToLower()))
                        {
                            _strsql += " AND " + nomeColonna + "  like @" + valore.NomeFiltro;
                            // The operator text, lowercased, is used as a pattern in which the
                            // word like marks where the value goes. Example: operator 'like%' with
                            // value 'abc' gives 'abc%', and operator '%like%' gives '%abc%'.
                            _parametro.Value = valore.Operatore.ToLower().Replace("like".ToLower(), _parametro.Value.ToString());

                        }
                        else if (valore.Operatore.Contains("between"))
                        {
                            // Only a lowercase 'between' matches this branch. Valore2 becomes the
                            // upper bound in a second parameter named with the _2_ prefix and
                            // given the same SqlDbType.
                            _strsql += " AND " + nomeColonna + " between @" + valore.NomeFiltro + " and  @_2_" + valore.NomeFiltro;
                            //aggiungo il secondo parametro...
                            SqlParameter _parametro2 = new SqlParameter("@_2_" + valore.NomeFiltro, valore.Valore2);
                            _parametro2.SqlDbType = dtSql;
                            cmdSql.Parameters.Add(_parametro2);
                        }
                        else
                        {
                            string operatore = valore.Operatore.Trim();
                            // Any other operator must be one of these comparison symbols after
                            // trimming. Anything else stops with msgErrore and false, leaving
                            // dtDati as the empty structure table.
                            if (!new[] { "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>" }.Contains(operatore))
                            {
                                msgErrore = "Operatore di filtro non valido: '" + valore.Operatore + "'.";
                                return false;
                            }
                            _strsql += " AND " + nomeColonna + " " + operatore + " @" + valore.NomeFiltro;
                        }

                    }
                }

            }


            cmdSql.CommandText = _strsql;

            // The final SQL runs through ExecuteReaderBus, and the matching rows replace the
            // structure table in dtDati.
            dtDati = TnetSql.ExecuteReaderBus(cmdSql, idDb);

            return true;
        }
        #endregion




        /// <summary>
        /// Returns in dtRet the distinct category codes of documents saved for one message,
        /// business company and company, on the default connection. Any exception becomes false,
        /// with the full exception text in Errore; this includes the case where dtRet is null when
        /// TableName is set.
        /// </summary>
        public static bool SDK_Gestione_GetElencoCategorieTicket_MSG(string par_AziendaBusiness, string par_DittaBusiness, int par_idMsg, ref DataTable dtRet, ref string Errore)
        {
            try
            {

                string strSQL = @"select  distinct CodiceCategoria  from BUS_SalvataggioDoc " +
                     "  Where BUS_SalvataggioDoc.IdMsg = @idMsg " +
                     "  and BUS_SalvataggioDoc.AziendaBusiness = @Azienda " +
                    "   and BUS_SalvataggioDoc.codditt = @CodDitta";



                SqlCommand cmdSql = new SqlCommand();
                cmdSql.Parameters.Add("@idMsg", SqlDbType.Int).Value = par_idMsg;
                cmdSql.Parameters.Add("@Azienda", SqlDbType.NVarChar).Value = par_AziendaBusiness;
                cmdSql.Parameters.Add("@CodDitta", SqlDbType.NVarChar).Value = par_DittaBusiness;
                cmdSql.CommandText = strSQL;
                dtRet = TnetSql.ExecuteReader(cmdSql);
                // Gives the returned table the fixed name RET.
                dtRet.TableName = "RET";
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }




        /// <summary>
        /// Joins BUS_SalvataggioDoc to the category table NomeTabella on IdCampo and returns that
        /// table's rows for several message ids at once. It adds BUS_SalvataggioDocIdMsg so each
        /// row can be traced to its message. Errors become false, with the exception text in
        /// Errore.
        /// </summary>
        public static bool GetListaDocumentiByTicketMsg(string par_Azienda, string par_CodiceDitta, int par_Categoria, List<int> list_idMsg, string NomeTabella, ref DataTable dtRet, ref string Errore)
        {
            try
            {
                // The ids are ints, so their ToString texts hold only digits and a minus sign and
                // are written directly into the IN list. Example: [4, 7] gives in (4, 7).
                string[] lstInt = list_idMsg.Select(i => i.ToString()).ToArray();

                string strsql = @" select tb.*, BUS_SalvataggioDoc.IdMsg as BUS_SalvataggioDocIdMsg  from BUS_SalvataggioDoc " +
                "  inner join [" + (NomeTabella ?? string.Empty).Replace("]", "]]") + @"] as tb  on tb.IdCampo = BUS_SalvataggioDoc.ChiaveRecordCategoria and BUS_SalvataggioDoc.CodiceCategoria = @CodCategoria                 
            Where BUS_SalvataggioDoc.IdMsg in (" + String.Join(", ", lstInt) + @") and BUS_SalvataggioDoc.AziendaBusiness = @Azienda
             and BUS_SalvataggioDoc.codditt = @CodDitta";




                SqlCommand cmdSql = new SqlCommand();
                cmdSql.Parameters.Add("@CodCategoria", SqlDbType.Int).Value = par_Categoria;
                cmdSql.Parameters.Add("@Azienda", SqlDbType.NVarChar).Value = par_Azienda;
                cmdSql.Parameters.Add("@CodDitta", SqlDbType.NVarChar).Value = par_CodiceDitta;
                cmdSql.CommandText = strsql;
                dtRet = TnetSql.ExecuteReader(cmdSql);
                
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }

        

        public static bool GetListaDocumentiByTicketMsg(string par_Azienda, string par_CodiceDitta, int par_Categoria, int par_idMsg, string NomeTabella, ref DataTable dtRet, ref string Errore)
        {
            try
            {
                string strsql = @" select tb.* from BUS_SalvataggioDoc " +
 "  inner join [" + (NomeTabella ?? string.Empty).Replace("]", "]]") + @"] as tb  on tb.IdCampo = BUS_SalvataggioDoc.ChiaveRecordCategoria and BUS_SalvataggioDoc.CodiceCategoria = @CodCategoria                 
Where BUS_SalvataggioDoc.IdMsg = @idMsg and BUS_SalvataggioDoc.AziendaBusiness = @Azienda
 and BUS_SalvataggioDoc.codditt = @CodDitta";

                SqlCommand cmdSql = new SqlCommand();
                cmdSql.Parameters.Add("@CodCategoria", SqlDbType.Int).Value = par_Categoria;
                cmdSql.Parameters.Add("@idMsg", SqlDbType.Int).Value = par_idMsg;
                cmdSql.Parameters.Add("@Azienda", SqlDbType.NVarChar).Value = par_Azienda;
                cmdSql.Parameters.Add("@CodDitta", SqlDbType.NVarChar).Value = par_CodiceDitta;
                cmdSql.CommandText = strsql;
                dtRet = TnetSql.ExecuteReader(cmdSql);
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }
        }

        public static List<Documento> GetListaDocumentiByOrdini
           ( string par_CodiceDitta,
           string par_Tipork,
           string par_Anno,
           string par_Serie,
           string par_Numero,
            int? par_versione)
        {
            string strsql = " SELECT   distinct  CodiceCategoria, ChiaveRecordCategoria " +
" FROM         BUS_SalvataggioDoc " +
" WHERE     (td_tipork = @td_tipork) AND (codditt = @CodiceDitta) " +
    " AND (td_anno = @td_anno) AND (td_serie = @td_serie) AND (td_numord = @td_numdoc)";

            SqlCommand cmdSql = new SqlCommand();
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = par_CodiceDitta;
            cmdSql.Parameters.Add("@td_tipork", SqlDbType.VarChar).Value = par_Tipork;
            cmdSql.Parameters.Add("@td_anno", SqlDbType.VarChar).Value = par_Anno;
            cmdSql.Parameters.Add("@td_serie", SqlDbType.VarChar).Value = par_Serie;
            cmdSql.Parameters.Add("@td_numdoc", SqlDbType.VarChar).Value = par_Numero;

            // A null version leaves td_vers out of the filter, so records of every version match;
            // a value adds an Int condition.
            if (par_versione != null)
            {
                strsql += @"  and td_vers=@td_vers ";
                cmdSql.Parameters.Add("@td_vers", SqlDbType.Int).Value = par_versione;
            }

            // CommandText is set after the optional clause, so the text sent to the server
            // includes it.
            cmdSql.CommandText = strsql;

            return TnetSql.ExecuteReader(cmdSql).AsEnumerable().Select(x => new Documento()
            {
                idCategoria = Convert.ToInt32(x["CodiceCategoria"]),
                idDocumento = Convert.ToInt32(x["ChiaveRecordCategoria"]),
            }).ToList();
        }


        /// <summary>
        /// Update della colonna ar_hhdoccompleta su tabella artico
        /// </summary>
        /// <param name="idDb"></param>
        /// <param name="par_codditt"></param>
        /// <param name="par_ar_codart"></param>
        /// <returns></returns>
        public static bool updateDocCompleta(string idDb, object par_codditt, object par_ar_codart)
        {
            // Sets ar_hhdoccompleta to 'S' for one article of one company on database idDb; both
            // object values are sent as VarChar. True means the statement ran without an
            // exception, even if no row matched. Any exception gives false, and its details are
            // not returned.
            string strsql = "UPDATE artico"
                    + " SET    ar_hhdoccompleta = 'S' WHERE ar_codart=@ar_codart and codditt=@codditt";
            SqlCommand cmdSql = new SqlCommand(strsql);
            cmdSql.Parameters.Add("@ar_codart", SqlDbType.VarChar).Value = par_ar_codart;
            cmdSql.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            try
            {
                TnetSql.ExecuteNonQuery(cmdSql, idDb);

                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Counts the idCampo values of the per-category table named P_ plus nomeCategoria for one
        /// company, on the default connection. Example: the name 'Fatture' counts rows in
        /// [P_Fatture]. If no table or no row comes back, the result is 0.
        /// </summary>
        public static int GetNumeroDocumentiByNomeCategoria(string ditta, string nomeCategoria)
        {
            int ret = 0;
            string query = "select count(idCampo) from [P_" + (nomeCategoria ?? string.Empty).Replace("]", "]]") + "] where CodiceDitta = @CodiceDitta";
            SqlCommand cmdSql = new SqlCommand(query);
            cmdSql.Parameters.Add("@CodiceDitta", SqlDbType.VarChar).Value = ditta;
            DataTable dataTable = TnetSql.ExecuteReader(cmdSql);
            if (dataTable != null && dataTable.Rows.Count > 0)
            {
                // COUNT returns a single row, and its one value is converted to int with
                // Convert.ToInt32.
                ret = Convert.ToInt32(dataTable.Rows[0][0]);
            }
            return ret;
        }
    }
}
