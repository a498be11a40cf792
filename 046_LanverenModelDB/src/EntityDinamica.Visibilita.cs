/*
 * Runs dynamic SQL Server searches over per-category document tables, each named "P_" plus the
 * category description, and limits the results to what a login may see. GetDocumentiRicercaLike
 * runs a free-text search and can add rows to a table filled by earlier calls. GetListaIdDoc
 * returns filtered document ids, GetListSort puts an id list in order, GetCategoria passes its
 * grid request on to GetValori, and ChekPermessiInsert tests candidate values against modify
 * rights. All of these get their permission clause from EstraiWhereVisibilitaEstesa, which ORs
 * together the group-rule, user-rule and assigned-document fragments built by three private
 * helpers. Every query goes through TnetSql.ExecuteReader, and any value pasted into a SQL literal
 * has its single quotes doubled first.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;


namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {



        /// <summary>
        /// 03/09/2019
        /// Funzione per ottenere il datatable di ricerca per default in LIKE
        /// </summary>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <param name="codDitta"></param>
        /// <param name="strLike"></param>
        /// <param name="codicecategoria"></param>
        /// <param name="bvisualizzaAllCampi">se true il datatable restituito avrà tutti i campi rilevanti</param>
        /// <param name="iTopRecord">n. max di documenti da ottenere</param>
        /// <param name="dtRetRicerca">riferimento del datatable in cui è ricercato</param>
        /// <param name="strErrore"></param>
        /// <returns></returns>
        public static bool GetDocumentiRicercaLike(bool bVisibile, string login, string codDitta, string strLike, int codicecategoria, bool bvisualizzaAllCampi, int iTopRecord, bool bCount, ref System.Data.DataTable dtRetRicerca, ref string strErrore)
        {
            //gestione del top record
            int iTempoTop = 0;
            // Stays empty when iTopRecord is zero or negative, so no TOP clause is added and the
            // search has no row limit.
            string sTopDefinitivo = "";
            if (iTopRecord > 0)
            {
                //gestione del top record
                iTempoTop = iTopRecord;
                //se presente un risultato precedente, tolgo i record dal totale richiesto
                if (dtRetRicerca != null)
                {
                    // Rows already in dtRetRicerca count toward the limit; for example, iTopRecord
                    // 50 with 20 rows already held gives iTempoTop 30, so the merged table can
                    // reach 50 at most.
                    iTempoTop -= dtRetRicerca.Rows.Count;
                }
                //se 0 o meno l'ho già raggiunto
                if (iTempoTop <= 0)
                {
                    // The limit is already met, so nothing is queried and dtRetRicerca is left as
                    // it is; this counts as success.
                    return true;
                }
                // The spaces on both sides let the fragment sit between SELECT and the column
                // list, for example " Top 30 ".
                sTopDefinitivo = " Top " + iTempoTop.ToString() + " ";
            }


            // Despite its name, strwhere ends up holding a whole SELECT statement: the text
            // generated by the database plus the filters appended in C#.
            string strwhere = null;
            string sqlJoin = "";

            // Any exception in the steps below is caught at the end: its text is appended to
            // strErrore and false is returned.
            try
            {
                //valori con apici raddoppiati per la query dinamica
                string sLikeSql = strLike == null ? null : strLike.Replace("'", "''");
                // The quote-doubled company code is used twice: as @ditta inside the generated
                // statement, and pasted directly into the filter appended later.
                string sDittaSql = codDitta == null ? null : codDitta.Replace("'", "''");

                // Stays null when bVisibile is true, so no visibility restriction is appended.
                string sWhereVisibilitaRicercaLink = null;
                //query nominare di classe:
                System.Data.SqlClient.SqlCommand cmdSql = new System.Data.SqlClient.SqlCommand();
                // 'P_' + Descrizione yields the category's table name, which sqlJoin later uses to
                // qualify CodiceDitta and [Ultima Revisione].
                cmdSql.CommandText = "select 'P_' + Descrizione as nomeCategoria , Descrizione ,Codice from TestataProspettiva ";
                cmdSql.CommandText += "where Codice = @CodCategoria";

                SqlParameter pId1 = new SqlParameter("@CodCategoria", codicecategoria);
                pId1.SqlDbType = SqlDbType.Int;
                cmdSql.Parameters.Add(pId1);

                // This first query only checks that the category exists and fetches the name of
                // its table.
                System.Data.DataTable dt = TnetSql.ExecuteReader(cmdSql);
                if (dt == null || dt.Rows.Count == 0)
                {
                    // An unknown category returns true with dtRetRicerca unchanged, the same
                    // outcome as a search that finds nothing.
                    return true;
                }
                //nome della categoria
                sqlJoin = dt.Rows[0]["nomeCategoria"].ToString();

                if (!bVisibile)
                {
                    // bFiltraPermessi is false here, so a rule granting read, write or copy is
                    // enough for a document to count as visible; the company code is passed empty.
                    sWhereVisibilitaRicercaLink = EstraiWhereVisibilitaEstesa(login, codicecategoria, "", false, ClsStrutture.enumPermessi.nessuno);
                }


                // This command returns no documents: its single result cell is the text of a
                // SELECT statement assembled on the server, which is run afterwards.
                SqlCommand cmdQuery = new SqlCommand();


                // In the batch, @val collects the column list, @table the category table name and
                // @desTabella the category description.
                string sqlQuery =
                "Declare @val Varchar(MAX) " +
                "                                Declare @table as nvarchar(200) " +
                "                Declare @desTabella as nvarchar(200) ";




                if (!bvisualizzaAllCampi)
                {
                    // COALESCE leaves out the separator before the first name; for example, fields
                    // A and B give "[A], [B]".
                    sqlQuery += "            Select @val = COALESCE(@val + ', ' + '[' + Nome + ']', '[' + Nome + ']')";
                }
                else
                {
                    // With all fields, each column is aliased to its description, for example
                    // "[A]as [Alfa]", so the returned table has readable headers.
                    sqlQuery +=
                    "           Select  @val = COALESCE(@val + ', ' + '[' + Nome + ']  as [' + descrizione + ']', " +
                    "'['    + Nome + ']as [' + descrizione + ']')";
                }
                // Both branches read their columns from StrutturaProspettive for the same
                // @codscheda used to look up the table.
                sqlQuery += "                from StrutturaProspettive where CodScheda = @codscheda ";

                if (!bvisualizzaAllCampi)
                {
                    // The short list holds only system fields; the full list below holds the
                    // visible fields plus PathFile in every case.
                    sqlQuery += " and CampoDiSistema = 'S'";
                }
                else
                {
                    sqlQuery += " and (visibile='S'   or Nome='PathFile' )";
                }
                // Three key columns are put in front of the field list: the description as
                // DescrizioneCategoriaKey, the category code as CodiceSchedaCategoria (the "+"
                // before it is a unary plus in SQL), and CategoriaKey built as
                // company_description_IdCampo for each row.
                sqlQuery += "              select @table = 'P_' + Descrizione + '', @desTabella = Descrizione from TestataProspettiva where Codice = @codscheda " +
                "                  set @val = '''' + @desTabella + ''' as DescrizioneCategoriaKey,+" + codicecategoria.ToString() + " as CodiceSchedaCategoria,' + @val " +
                "                set @val = 'CodiceDitta+''_''+''' + @desTabella + '''+''_''+CONVERT(varchar(10),[IdCampo])as CategoriaKey,' + @val";


                // @sqlCommand begins with the SELECT head, and the batch below extends it with one
                // LIKE term per column.
                sqlQuery += "                     DECLARE @sqlCommand varchar(MAX) = ";
                
                
                
                if (bCount)
                //se richiesto solo il conteggio
                {
                    // A count-only request selects count(*) as Num, with no TOP and no field list.
                    sqlQuery += "    'SELECT count(*) as Num";
                }
                else
                {
                    sqlQuery += "    'SELECT " + sTopDefinitivo + " ' + @val + '";
                }


                // Text columns are matched directly, numeric ones after a cast to varchar(50), and
                // datetime ones after CONVERT style 103 (dd/mm/yyyy). Each term ends in "OR ";
                // since LEN ignores trailing spaces, cutting three characters removes the final "
                // OR". The company condition is then added and the finished text is selected as
                // column a.
                sqlQuery +=
                "          FROM [' + @table + '] WHERE  ( '" +
                "                 SELECT @sqlCommand = @sqlCommand + '[' + COLUMN_NAME + '] LIKE ''%' + @stringToFind + '%'' OR ' " +
                "                 FROM INFORMATION_SCHEMA.COLUMNS " +
                "                 WHERE TABLE_NAME = @table AND DATA_TYPE IN('char', 'nchar', 'ntext', 'nvarchar', 'text', 'varchar')" +
                "                SELECT @sqlCommand = @sqlCommand + 'CAST([' + COLUMN_NAME + ']as varchar(50) ) LIKE ''%' + @stringToFind + '%'' OR ' " +
                "                 FROM INFORMATION_SCHEMA.COLUMNS " +
                "                 WHERE TABLE_NAME = @table AND DATA_TYPE IN('int', 'decimal', 'smallint', 'bigint', 'float')" +
                "                 SELECT @sqlCommand = @sqlCommand + 'convert( varchar(25),  [' + COLUMN_NAME + '],103 ) LIKE ''%' + @stringToFind + '%'' OR ' " +
                "                 FROM INFORMATION_SCHEMA.COLUMNS " +
                "                 WHERE TABLE_NAME = @table AND DATA_TYPE IN('datetime')" +
                "                 SET @sqlCommand = left(@sqlCommand, len(@sqlCommand) - 3)" +
                "                SET @sqlCommand =        @sqlCommand+') AND cODICEDITTA='''+@ditta +''''" +
                "                select @sqlCommand  as a";

                // One integer parameter picks both the StrutturaProspettive rows and the
                // TestataProspettiva row for the category.
                SqlParameter pId2 = new SqlParameter("@codscheda", codicecategoria);
                pId2.SqlDbType = SqlDbType.Int;
                cmdQuery.Parameters.Add(pId2);

                // The search text travels as NVarChar and is written into the generated statement
                // as %text% around each column.
                SqlParameter pId3 = new SqlParameter("@stringToFind", (object)sLikeSql);
                pId3.SqlDbType = SqlDbType.NVarChar;//13/09/2019
                cmdQuery.Parameters.Add(pId3);

                SqlParameter pId4 = new SqlParameter("@ditta", (object)sDittaSql);
                pId4.SqlDbType = SqlDbType.NVarChar;//14/09/2019
                cmdQuery.Parameters.Add(pId4);

                cmdQuery.CommandText = sqlQuery;

                // Row 0, column 0 of this result holds the generated statement.
                System.Data.DataTable dtRetListId = TnetSql.ExecuteReader(cmdQuery);
                // Starts as an empty string so the appends below have a base when no statement
                // comes back.
                strwhere = "";

                //inserito ctrl null 13/09/2019
                if (dtRetListId != null&& dtRetListId.Rows.Count>0)
                {
                    strwhere = dtRetListId.Rows[0][0].ToString();
                }
                //additiva per escludere i documenti che l'utente non può vedere
                if (!string.IsNullOrEmpty(sWhereVisibilitaRicercaLink))
                {
                    // The visibility fragment already comes in parentheses from
                    // EstraiWhereVisibilitaEstesa and is wrapped once more, so its OR terms stay
                    // inside this AND.
                    strwhere += " AND (" + sWhereVisibilitaRicercaLink + ")";
                }
                //Aggiunge l'uguaglianza alla ditta e il filtro sull'ultima revisione
                strwhere += " AND (  [" + sqlJoin + "].[CodiceDitta] = '" + sDittaSql + "' )  AND    (  [" + sqlJoin + "].[Ultima Revisione]='S')";

                if (!bCount)
                //se non è richiesto solo il conteggio
                {
                    // Newest documents come first; count queries skip this clause because they
                    // return a single aggregate row.
                    strwhere += " ORDER by DataUltimaModifica DESC ";
                }

                //esecuzione della query 12/09/2019
                //Possibili record nel risultato: Top(iTempoTop) oppure 0
                DataTable dtRetMod = TnetSql.ExecuteReader(strwhere);

                // An empty result leaves dtRetRicerca as it was, which can still be null.
                if (dtRetMod.Rows.Count > 0)
                {
                    //se null, inizializzo con il dtRetMod
                    if (dtRetRicerca == null)
                    {
                        // The first result with rows becomes the accumulated table itself.
                        dtRetRicerca = dtRetMod;
                    }
                    else//altrimenti, faccio il merge
                    {
                        // Merge adds the new rows to the table from earlier calls and, by default,
                        // adds any columns it lacks, so calls with different categories build one
                        // combined table.
                        dtRetRicerca.Merge(dtRetMod);
                    }
                }

            }//try
            catch (Exception ex)
            {
                // The full exception text is appended rather than assigned, so errors from
                // repeated calls pile up in strErrore.
                strErrore += ex.ToString();
                return false;
            }

            return true;
        }//GetDocumentiRicercaLike()



        /// <summary>
        /// 26/07/2017
        /// Funzione che ritorna la lista degli id del documento (sharePoint)
        /// </summary>
        /// <param name="bVisibile"></param>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="codDitta"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="campiOrdinamento"></param>
        /// <returns></returns>
        public static List<int> GetListaIdDoc(bool bVisibile, string login, string codDitta, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string campiOrdinamento, string TipoFiltroAndOR, bool bAggFiltroRevisione)
        {
            // Will hold the main statement: SELECT DISTINCT IdCampo, then FROM, the join fragments
            // and the WHERE clause.
            string idQuery = null;
            string idDistict = null;
            string idFrom = null;
            string sWhereVisibilitaRicercaLink = null;
            // First holds the company filter reworded as an AND clause; the multifile helper's out
            // parameter then overwrites it.
            string sWhereUltimDocSareTable = null; //07/09/2019 query interna x ordinamento su tabella sare
            string sWhere = null;
            // A non-empty multifile fragment makes the final query a UNION of two SELECTs.
            string idSare2File = null;
            string idTabSare2File = null;
            string idTabSare2TestDoc = null;
            string sqlSare2TestDoc = null;
            string sqlOrderByE2TD = null;


            List<int> lstIdSharePoint = new List<int>();
            // Any failure in the block is caught below, and the method then returns null.
            try
            {
                // A missing category makes the lines below throw, which the catch turns into a
                // null result.
                TestataProspettiva categoria = TestataProspettiva.GetByPk(idCategoria);
                StrutturaProspettive_Collection lstStruttura = StrutturaProspettive.GetByCodice(idCategoria);

                // DISTINCT returns each IdCampo once, however many rows the appended join
                // fragments yield for it.
                idDistict = "SELECT DISTINCT [" + ClsStrutture.Prefisso.P_.ToString() + categoria.Descrizione + "].IdCampo";
                idFrom = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + categoria.Descrizione + "]";

                // Without caller filters, sWhere stays null and only the company filter is
                // applied.
                if (lstFiltri != null && lstFiltri.Count > 0)
                {
                    //Prepara sWhere, CON NOME FILTRI CONTESTUALIZZATI ALLA CATEGORIA.
                    sWhere = CostruisciFiltri(lstFiltri, TipoFiltroAndOR);
                }

                List<StrutturaProspettive> lstStrutturaTotali = new List<StrutturaProspettive>();

                if (!bVisibile)
                {
                    //ESTENSIONE PERMESSI: INCLUDE SIA L'UTENTE CHE IL GRUPPO DI CUI FA PARTE
                    sWhereVisibilitaRicercaLink = EstraiWhereVisibilitaEstesa(login, idCategoria, "", false, ClsStrutture.enumPermessi.nessuno);
                }

                List<ClsFiltroGenerico> lstFiltro2 = new List<ClsFiltroGenerico>();
                // The category must have a CodiceDitta field; if it has none, Find returns null,
                // the next line throws and the method returns null.
                StrutturaProspettive filtroDitta = lstStruttura.Find(x => x.Nome.Equals("CodiceDitta"));

                // The company filter uses type letter "A" and operator "=" with codDitta as its
                // value.
                ClsFiltroGenerico filDitta = new ClsFiltroGenerico();
                filDitta.NomeFiltro = filtroDitta.Nome;
                filDitta.Tipo = Tipo.GetTipoGenericByLettera("A");
                filDitta.Operatore = "=";
                filDitta.Valore = codDitta;

                lstFiltro2.Add(filDitta);



                if (!string.IsNullOrEmpty(sWhere))
                {
                    // The company filter is built with the table name as qualifier; its leading
                    // WHERE becomes AND so it can follow the caller's filters.
                    sWhereUltimDocSareTable = CostruisciFiltri(lstFiltro2, " AND ", true, "[" + ClsStrutture.Prefisso.P_.ToString() + categoria.Descrizione + "]").Replace("WHERE", "AND");
                    // If the filters produced a bare "WHERE", " 1=1 " fills it, so "WHERE" becomes
                    // "WHERE ( 1=1 )" rather than empty parentheses.
                    if (sWhere.Trim().ToLower() == "WHERE".ToLower())
                    {
                        sWhere = sWhere + " 1=1 ";
                    }
                    // The parentheses keep OR-joined caller filters apart from the company AND
                    // appended after them.
                    sWhere = sWhere.Replace("WHERE", "WHERE (") + ")";//PARENTESI
                    sWhere = sWhere + " " + sWhereUltimDocSareTable;
                }
                else
                {
                    // With no caller filters, the company filter alone forms the WHERE clause.
                    sWhere = CostruisciFiltri(lstFiltro2, " AND ", true, "[" + ClsStrutture.Prefisso.P_.ToString() + categoria.Descrizione + "]");
                }



                //29/07/2019 Estrae la query con i CAMPI PERSONALIZZATI
                sqlSare2TestDoc = GetSqlInnerCustom(categoria.Descrizione, lstFiltri, idCategoria);


                //richiama per le schede multifile
                idSare2File = GetsqlInnerTabMultifile(ClsStrutture.Prefisso.P_.ToString(), categoria.Descrizione, lstFiltri, idCategoria, out idTabSare2TestDoc, out sqlOrderByE2TD, out sWhereUltimDocSareTable);


                // The main statement includes the multifile join.
                idQuery = idDistict + idFrom + sqlSare2TestDoc + idSare2File + sWhere;

                // The same statement without the multifile join; it becomes the second half of the
                // UNION.
                string idQueryOldVersion = idDistict + idFrom + sqlSare2TestDoc + sWhere;




                // The multifile helper's filter is added only to the statement without the
                // multifile join.
                if (!string.IsNullOrEmpty(sWhereUltimDocSareTable))//7/09/2019
                {
                    //SE PRESENTE AND NELLA CLAUSOLA WHERE
                    if (!string.IsNullOrEmpty(sWhere))
                    {
                        // AND when a WHERE clause already exists, otherwise a new WHERE clause is
                        // started.
                        idQueryOldVersion += " AND ";
                    }
                    //ALTRIMENTI CREO LA WHERE ADDIZIONANDO IL FILTRO
                    else
                    {
                        idQueryOldVersion += " WHERE ";
                    }
                    idQueryOldVersion += sWhereUltimDocSareTable;
                }


                // The visibility clause is added to both statements, so neither half of a UNION
                // bypasses it.
                if (!string.IsNullOrEmpty(sWhereVisibilitaRicercaLink))
                {
                    //SE PRESENTE AND IL R SELECT QUERY
                    if (!string.IsNullOrEmpty(sWhere))
                    {
                        idQuery += " AND ";
                        idQueryOldVersion += " AND ";
                    }
                    //ALTRIMENTI LO AGGIUNGE CREANDO AND
                    else
                    {
                        idQuery += " WHERE ";
                        idQueryOldVersion += " WHERE ";
                    }
                    // The fragment is wrapped in parentheses so its internal ORs cannot widen the
                    // conditions before it.
                    idQuery = idQuery + "(" + sWhereVisibilitaRicercaLink + ")";
                    idQueryOldVersion = idQueryOldVersion + "(" + sWhereVisibilitaRicercaLink + ")";
                }

                if (!string.IsNullOrEmpty(idSare2File))
                //AND ESISTONO FILTRI PER UNA SCHEDA MULTIFILE
                {
                    // A UNION also removes duplicate ids between the two halves; no ORDER BY is
                    // added in this case.
                    idQuery = idQuery + " union " + idQueryOldVersion;
                }
                //03/07/2019
                else if (campiOrdinamento != string.Empty)
                {
                    //ESEGUE L'ORDER BY DI DEFAULT 
                    idQuery = idQuery + " Order by  " + campiOrdinamento;
                }

                // Column 0 of each row, IdCampo, is converted to int in result order.
                lstIdSharePoint = (from x in TnetSql.ExecuteReader(idQuery).AsEnumerable() select Convert.ToInt32(x[0])).ToList();

            }
            catch
            {
                // On failure the method returns null rather than an empty list, so callers can
                // tell an error apart from no matches.
                if (lstIdSharePoint != null)
                {
                    lstIdSharePoint.Clear();
                    lstIdSharePoint = null;
                }
            }
            return lstIdSharePoint;
        }//GetListaIdDoc






        /// <summary>
        /// Ottiene la query di filtraggio: entra nel dettaglio dei permessi gruppo utente, utenti, assegnazioni su singolo documento
        /// </summary>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="CodiceDitta"></param>
        /// <param name="bFiltraPermessi"></param>
        /// <param name="sPermesso"></param>
        /// <returns></returns>
        public static string EstraiWhereVisibilitaEstesa(string login, int idCategoria, string CodiceDitta, bool bFiltraPermessi = false, ClsStrutture.enumPermessi sPermesso = ClsStrutture.enumPermessi.Nessuno)
        {
            //estare le visibilità in base all'utente
            string sWhereUtenteByGruppo = EstraiWhereVisibilitaUtenteByGruppo(login, idCategoria, bFiltraPermessi, sPermesso);
            // The three sources are built independently, and access through any one of them is
            // enough.
            string sWhereUtenteByUtente = EstraiWhereVisibilitaUtenteByUtente(login, idCategoria, bFiltraPermessi, sPermesso);
            // Only the assignment source uses CodiceDitta; the other two filter by login and
            // category alone.
            string sWhereUtenteByAssegnazione = EstraiWhereVisibilitaUtenteByAssegnazione(login, idCategoria, CodiceDitta, bFiltraPermessi, sPermesso);

            string sWhereVisibilitaRicercaLink = "";
            if (!string.IsNullOrEmpty(sWhereUtenteByGruppo))
            {
                // Each non-empty part is wrapped in parentheses and joined to the others with OR.
                sWhereVisibilitaRicercaLink = " ( " + sWhereUtenteByGruppo + " ) ";
            }
            if (!string.IsNullOrEmpty(sWhereUtenteByUtente))
            {
                if (!string.IsNullOrEmpty(sWhereVisibilitaRicercaLink))
                {
                    sWhereVisibilitaRicercaLink = sWhereVisibilitaRicercaLink + " OR ";
                }
                sWhereVisibilitaRicercaLink = sWhereVisibilitaRicercaLink + " ( " + sWhereUtenteByUtente + " ) ";
            }

            if (!string.IsNullOrEmpty(sWhereUtenteByAssegnazione))
            {
                if (!string.IsNullOrEmpty(sWhereVisibilitaRicercaLink))
                {
                    sWhereVisibilitaRicercaLink = sWhereVisibilitaRicercaLink + " OR ";
                }
                sWhereVisibilitaRicercaLink = sWhereVisibilitaRicercaLink + " ( " + sWhereUtenteByAssegnazione + " ) ";
            }

            // With no rule at all, the always-false "( 1 = 2 )" is returned, so an ANDed filter
            // yields no documents instead of every document.
            if (string.IsNullOrEmpty(sWhereVisibilitaRicercaLink))
            {
                sWhereVisibilitaRicercaLink = "( 1 = 2 )";
            }
            else
            {
                // For example, a group part G and an assignment part A give "( ( G )  OR  ( A )
                // )".
                sWhereVisibilitaRicercaLink = "(" + sWhereVisibilitaRicercaLink + ")";
            }
            //risultato tra parentesi tonde
            return sWhereVisibilitaRicercaLink;
        }


        private static string EstraiWhereVisibilitaUtenteByAssegnazione(string login, int idCategoria, string CodiceDitta, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso)
        {
            try
            {
                string sWhere = "";
                bool bUsaFiltroRevisione = false;
                // The revision filter applies only when bFiltraPermessi asks for modify or copy
                // rights.
                if (bFiltraPermessi)
                {
                    if (sPermesso == ClsStrutture.enumPermessi.modifica || sPermesso == ClsStrutture.enumPermessi.copia)
                    {
                        bUsaFiltroRevisione = true;
                    }
                }

                //elenco dei soli documenti assegnati
                List<int> keys = DocumentiVisione.GetElencoDocAssegnatiByCategoria(login, CodiceDitta, idCategoria, bUsaFiltroRevisione);
                // With no assigned documents the fragment stays empty and this source adds
                // nothing.
                if (keys != null && keys.Count > 0)
                {
                    //where                
                    sWhere = " Idcampo in (" + string.Join(",", keys.Select(x => x.ToString()).ToArray()) + ")";
                }

                return sWhere;
            }
            catch (Exception)
            {
                // Any failure yields an empty fragment, so assignments then grant nothing.
                return "";
            }
        }//EstraiWhereVisibilitaUtenteByAssegnazione()



        /// <summary>
        /// Ogn Gruppo di Visibilità appartenente all'utente
        /// </summary>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="bFiltraPermessi"></param>
        /// <param name="sPermesso"></param>
        /// <returns></returns>
        private static string EstraiWhereVisibilitaUtenteByGruppo(string login, int idCategoria, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso)
        {

            try
            {
                string sWhere = "";
                string sLoginSql = login == null ? null : login.Replace("'", "''");
                // Reads the visibility rules of every group the login belongs to, joined to the
                // category's field structure for each field's name and type letter; idCategoria is
                // an int, so it is concatenated directly.
                string sSql =  
               " SELECT      [UTENTEVISIBILITA].[CodGruppo], [VALOREATTRIBUTO] ,[Operatore]  " +
               "    ,[VALOREATTRIBUTO2]    ,[Ordinamento]  ,strutturaprospettive.nome as nomeF, strutturaprospettive.tipo as TipoF FROM [UTENTEVISIBILITA] " +
               "  inner join Gruppi_AssociazioneUtenti on Gruppi_AssociazioneUtenti.CodGruppo=[UTENTEVISIBILITA].CodGruppo " +
               " inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda " +
               " and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo  where codCategoria=" + idCategoria.ToString() + " and " +
               " Gruppi_AssociazioneUtenti.utente='" + sLoginSql + "'";

                if (!bFiltraPermessi)
                {
                    // Without bFiltraPermessi, a rule counts when it grants read, write or copy.
                    sSql += " and " +
                    " ([LETTURA]='S' or " +
                    " [SCRITTURA]='S' or [COPIAFILE]='S' )";
                }
                else
                {
                    // Each requested permission adds its own flag test; varianti checks read, and
                    // any other value adds no flag test.
                    if (sPermesso == ClsStrutture.enumPermessi.lettura)
                    {
                        sSql += " and " +
                        " ([LETTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.modifica)
                    {
                        sSql += " and  ([SCRITTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.copia)
                    {
                        sSql += " and  ([COPIAFILE]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.varianti)
                    {
                        sSql += " and  ([LETTURA]='S') ";
                    }
                }

                // This order is required: the loop below treats consecutive rows with the same
                // group and Ordinamento as one AND block.
                sSql += " order by [UTENTEVISIBILITA].CodGruppo,[UTENTEVISIBILITA].Ordinamento";

                //tabella totale. il totale è quello presente
                DataTable dt = TnetSql.ExecuteReader(sSql);
                if (dt != null && dt.Rows.Count > 0)
                {
                    // sGruppo and iOrdinamento hold the key of the block being built; the starting
                    // -1 makes the first row open a new block.
                    string sGruppo = "";
                    int? iOrdinamento = -1;
                    //filtro unitario
                    string sWhereFiltro = "";

                    foreach (DataRow dr in dt.Rows)
                    {
                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.CodCategoria = idCategoria;
                        filtro.NomeFiltro = dr["nomeF"].ToString();
                        filtro.Operatore = dr["Operatore"].ToString();
                        // Values have their quotes doubled before PreparaFiltro turns them into
                        // SQL operands.
                        filtro.Valore = dr["VALOREATTRIBUTO"].ToString().Replace("'", "''");
                        // A database NULL comes back as DBNull, whose ToString is empty, so
                        // Valore2 is empty and the single-value branch is taken.
                        if (dr["VALOREATTRIBUTO2"] != null)
                        {
                            filtro.Valore2 = dr["VALOREATTRIBUTO2"].ToString().Replace("'", "''");
                        }

                        // The field's type letter tells PreparaFiltro how to format the operands,
                        // for example dates.
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(dr["TipoF"].ToString());

                        //IN FASE DI DATA ENTRY 'SELECT' e 'VALORE' USERANNO QUESTO METODO
                        //all'interno del metodo viene letto il tipo e vengono fatti gli opportuni adattamenti es data 1-2-2019-->12/2/2019
                        string NomeCampoSelectWhereSx;
                        string ValoreSin;
                        string ValoreDes;
                        string Operatore;
                        // PreparaFiltro returns the column expression, the left and right
                        // operands, and the SQL operator used below.
                        PreparaFiltro(filtro, out NomeCampoSelectWhereSx, out ValoreSin, out ValoreDes, out Operatore);



                        int iValoreOrdinamento = -1;
                        if (dr["Ordinamento"] != null)
                        {
                            // A value that cannot be parsed, including NULL, makes TryParse set 0,
                            // so such rules share block 0.
                            int.TryParse(dr["Ordinamento"].ToString(), out iValoreOrdinamento);
                        }

                        //se i due gruppi sono diversi 
                        //e il valore ordinamento di confronto differente
                        if (dr["CodGruppo"].ToString() != sGruppo || iValoreOrdinamento != iOrdinamento)
                        {

                            // When the key changes, the finished block is closed in parentheses
                            // and ORed onto sWhere; rows (G1,1,a), (G1,1,b), (G1,2,c) give " ( a
                            // AND b) OR ( c)".
                            if (!string.IsNullOrEmpty(sWhereFiltro))
                            {
                                if (!string.IsNullOrEmpty(sWhere))
                                {
                                    sWhere += " OR";
                                }
                                sWhere = sWhere + " ( " + sWhereFiltro + ")";
                                sWhereFiltro = "";
                            }
                            //azzera tutto se ho iniziato un nuovo gruppo o il valore di ordinamento è differente
                            sGruppo = dr["CodGruppo"].ToString();
                            // The new key is stored after the previous block has been flushed.
                            iOrdinamento = iValoreOrdinamento;
                        }

                        // 'esce' e allora mette con 'AND'
                        if (!string.IsNullOrEmpty(sWhereFiltro))
                            sWhereFiltro += " AND ";

                        // The range branches run only when Valore2 holds something other than %
                        // wildcards.
                        if (filtro.Valore2 != null && !filtro.Valore2.Equals(string.Empty) && !filtro.Valore2.Replace("%", "").Equals(string.Empty))
                        {

                            if (Operatore.Contains("BETWEEN"))
                            {
                                // Produces "(col BETWEEN x AND y) ".
                                sWhereFiltro = sWhereFiltro + "(" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin + " AND " + ValoreDes + ") ";
                            }
                            else if (filtro.Operatore.ToUpper().Contains("DA"))
                            {
                                //inserire primo valore se non vuoto
                                if (!string.IsNullOrEmpty(ValoreSin))
                                    sWhereFiltro = sWhereFiltro + " (" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin;
                                //inseririe secondo valore se non vuoto
                                if (!string.IsNullOrEmpty(ValoreDes))
                                {
                                    //AGGIUNGE AND
                                    if (!string.IsNullOrEmpty(ValoreSin))
                                    {
                                        // For the "DA" range, both bounds give "(col op x AND
                                        // col<=y )"; only the upper bound gives "( col<=y )"; with
                                        // neither bound nothing is appended.
                                        sWhereFiltro += " AND ";
                                    }
                                    //AGGIUNGE (
                                    else
                                    {
                                        sWhereFiltro += " ( ";
                                    }
                                    //AGGIUNGE x<=y
                                    sWhereFiltro = sWhereFiltro + NomeCampoSelectWhereSx + "<=" + ValoreDes + " ";
                                }
                                //se uno o più sono stati inseriti, metto la parentesi chiusa
                                if (!string.IsNullOrEmpty(ValoreSin) || !string.IsNullOrEmpty(ValoreDes))
                                {
                                    // The closing parenthesis is added only if one of the branches
                                    // above opened one.
                                    sWhereFiltro += " )";
                                }
                            }
                            else
                            {
                                // Any other two-value operator compares the column with both
                                // values using the same operator.
                                sWhereFiltro = sWhereFiltro + " (" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin + " AND " + NomeCampoSelectWhereSx + Operatore + ValoreDes + ") ";
                            }
                        }
                        else
                        {
                            // A single value gives "col op value".
                            sWhereFiltro = sWhereFiltro + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin;
                        }







                    }

                    // The last block is flushed after the loop, because only a change of key
                    // flushes inside it.
                    if (!string.IsNullOrEmpty(sWhereFiltro))
                    {
                        if (!string.IsNullOrEmpty(sWhere))
                        {
                            sWhere += " OR";
                        }
                        sWhere = sWhere + " ( " + sWhereFiltro + ")";
                        sWhereFiltro = "";
                    }


                }

                // Blocks are joined with OR, so a document visible through any one group block
                // passes.
                return sWhere;
            }
            catch (Exception)
            {
                // A failure yields an empty fragment, so group rules then grant nothing.
                return "";
            }
        }//EstraiWhereVisibilitaUtenteByGruppo()




        /// <summary>
        /// Estrazione per utente
        /// </summary>
        /// <param name="login"></param>
        /// <param name="idCategoria"></param>
        /// <param name="bFiltraPermessi"></param>
        /// <param name="sPermesso"></param>
        /// <returns></returns>
        private static string EstraiWhereVisibilitaUtenteByUtente(string login, int idCategoria, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso)
        {
            try
            {
                string sWhere = "";
                string sLoginSql = login == null ? null : login.Replace("'", "''");
                // Selects rules written for the login or for '*'. A wildcard-user rule whose value
                // is '*' gets the login itself as its value, so that rule compares its field with
                // the current login.
                string sSql =
            "  SELECT" +
            "      [UTENTEVISIBILITA].[CodGruppo]," +
            "    CASE " +
            "  WHEN Codutente = '*' and[VALOREATTRIBUTO] = '*' " +
            "  THEN '" + sLoginSql + "' ELSE[VALOREATTRIBUTO] " +
            " END AS[VALOREATTRIBUTO] "
            + " , [Operatore]  ," +
            "                    [VALOREATTRIBUTO2]    ,[Ordinamento] " +
            " ,strutturaprospettive.nome as nomeF, strutturaprospettive.tipo as TipoF FROM [UTENTEVISIBILITA] " +
            " inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda " +
            "and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo  where codCategoria=" + idCategoria.ToString() +
            " and ( UTENTEVISIBILITA.Codutente='" + sLoginSql + "' or UTENTEVISIBILITA.Codutente= '*')";

                // The permission flags work the same way as in the group helper.
                if (!bFiltraPermessi)
                {
                    sSql += " and " +
                    " ([LETTURA]='S' or " +
                    " [SCRITTURA]='S' or [COPIAFILE]='S' )";
                }
                else
                {
                    if (sPermesso == ClsStrutture.enumPermessi.lettura)
                    {
                        sSql += " and " +
                        " ([LETTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.modifica)
                    {
                        sSql += " and  ([SCRITTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.copia)
                    {
                        sSql += " and  ([COPIAFILE]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.varianti)
                    {
                        sSql += " and  ([LETTURA]='S') ";
                    }
                }

                // Rules are ordered only by Ordinamento, because here a block is defined by
                // Ordinamento alone, without a group.
                sSql += " order by [UTENTEVISIBILITA].Ordinamento";

                DataTable dt = TnetSql.ExecuteReader(sSql);
                if (dt != null && dt.Rows.Count > 0)
                {
                    // Starts at -1 so the first row always opens a new block.
                    int? iOrdinamento = -1;
                    //stringa filtri
                    string sWhereFiltro = "";
                    foreach (DataRow dr in dt.Rows)
                    {
                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.CodCategoria = idCategoria;
                        filtro.NomeFiltro = dr["nomeF"].ToString();
                        filtro.Operatore = dr["Operatore"].ToString();
                        // Values are quote-doubled before formatting, as in the group helper.
                        filtro.Valore = dr["VALOREATTRIBUTO"].ToString().Replace("'", "''");
                        if (dr["VALOREATTRIBUTO2"] != null)
                        {
                            filtro.Valore2 = dr["VALOREATTRIBUTO2"].ToString().Replace("'", "''");
                        }
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(dr["TipoF"].ToString());

                        //IN FASE DI DATA ENTRY 'SELECT' e 'VALORE' USERANNO QUESTO METODO
                        //all'interno del metodo viene letto il tipo e vengono fatti gli opportuni adattamenti es data 1-2-2019-->12/2/2019
                        string NomeCampoSelectWhereSx;
                        string ValoreSin;
                        string ValoreDes;
                        string Operatore;
                        // PreparaFiltro supplies the same four pieces as in the group helper.
                        PreparaFiltro(filtro, out NomeCampoSelectWhereSx, out ValoreSin, out ValoreDes, out Operatore);

                        int iValoreOrdinamento = -1;
                        if (dr["Ordinamento"] != null)
                        {
                            // A NULL or non-numeric Ordinamento parses to 0.
                            int.TryParse(dr["Ordinamento"].ToString(), out iValoreOrdinamento);
                        }

                        //nuovo ordinamento
                        if (iValoreOrdinamento != iOrdinamento)
                        {
                            // Rows sharing an Ordinamento are ANDed together, and a new
                            // Ordinamento ORs the finished block onto sWhere.
                            if (!string.IsNullOrEmpty(sWhereFiltro))
                            {
                                if (!string.IsNullOrEmpty(sWhere))
                                {
                                    sWhere += " OR";
                                }
                                sWhere = sWhere + " ( " + sWhereFiltro + ")";
                                sWhereFiltro = "";
                            }
                            iOrdinamento = iValoreOrdinamento;
                        }


                        if (!string.IsNullOrEmpty(sWhereFiltro))
                        {
                            // Conditions inside one block are joined with AND.
                            sWhereFiltro += " AND ";
                        }
                        if (filtro.Valore2 != null && !filtro.Valore2.Equals(string.Empty) && !filtro.Valore2.Replace("%", "").Equals(string.Empty))
                        {
                            if (Operatore.Contains("BETWEEN"))
                            {
                                // The range branches mirror the group helper: BETWEEN, then a "DA"
                                // range, then a generic two-value test.
                                sWhereFiltro = sWhereFiltro + "(" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin + " AND " + ValoreDes + ") ";
                            }else if (filtro.Operatore.ToUpper().Contains("DA"))
                            {
                                
                                if (!string.IsNullOrEmpty(ValoreSin))
                                {
                                    //AGGIUNGE CONTENUTO
                                    sWhereFiltro = sWhereFiltro + " (" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin;
                                }

                                if (!string.IsNullOrEmpty(ValoreDes))
                                {
                                    //AGGIUNGE IL VALORE AND NEL CASO SIAMO NELLA SECONDA SCRITTURA
                                    if (!string.IsNullOrEmpty(ValoreSin))
                                    {
                                        sWhereFiltro += " AND ";
                                    }
                                    //AGGIUNGE IL VALORE (
                                    else
                                    {
                                        sWhereFiltro += " ( ";
                                    }
                                    //AGGIUNGE IL VALORE X<=Y 
                                    sWhereFiltro = sWhereFiltro + NomeCampoSelectWhereSx + "<=" + ValoreDes + " ";
                                }
                                if (!string.IsNullOrEmpty(ValoreSin) || !string.IsNullOrEmpty(ValoreDes))
                                {
                                    // The closing parenthesis is added only if one of the bounds
                                    // opened one.
                                    sWhereFiltro += " )";
                                }
                            }
                            else
                            {
                                sWhereFiltro = sWhereFiltro + " (" + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin + " AND " + NomeCampoSelectWhereSx + Operatore + ValoreDes + ") ";
                            }
                        }
                        else
                        {
                            // A single value gives "col op value".
                            sWhereFiltro = sWhereFiltro + NomeCampoSelectWhereSx + " " + Operatore + " " + ValoreSin;
                        }
                    }

                    //wherefiltro non vuoto
                    if (!string.IsNullOrEmpty(sWhereFiltro))
                    {
                        //le altre condizioni sono separate con or
                        if (!string.IsNullOrEmpty(sWhere))
                        {
                            sWhere += " OR";
                        }
                        // The trailing block is flushed here.
                        sWhere = sWhere + " ( " + sWhereFiltro + ")";
                        sWhereFiltro = "";
                    }
                }
                return sWhere;
            }
            catch (Exception)
            {
                // A failure yields an empty fragment, so per-user rules then grant nothing.
                return "";
            }
        }//EstraiWhereVisibilitaUtenteByUtente()





        /// <summary>
        /// Returns the descriptions, not the names, of fields on which the login has a write rule,
        /// either directly or through its groups.
        /// </summary>
        public static List<string> GetCampiControllatiPermessiEstesi(string login, int idCategoria)
        {
            //lista di stringhe dei campi
            List<string> lstRetCampi = new List<string>();
            string sLoginSql = login == null ? null : login.Replace("'", "''");

            //campiAbilitati utente
            DataTable dtRetUsr = TnetSql.ExecuteReader
            (" SELECT      strutturaprospettive.Descrizione  as campo FROM [UTENTEVISIBILITA] " +
            " inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda " +
            "and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo  where codCategoria=" + idCategoria.ToString() +
            " and UTENTEVISIBILITA.Codutente='" + sLoginSql + "'"
            + " and  ([SCRITTURA]='S') " + "  group by strutturaprospettive.Descrizione");

            //DATATABLE NON NULLO
            if (dtRetUsr != null)
            {
                //per ogni riga del DataTable preleva i permessi utente
                foreach (DataRow row in dtRetUsr.Rows)
                {
                    // GROUP BY in the query returns each description once per source.
                    string campo = row["campo"].ToString();
                    lstRetCampi.Add(campo);
                }
            }
            //CAMPI ABILITATI DEL GRUPPO DI CUI L'UTENTE FA PARTE
            DataTable dtRetGruppo = TnetSql.ExecuteReader
            (" SELECT      strutturaprospettive.Descrizione  as campo" +
" FROM [UTENTEVISIBILITA] " +
"  inner join Gruppi_AssociazioneUtenti on Gruppi_AssociazioneUtenti.CodGruppo=[UTENTEVISIBILITA].CodGruppo " +
"  inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda " +
" and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo  where codCategoria=" + idCategoria.ToString() +
" and Gruppi_AssociazioneUtenti.utente='" + sLoginSql + "'"
            + " and  ([SCRITTURA]='S') " + "  group by strutturaprospettive.Descrizione");

            //Per ogni riga del DataTable aggiunge i campi del gruppo
            if (dtRetGruppo != null)
            {
                foreach (DataRow row in dtRetGruppo.Rows)
                {
                    string campo = row["campo"].ToString();
                    // Descriptions already taken from the user's own rules are skipped, so user
                    // fields come first, followed by fields found only through groups.
                    if (!lstRetCampi.Contains(campo))//evitare il ripetersi del campo
                    {
                        lstRetCampi.Add(campo);
                    }
                }
            }
            // The list is empty when no write rule exists or when both queries return null.
            return lstRetCampi;
        }//GetCampiControllatiPermessiEstesi()


        /// <summary>
        /// Verifica che i valori da inserire rientrino nei permessi di modifica dell'utente
        /// </summary>
        /// <param name="lstValori"></param>
        /// <returns></returns>
        public static bool ChekPermessiInsert(string login, int iCodiceCategoria, List<ClsValoriCorpoCategoria> lstValori)
        {
            // Collects one parameter per candidate value; they are all bound to the single query
            // built below.
            SqlCommand sqlComm = new SqlCommand();
            //valore di return
            bool bRet = false;
            // An unknown category returns false without any query.
            TestataProspettiva documentLibrary = TestataProspettiva.GetByPk(iCodiceCategoria);
            if (documentLibrary != null)
            {
                string sqlStringTableValue = string.Empty;//strutturata per INSERT statement
                string sqlValues = string.Empty;

                // Tracks whether a comma is needed before the next "[field]=@param" pair.
                bool firstValueAppended = true;
                foreach (ClsValoriCorpoCategoria categoryBodyValue in lstValori)
                {
                    string valoreCorpoCampo;
                    SqlParameter pId1;
                    // A null value is bound as an empty string, so the field still appears in the
                    // test row.
                    if (categoryBodyValue.Valore == null)
                    {
                        //nome del parametro ricavato dal nome del campo
                        valoreCorpoCampo = "@" + GetFormatParameterName(categoryBodyValue.RecordStutturaProspettive.Nome);
                        //crea un SqlParameter con valore vuoto

                        pId1 = new SqlParameter(valoreCorpoCampo, "");
                       

                    }
                    else
                    {
                        // The parameter name comes from the field name, and its SQL type comes
                        // from the field's type letter.
                        valoreCorpoCampo = "@" + GetFormatParameterName(categoryBodyValue.RecordStutturaProspettive.Nome);
                        //crea un SqlParameter tipizzato in base al tipo del campo
                        pId1 = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(categoryBodyValue.RecordStutturaProspettive.Tipo.ToUpper()), valoreCorpoCampo, categoryBodyValue.Valore);
                        
                    }

                    sqlComm.Parameters.Add(pId1);
                    if (!firstValueAppended)
                    {
                        sqlStringTableValue += ",";
                    }
                    else
                    {
                        firstValueAppended = false;
                    }
                    //coppie chiave valore di tutti i campi
                    sqlStringTableValue += "[" + categoryBodyValue.RecordStutturaProspettive.Nome + "]=" + valoreCorpoCampo;
                }
                // The list of pairs becomes the select list of a single-row derived table.
                sqlStringTableValue = sqlStringTableValue.Trim();

                // Builds for example "select * from ( select [A]=@A,[B]=@B ) der where (...)". The
                // candidate row is tested against the modify-rights clause, so it survives only if
                // a write rule or an assignment lets it through; with no rules, "( 1 = 2 )"
                // rejects it.
                sqlComm.CommandText = "select * from ( select " + sqlStringTableValue + " ) der where " + EstraiWhereVisibilitaEstesa(login, iCodiceCategoria, "", true, ClsStrutture.enumPermessi.modifica);

                var dt = TnetSql.ExecuteReader(sqlComm);
                // A surviving row means the values fall within the user's modify permissions.
                if (dt != null && dt.Rows.Count>0)
                {
                    return true;
                }

            }
            // Reached when the category is missing or the filtered query returns no row.
            return bRet;
        }//ChekPermessiInsert()


        /// <summary>
        /// Restituisce una lista ordinata di ID documento
        /// </summary>
        /// <param name="lstIdDocNotSort">lista non ordinata</param>
        /// <param name="idCategoria"></param>
        /// <param name="idNumCapOrdinamento"></param>
        /// <returns></returns>
        public static List<int> GetListSort(List<int> lstIdDocNotSort, int idCategoria, int idNumCapOrdinamento)
        {
            List<int> lstIdDocSort = new List<int>();

            // The category is read outside the try blocks, so a missing category throws to the
            // caller.
            TestataProspettiva categoria = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection lstStruttura = StrutturaProspettive.GetByCodice(idCategoria);
            //Nome del campo scelto dall'utente per l'ordinamento dei record
            string sNomeCampoOrdinamento = string.Empty;

            //recupero il nome della colonna per la relativa query di ordinamento successiva
            try
            {
                // If no field has that number, Find returns null and reading Nome throws; the
                // empty catch then leaves the name empty and no ORDER BY is added.
                sNomeCampoOrdinamento = lstStruttura.Find(x => x.NumCampo.Value == idNumCapOrdinamento).Nome;
            }
            catch (Exception)
            {
            }
            string sSql = string.Empty;
            string idQuery = "SELECT IdCampo";
            string idFrom = "  FROM [" + ClsStrutture.Prefisso.P_.ToString() + categoria.Descrizione + "]";
            // For example, ids 4, 9 and 2 give " WHERE IdCampo in (4,9,2 )".
            string[] lstStrintIdDoc = lstIdDocNotSort.Select(i => i.ToString()).ToArray();
            string sValori = string.Join(",", lstStrintIdDoc);
            string sWhere = " WHERE IdCampo in (" + sValori + " )";
            try
            {
                // An empty input list produces "in ( )", which fails and falls back to the catch
                // below.
                sSql = idQuery + idFrom + sWhere;
                //ordina la query solo se il nome della colonna è diverso da null
                if (sNomeCampoOrdinamento != string.Empty)
                {
                    //aggiunge alla query l'ordinamento
                    sSql += " Order by  [" + sNomeCampoOrdinamento + "]";
                }

                //recupera la lista ordinata dei record
                lstIdDocSort = (from x in TnetSql.ExecuteReader(sSql).AsEnumerable() select Convert.ToInt32(x[0])).ToList();

            }
            catch
            {
                // On any failure the unsorted input list is returned unchanged.
                return lstIdDocNotSort;
            }
            return lstIdDocSort;
        }//GetListSort()




        public static DataTable GetCategoria(bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string campiOrdinamento,
     string campiVisibili, string filtroAndOr,
     bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            // This overload never forces every record; it passes false as bRetAllRecord.
            return GetCategoria(false, bIsPaginato, iCodice, lstFiltro, campiOrdinamento, campiVisibili, filtroAndOr, bVisibilitaEstesa, login, idCategoria, out errore);
        }

        public static DataTable GetCategoria(bool bRetAllRecord, bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            errore = string.Empty;

            // The default grid limit comes from Parametri.GetTopGriglia.
            int iValTopGriglia = Convert.ToInt32(Parametri.GetTopGriglia());
            try
            {
                if (bIsPaginato)
                {
                    //gestione del top della griglia
                    Parametri param = Parametri.GetByPk(0);
                    // Paginated grids use TopGriglia from the parameter record with key 0; a null
                    // value becomes 0.
                    iValTopGriglia = (!param.TopGriglia.HasValue ? 0 : param.TopGriglia.Value);

                }
                //09/07/2019
                if (bRetAllRecord)
                {
                    // bRetAllRecord overrides both values above and passes 0 to GetValori.
                    iValTopGriglia = 0;
                }

                TestataProspettiva categoria = TestataProspettiva.GetByPk(iCodice);

                // An unknown category returns this empty table rather than null.
                DataTable dtRetFinale = new DataTable();
                //se non è null
                if (categoria != null)
                {
                    List<StrutturaProspettive> lstStrutturaTotali = StrutturaProspettive.GetByCodice(iCodice);
                    // GetValori fills dtRetFinale through its out parameter from the P_ category
                    // table, with the filters, sort columns, visible columns and
                    // extended-visibility settings.
                    if (errore.Equals(string.Empty))
                    {
                        //elenco dei prospetti
                        GetValori(iValTopGriglia, ClsStrutture.Prefisso.P_.ToString(), categoria.Descrizione, lstFiltro, filtroAndOr, lstStrutturaTotali, campiOrdinamento, campiVisibili, bVisibilitaEstesa, login, idCategoria, out dtRetFinale);
                    }
                    else
                    {
                        dtRetFinale = null;
                    }
                }

                return dtRetFinale;

            }
            catch (Exception ex)
            {
                // An exception returns null with its text in errore, so null signals an error
                // while an empty table signals an unknown category.
                errore = ex.ToString();
                return null;
            }
        }//GetCategoria
    }//EntityDinamica
}
