/*
 * Builds and runs SQL SELECT statements against tables whose names come from metadata, as prefix
 * plus name. There are three paths: plain base-table reads, a base-table read that marks which
 * rows are associated with a category document, and category reads that join association and lot
 * tables. Each runner follows the same pattern. It builds the command text with a GetSql_* helper,
 * runs it through TnetSql.ExecuteReader, and hands back a DataTable, or null when execution
 * throws. Joins and extra column lists come from GetsqlInnerTabMultifile, GetSqlInnerCustom and
 * GetSelectTabBase, which grow shared ref/out strings. The ORDER BY helpers check requested sort
 * fields against column metadata before the text is appended.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Linq.Expressions;

namespace Lanveren.Model.DB
{
    public static partial class EntityDinamica
    {

        #region Multifile e Associazioni

        /// <summary>
        /// Picks the key column as the last primary-key column (ChiavePrimaria "S") whose name is
        /// not CodiceDitta in any letter case. If no column qualifies, the key name stays empty.
        /// The empty DataTable assigned first is replaced either by the query result or by null.
        /// </summary>
        private static void GetValoriFromTabBaseMultifileAssociazione(int iTop, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
             List<CampiTabella> lstCampiTabella, bool bTabGenerica, int idCategoria, int idDocumento, string CodiceDitta, string CampoSelectDistinct,
            Guid KeyDinanamica, string statoDocumento, bool bcount, bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI, out DataTable table)
        {
            string cmdText = string.Empty;

            table = new DataTable();


            String campoChiave = "";
            // The loop never breaks, so when several non-company key columns exist, the last one
            // in the list wins.
            foreach (CampiTabella c in lstCampiTabella)
            {
                if (c.ChiavePrimaria == "S" && c.Nome.ToLower() != "codiceditta")
                {
                    campoChiave = c.Nome;
                }
            }

            // The SQL is built outside the try block, so errors raised while building it reach the
            // caller; only execution errors are caught here.
            cmdText = GetSql_SelectWhereTabellaBaseMultifileAssociazione(iTop, strPrefisso, strNomeTabella, filtri, strFiltroAndOr, lstCampiTabella, campoChiave, bTabGenerica, idCategoria, idDocumento, CodiceDitta, CampoSelectDistinct,
           KeyDinanamica, statoDocumento, bcount, bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI);
            try
            {
                DataTable tempTable = TnetSql.ExecuteReader(cmdText);
                table = tempTable;
            }
            catch
            {
                // A failed query yields null, not an empty table.
                // GetTabellaBaseMultifileAssociazione returns this null as is and leaves its
                // errore output empty.
                table = null;
            }
        }

        /// <summary>
        /// Produces "Select … from ( SELECT &lt;columns&gt; FROM … ) TAB_T [WHERE …] [ORDER BY …]".
        /// Filters therefore apply to the derived table TAB_T, including its computed AssociatoMFBF
        /// column and the temp-table ValoreStringa.
        /// </summary>
        private static string GetSql_SelectWhereTabellaBaseMultifileAssociazione(int iTop, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
            List<CampiTabella> lstCampiTabella, string campoKey, bool bTabGenerica, int idCategoria, int idDocumento, string CodiceDitta, string CampoSelectDistinct, Guid KeyDinanamica, string statoDocumento, bool bcount, bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI)
        {
            ///Se ho impostato la count a true
            if (bcount)
            {
                // Count mode drops both TOP and DISTINCT, so the outer select becomes "Select
                // count(*)" over the whole derived table.
                iTop = 0;
                CampoSelectDistinct = "";
            }
            // Doubling "]" keeps the column name inside its bracket quoting: "a]b" becomes
            // "[a]]b]". A null name stays null and is treated as no distinct column below.
            CampoSelectDistinct = CampoSelectDistinct?.Replace("]", "]]");
            string retVal = string.Empty;


            string str_selectWhereDefault = " from ( SELECT ";
            if (string.IsNullOrEmpty(CampoSelectDistinct))
            {
                if (bcount)
                {
                    str_selectWhereDefault = " Select count(*) " + str_selectWhereDefault;
                }
                else
                {
                    str_selectWhereDefault = " Select * " + str_selectWhereDefault;
                }
            }
            else
            {
                str_selectWhereDefault = " Select distinct [" + CampoSelectDistinct + "]" + str_selectWhereDefault;
            }
            // The TOP variant is prepared every time but used only when iTop is non-zero. With a
            // distinct column it becomes "Select distinct TOP n [col]".
            string str_selectWhereTop = " Select TOP " + iTop.ToString() + " * from ( SELECT  ";
            if (!string.IsNullOrEmpty(CampoSelectDistinct))
            {
                str_selectWhereTop = " Select distinct TOP  " + iTop.ToString() + " [" + CampoSelectDistinct + "] from ( SELECT  ";
            }

            // AssociatoMFBF is the text 'true' when an association row matched and 'false' when
            // the outer join left A's columns null. IdAssociazione and the temp-table
            // ValoreStringa let the caller see which association and which temp selection a row
            // carries.
            string str_Campi_Master = " CASE WHEN (A.ValoreKeyTabBase IS NULL)   THEN 'false' WHEN (A.ValoreKeyTabBase IS NOT NULL)   THEN 'true' END AS AssociatoMFBF, A.IdAssociazione , T.* ,T_Tmp_Multifile.ValoreStringa ";



            // An iTop of 0 means no row limit.
            if (iTop == 0)
            {
                retVal = str_selectWhereDefault;
            }
            else
            {
                retVal = str_selectWhereTop;
            }

            // The right outer join keeps every row of the base table T, whether or not it has an
            // association. The key is converted to nvarchar because ValoreKeyTabBase is compared
            // as text; for example, key 42 matches '42'.
            String TabBase = @" FROM MultiFile_Associazione A right outer JOIN [" + strPrefisso + strNomeTabella + "] AS T  on A.valorekeytabbase = convert(nvarchar,T.[" + campoKey + @"] ) ";

            if (!bTabGenerica)
            {
                // Company matching between base row and association applies only to
                // company-specific tables; general tables skip it.
                TabBase += "   and T.CodiceDitta = A.CodiceDittaTabBase ";
            }
            // Category, document field and company conditions sit in the ON clause rather than a
            // WHERE. They limit which associations match without dropping base rows. Single quotes
            // in the company code are doubled.
            TabBase += "and   (A.CodiceCategoria = " + idCategoria + ") AND (A.CodCampoCategoria = " + idDocumento + ") AND (A.CodiceDittaCategoria = '" + CodiceDitta?.Replace("'", "''") + "')";

            // statoDocumento picks the temp-table filter. "true" (any case, trimmed) uses an inner
            // join, keeping only rows stored in T_Tmp_Multifile under KeyDinanamica. Any other
            // non-empty value keeps only rows absent from it. Null or empty keeps all rows and
            // only exposes ValoreStringa.
            if (!string.IsNullOrEmpty(statoDocumento))
            {
                if (statoDocumento.Trim().ToLower() == "true".Trim().ToLower())
                {
                    TabBase += " inner join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + @"]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica + @"'";
                }
                else
                {
                    // This WHERE belongs to the inner SELECT, so it runs before the outer filters
                    // on TAB_T.
                    TabBase += " LEFT join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + @"]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica + @"'" +
                    "    where  T_Tmp_Multifile.ValoreStringa is  null";
                }

            }
            else
            {
                TabBase += " LEFT join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + @"]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica + @"' ";
            }
            retVal += str_Campi_Master + TabBase + " ) TAB_T";

            string str_sqlWhere = string.Empty;

            // User filters are built against the table's column metadata and applied to the outer
            // query over TAB_T.
            if (filtri != null && filtri.Count > 0)
            {
                str_sqlWhere = CostruisciFiltri(filtri, strFiltroAndOr, lstCampiTabella);
            }
            // With the always-visible flag and no state filter, rows present in the temp selection
            // are OR-ed into the filter, so they appear even when other filters exclude them. When
            // filters exist, only " OR " is appended here, so the filter text is expected to start
            // with its own WHERE.
            if (bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI && string.IsNullOrEmpty(statoDocumento))
            {
                if (string.IsNullOrEmpty(str_sqlWhere))
                {
                    str_sqlWhere = " WHERE ";
                }
                else
                {
                    str_sqlWhere += " OR ";
                }

                str_sqlWhere += " TAB_T.ValoreStringa is not null ";
            }
            retVal += " " + str_sqlWhere;
        

            // Only distinct-column queries are ordered, by that column. Count and full-row queries
            // carry no ORDER BY.
            if (!string.IsNullOrEmpty(CampoSelectDistinct))
            {
                retVal += " ORDER BY [" + CampoSelectDistinct + "]";
            }
            return retVal;
        }

        /// <summary>
        /// Public entry for the association view. It returns null with errore set to the exception
        /// text on any exception. It returns an empty DataTable when no table exists for iCodice,
        /// and null without an error when the query itself fails.
        /// </summary>
        public static DataTable GetTabellaBaseMultifileAssociazione(int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string codiceDittaBusinessFile,
            int idCategoria, int idDocumento, string CampoSelectDistinct, Guid KeyDinanamica, string statoDocumento, bool bCount, bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI, out string errore)
        {
            errore = string.Empty;

            try
            {
                Tabelle tabelle = Tabelle.GetByPk(iCodice);

                DataTable table = new DataTable();

                if (tabelle != null)
                {
                    List<CampiTabella> lstCampiTabella = CampiTabella.GetByCodice(iCodice);

                    if (errore.Equals(string.Empty))
                    {
                        bool bTabGenerica = true;

                        // For a company-specific table (Generale "N"), a CodiceDitta equality
                        // filter of type "A" is added, and bTabGenerica is cleared so the
                        // association join also matches on company. The filter is appended to the
                        // list the caller passed in, not to a copy.
                        if (tabelle.Generale == "N")
                        {
                            var filtro = new ClsFiltroGenerico
                            {
                                NomeFiltro = "CodiceDitta",
                                Operatore = "=",
                                Tipo = Tipo.GetTipoGenericByLettera("A"),
                                Valore = codiceDittaBusinessFile
                            };
                            if (lstFiltro == null)
                            {
                                lstFiltro = new List<ClsFiltroGenerico>();
                            }
                            lstFiltro.Add(filtro);
                            bTabGenerica = false;
                        }
                        // The physical table name is the enum member name "T_" followed by the
                        // table's Descrizione.
                        GetValoriFromTabBaseMultifileAssociazione(iTop, ClsStrutture.Prefisso.T_.ToString(), tabelle.Descrizione, lstFiltro, strFiltroAndOr, lstCampiTabella,
                            bTabGenerica, idCategoria, idDocumento, codiceDittaBusinessFile, CampoSelectDistinct, KeyDinanamica, statoDocumento, bCount, bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI, out table);
                    }
                    else
                    {
                        table = null;
                    }
                }
                return table;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Runs a plain base-table select with optional TOP and filters but no ordering. Any
        /// execution error yields a null table.
        /// </summary>
        private static void GetValoriFromTabBase(int iTop, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
            List<CampiTabella> lstCampiTabella, out DataTable table)
        {

            string cmdText = string.Empty;

            table = new DataTable();


            cmdText = cmdText = GetSql_SelectWhereTabellaBase(iTop, strPrefisso, strNomeTabella, filtri, strFiltroAndOr, lstCampiTabella);
            try
            {
                DataTable tempTable = TnetSql.ExecuteReader(cmdText);
                table = tempTable;
            }
            catch
            {
                table = null;
            }
        }

        /// <summary>
        /// Example: iTop 10, prefix "T_" and name "X" give "SELECT TOP 10 * FROM [T_X] " plus the
        /// filter text. The output always ends with a space and the filter text, so a caller can
        /// append an ORDER BY directly, as GetValori does.
        /// </summary>
        private static string GetSql_SelectWhereTabellaBase(int iTop, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
            List<CampiTabella> lstCampiTabella)
        {
            string retVal = string.Empty;

            string str_selectStringaDefault = "SELECT ";
            string str_selectTop = "SELECT TOP " + iTop.ToString();

            if (iTop == 0)
            {
                retVal = str_selectStringaDefault + " * FROM [" + strPrefisso + strNomeTabella + "]";
            }
            else
            {
                retVal = str_selectTop + " * FROM [" + strPrefisso + strNomeTabella + "]";
            }

            string str_sqlWhere = string.Empty;
            if (filtri != null && filtri.Count > 0)
            {
                str_sqlWhere = CostruisciFiltri(filtri, strFiltroAndOr, lstCampiTabella);
            }

            retVal += " " + str_sqlWhere;         

            return retVal;
        }

        /// <summary>
        /// Builds the category query and, through strSQLUnion, a second query with the same FROM,
        /// joins and visibility filter. The second query differs in two ways. Extra base-table
        /// columns are replaced by '-' placeholders, and the multifile WHERE conditions are added.
        /// GetValori joins the two with UNION. strSQLUnion comes back empty when there are no
        /// multifile joins.
        /// </summary>
        private static string GetSql_SelectWhereCategoria(int iTop, String campiVisibili, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
            List<StrutturaProspettive> lstStrutturaProspettive, bool bVisibilita, string login, int idCategoria, out string strSQLUnion)
        {
            string retVal = string.Empty;
            strSQLUnion = string.Empty;
            string str_selectStringaDefault = "SELECT DISTINCT  ";
            string str_selectTop = "SELECT DISTINCT TOP (" + iTop.ToString() + ") ";

            string campoVisibili = string.Empty;
            string campoVisibiliOrd = string.Empty;
            // An empty column list selects every column of the master table. A null list throws on
            // Equals.
            if (campiVisibili.Equals(string.Empty))
            {
                campoVisibili = "[" + strPrefisso + strNomeTabella + "].* ";
            }
            else
            {
                campoVisibili = campiVisibili;
            }

           

            campoVisibiliOrd = campoVisibili;

           
            string NomeTabBase = "";
            string sqlUnion = "";
            string whereInMultifile = "";
            string InnerJoinMultifile = "";

            // Holds the lot join, or null. Concatenating a null string in C# adds nothing, so the
            // later string additions are unaffected.
            string InnerJoinListini = GetSqlInnerCustom(strNomeTabella, filtri, idCategoria);

            // NomeTabBase and sqlUnion return the extra base-table column lists for the main and
            // union queries respectively. whereInMultifile returns the OR-ed key conditions.
            InnerJoinMultifile = GetsqlInnerTabMultifile(strPrefisso, strNomeTabella, filtri, idCategoria, out NomeTabBase, out sqlUnion, out whereInMultifile);

            // The extra columns go before the visible columns: real values in the main query and
            // '-' placeholders under the same aliases in the union query.
            if (!string.IsNullOrEmpty(NomeTabBase))
            {
                campoVisibiliOrd = sqlUnion + "," + campoVisibiliOrd;
                campoVisibili = NomeTabBase + "," + campoVisibili;
            }

            if (iTop == 0)
            {
                retVal = str_selectStringaDefault + campoVisibili + " FROM [" + strPrefisso + strNomeTabella + "]";
                strSQLUnion = str_selectStringaDefault + campoVisibiliOrd + " FROM [" + strPrefisso + strNomeTabella + "]";
            }
            else
            {
                retVal = str_selectTop + campoVisibili + " FROM [" + strPrefisso + strNomeTabella + "]";
                strSQLUnion = str_selectTop + campoVisibiliOrd + " FROM [" + strPrefisso + strNomeTabella + "]";
            }
            retVal += InnerJoinListini + InnerJoinMultifile;
            strSQLUnion += InnerJoinListini + InnerJoinMultifile;
            string str_sqlWhere = string.Empty;
            string str_sqlWhereMultifile = string.Empty;
            if (filtri != null && filtri.Count > 0)
            {
                // whereInMultifile is only ever non-empty when filters exist, so attaching it
                // inside this branch loses nothing. It goes only to the union query; the main
                // query is narrowed instead by the inner joins on the association table.
                str_sqlWhere = CostruisciFiltri(filtri, strFiltroAndOr, true, "[" + strPrefisso + strNomeTabella + "]");
                if (!string.IsNullOrEmpty(whereInMultifile))
                {
                    str_sqlWhereMultifile = str_sqlWhere + " AND " + whereInMultifile;
                }
                else
                {
                    str_sqlWhereMultifile = str_sqlWhere;
                }
            }

            retVal += " " + str_sqlWhere;
            strSQLUnion += " " + str_sqlWhereMultifile;


            //Costruzione filtri di visibilità
            String filtroVisibilitaEstesa = "";
            // When bVisibilita is false, the extended visibility condition for this login and
            // category is added to both queries.
            if (!bVisibilita) //aggiungo eventuale filtro estesa
            {
                filtroVisibilitaEstesa = EstraiWhereVisibilitaEstesa(login, idCategoria, "", false , ClsStrutture.enumPermessi.Nessuno);
            }
            if (!string.IsNullOrEmpty(filtroVisibilitaEstesa))
            {
                // Whether to use "and" or "where" is decided from the main query's filter text for
                // both statements. This relies on both statements having filters under the same
                // conditions.
                if (!string.IsNullOrEmpty(str_sqlWhere))
                {
                    retVal += " and  ";
                    strSQLUnion += " and  ";
                }
                else
                {
                    retVal += " where ";
                    strSQLUnion += "  where   ";
                }
                retVal += "  ( " + filtroVisibilitaEstesa + " ) ";
                strSQLUnion += "  ( " + filtroVisibilitaEstesa + " ) ";

            }

            // Without multifile joins there is nothing to union, so the second query is discarded.
            if (string.IsNullOrEmpty(InnerJoinMultifile))
            {
                strSQLUnion = "";
            }

            return retVal;
        }

      
        /// <summary>
        /// Turns two kinds of filter into join text. A "MultiFile_Associazione.ValoreKeyTabBase"
        /// filter with CodTabBase &gt; 0 adds an inner join restricting master rows to those
        /// associated with the listed keys. A "MultiFile_Associazione.Visualizzazione" filter adds
        /// left outer joins that bring in base-table columns without dropping rows. Extra column
        /// lists and key conditions are returned through the out strings.
        /// </summary>
        private static string GetsqlInnerTabMultifile(string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, int codCategoria,out string VisualizzaCampiAggiuntivi, out string selectUnion,out string whereAggiuntiva)
        {
            string retVal = "";
            int progressivo = 0;
            List<int> lstTabBase = new List<int>();
            VisualizzaCampiAggiuntivi = "";
            selectUnion = "";
            whereAggiuntiva = "";
            if (filtri != null)
            {
                foreach (ClsFiltroGenerico filtro in filtri)
                {
                    ///Filtro Multifile
                    if (filtro.NomeFiltro == "MultiFile_Associazione.ValoreKeyTabBase"
                        && filtro.CodTabBase > 0)
                    {
                        ///Costruisco l'IN delle varie 
                        string lstIn = "";
                        // The comma-separated values become a quoted IN list with quotes doubled
                        // and no trimming. For example, "A, B'C" gives "'A' , ' B''C'".
                        foreach (string valore in filtro.Valore.Split(','))
                        {
                            if (!string.IsNullOrEmpty(lstIn))
                            {
                                lstIn += " , ";
                            }
                            lstIn += "'" + valore.Replace("'", "''") + "'";
                        }
                        // The counter is shared by both filter kinds, so every association alias
                        // in the statement is unique: t1, t2, and so on.
                        progressivo++;
                        ///Costruisco il nome dell'alias da associare alla tabella di associazione né progressivo di alias
                        string aliasMultifile_Ass = "t" + progressivo.ToString();

                        /// Recupero i campi della tabella MASTER associati al campo KEY della tabella di configurazione
                        DataTable dtCampiAssociati = GetCampiCategorieAssociateAlCampoKeyTabellaBase(codCategoria, filtro.CodTabBase);

                        // For each master column linked to this base table's key, a "[column] in
                        // (list)" test is built and the tests are OR-ed together. Groups from
                        // different key filters are AND-ed in whereAggiuntiva.
                        String whereFinale = "";
                        ///Costruisco le condizioni da mettere in OR tra loro in where
                        if (dtCampiAssociati != null)
                        {
                            foreach (DataRow row in dtCampiAssociati.Rows)
                            {
                                if (!string.IsNullOrEmpty(whereFinale))
                                {
                                    whereFinale += " OR ";
                                }
                                // The master table is referenced here with a fixed "P_" prefix,
                                // not strPrefisso.
                                whereFinale += " [P_" + strNomeTabella + "].[" + row["Nome"]?.ToString() + "] in (" + lstIn + ")";
                            }
                        }
                        if (!string.IsNullOrEmpty(whereFinale))
                        {
                            if (!string.IsNullOrEmpty(whereAggiuntiva))
                            {
                                whereAggiuntiva += " AND ";
                            }
                            whereAggiuntiva += "(" + whereFinale + ")";
                        }

                        ///Verifico se devo restituire dei campi oltre alla chiave e dovo modificare la query
                        bool campiAggiuntivi = false;
                        // A Visualizzazione filter for the same base table upgrades this join to
                        // also bring in the base table's columns. Recording CodTabBase in
                        // lstTabBase makes the later Visualizzazione branch skip it, but only for
                        // such filters that come after this key filter in the list.
                        foreach (ClsFiltroGenerico filtroAgg in filtri)
                        {
                            if (filtroAgg.NomeFiltro == "MultiFile_Associazione.Visualizzazione"
                                && filtroAgg.CodTabBase == filtro.CodTabBase)
                            {
                                campiAggiuntivi = true;
                                lstTabBase.Add(filtro.CodTabBase);
                            }
                        }

                        if (campiAggiuntivi)
                        {
                            Tabelle tabella = Tabelle.GetByPk(filtro.CodTabBase);
                            String campoKey = CampiTabella.GetCampoKeyTabella(filtro.CodTabBase).Nome;
                            String aliasTabellaBase = "T_" + tabella.Descrizione;
                            // The base table is joined by its physical name "T_"+Descrizione, on
                            // its key column against ValoreKeyTabBase. Tables whose Generale is
                            // not "S" also match on company.
                            retVal += "  inner   join [MultiFile_Associazione] " + aliasMultifile_Ass + "  on " + aliasMultifile_Ass + ".codiceCategoria=" + filtro.CodCategoria +
                                "  and [" + strPrefisso + strNomeTabella + "].idcampo=" + aliasMultifile_Ass + ".codCampoCategoria  and " + aliasMultifile_Ass + ".ValoreKeyTabBase in (" + lstIn + ")" +
                                "  and " + aliasMultifile_Ass + ".CodiceTabbase =" + filtro.CodTabBase + "  inner  join " + aliasTabellaBase + " on " + aliasTabellaBase + ".[" + campoKey + "]=" + aliasMultifile_Ass + ".ValoreKeyTabBase" +
                                (tabella.Generale.Trim().ToUpper() != "S" ? " AND " + aliasTabellaBase + ".CodiceDitta=" + aliasMultifile_Ass + ".CodiceDittaTabBase" : "");
                            // Adds this base table's selected columns to the accumulated main and
                            // union column lists.
                            GetSelectTabBase(codCategoria, ref VisualizzaCampiAggiuntivi, ref selectUnion, filtro.CodTabBase, aliasTabellaBase, tabella.Descrizione);
                        }
                        else
                        {
                            retVal += "  inner join [MultiFile_Associazione] " + aliasMultifile_Ass + "  on " + aliasMultifile_Ass + ".codiceCategoria=" + filtro.CodCategoria +
                              "\t and [" + strPrefisso + strNomeTabella + "].idcampo=" + aliasMultifile_Ass + ".codCampoCategoria  and " + aliasMultifile_Ass + ".ValoreKeyTabBase in (" + lstIn + ")" +
                               "  and " + aliasMultifile_Ass + ".CodiceTabbase =" + filtro.CodTabBase;

                        }

                    }
                    ///Filtro associazioni
                    if (filtro.NomeFiltro == "MultiFile_Associazione.Visualizzazione" && !lstTabBase.Contains(filtro.CodTabBase))
                    {
                        
                        // Visualizzazione-only branch. Left outer joins keep master rows that have
                        // no association for this base table; their base-table columns come back
                        // null.
                        Tabelle tabella = Tabelle.GetByPk(filtro.CodTabBase);
                        progressivo++;
                        string aliasMultifile_Ass = "t" + progressivo.ToString();
                        String campoKey = CampiTabella.GetCampoKeyTabella(filtro.CodTabBase).Nome;
                        String aliasTabellaBase = "T_" + tabella.Descrizione;
                        retVal += "  left outer  join [MultiFile_Associazione] " + aliasMultifile_Ass + "  on " + aliasMultifile_Ass + ".codiceCategoria=" + filtro.CodCategoria +
                            "\t and [" + strPrefisso + strNomeTabella + "].idcampo=" + aliasMultifile_Ass + ".codCampoCategoria" + "  and " + aliasMultifile_Ass + ".CodiceTabbase =" + filtro.CodTabBase +
                            "  left outer join " + aliasTabellaBase + " on " + aliasTabellaBase + ".[" + campoKey + "]=" + aliasMultifile_Ass + ".ValoreKeyTabBase" +
                            (tabella.Generale.Trim().ToUpper() != "S" ? (" AND " + aliasTabellaBase + ".CodiceDitta=" + aliasMultifile_Ass + ".CodiceDittaTabBase") : "");
                        GetSelectTabBase(codCategoria, ref VisualizzaCampiAggiuntivi, ref selectUnion, filtro.CodTabBase, aliasTabellaBase, tabella.Descrizione);
                    }
                }
            }
            return retVal;
        }

        /// <summary>
        /// Returns a left join to the lots of this category when an "ASLotti.Ricerca" filter is
        /// present and codCategoria is positive. The join matches on IdCampo and on the master
        /// table's CodiceDitta. It returns null in every other case; repeated lot filters produce
        /// the same text.
        /// </summary>
        private static string GetSqlInnerCustom(string strNomeTabella, List<ClsFiltroGenerico> filtri, int codCategoria)
        {
            string retVal = null;
            if (filtri != null)
            {
                foreach (ClsFiltroGenerico filtro in filtri)
                {
                    ///Filtro lotti
                    if (filtro.NomeFiltro == "ASLotti.Ricerca")
                    {
                        string tabellaMaster = "[P_" + strNomeTabella + "]";
                        if (codCategoria > 0)
                        {
                            retVal = string.Format(@" LEFT JOIN (
	                            SELECT T2.CodCampo, T1.CodiceDitta
	                            FROM AS_Lotti_Testata T1
	                            INNER JOIN AS_Lotti_Corpo T2 ON T1.Codice = T2.CodLotto
	                            WHERE T2.CodCategoria = {0}
	                            ) T3 ON T3.CodCampo = IdCampo
                                AND T3.CodiceDitta = {1}.CodiceDitta", codCategoria, tabellaMaster);
                        }
                    }
                }
            }
            return retVal;
        }


        /// <summary>
        /// Appends this base table's display columns to both accumulators, comma-separated. Rows
        /// with Selezionato = 1 add "alias.[Nome] as [Descrizione_Nome]" to the main list and "'-'
        /// as [Descrizione_Nome]" to the union list. For example, alias T_Y, description Y and
        /// field Cod give "T_Y.[Cod] as [Y_Cod]".
        /// </summary>
        private static string GetSelectTabBase(int codCategoria, ref String VisualizzaCampiAggiuntivi, ref String selectCampiUnion, int CodTabBase, string NomeTabellaBase, string DescrizioneTabella)
        {
            String returnString = "";
            String selectCampiUnionString = "";
            DataTable tabellaCampi = MultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(codCategoria, CodTabBase);
            if (tabellaCampi != null && tabellaCampi.Rows.Count > 0)
            {
                foreach (DataRow row in tabellaCampi.Rows)
                {
                    if (Convert.ToInt32(row["Selezionato"]) == 1)
                    {
                        if (!string.IsNullOrEmpty(returnString))
                        {
                            returnString += ",";
                            selectCampiUnionString += ",";
                        }
                        returnString += NomeTabellaBase + ".[" + row["Nome"]?.ToString() + "] as [" + DescrizioneTabella + "_" + row["Nome"]?.ToString() + "]";
                        selectCampiUnionString += "'-'  as [" + DescrizioneTabella + "_" + row["Nome"]?.ToString() + "]";
                    }
                }
            }
            else
            {
                // When no field rows exist, every base-table column is selected and nothing is
                // added to the union placeholder string.
                returnString += NomeTabellaBase + ".* ";
            }
            if (!string.IsNullOrEmpty(VisualizzaCampiAggiuntivi))
            {
                VisualizzaCampiAggiuntivi += ",";
            }
            VisualizzaCampiAggiuntivi += returnString;

            if (!string.IsNullOrEmpty(selectCampiUnion))
            {
                selectCampiUnion += ",";
            }
            selectCampiUnion += selectCampiUnionString;

            // The accumulated main list is also returned, but callers in this file rely only on
            // the ref parameters.
            return VisualizzaCampiAggiuntivi;
        }

        /// <summary>
        /// Base-table read with ordering. campiOrdinamento is raw SQL, typically from
        /// GetOrderByTabellaBase, appended after the filter text.
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, string strFiltroAndOr,
            List<CampiTabella> lstCampiTabella, string campiOrdinamento, out DataTable table)
        {
            string cmdText = string.Empty;

            table = new DataTable();


            cmdText = GetSql_SelectWhereTabellaBase(iTop, strPrefisso, strNomeTabella, filtri, strFiltroAndOr, lstCampiTabella);
            cmdText += campiOrdinamento;
            try
            {
                DataTable tempTable = TnetSql.ExecuteReader(cmdText);
                table = tempTable;
            }
            catch
            {
                table = null;
            }
        }

        /// <summary>
        /// Turns requested sort fields into "ORDER BY [a] , [b] ". Duplicates are removed, keeping
        /// first occurrence, and each name must exactly match a column name (case-sensitive). A
        /// null array returns empty. An empty name returns empty, meaning no ordering. An unknown
        /// name sets errore and returns null. Example: {"B","A","B"} gives "ORDER BY  [B] , [A] ".
        /// </summary>
        private static string GetOrderByTabellaBase(String[] campiOrdinamento, int iCodice, out string errore)
        {
            errore = string.Empty;
            if (campiOrdinamento == null)
            {
                return string.Empty;
            }
            string orderBy = "ORDER BY ";
            List<string> campiOrderUnique = new List<string>();

            for (int iContOrder = 0; iContOrder < campiOrdinamento.Count(); iContOrder++)
            {
                if (!campiOrderUnique.Contains(campiOrdinamento[iContOrder]))
                {
                    campiOrderUnique.Add(campiOrdinamento[iContOrder].ToString());
                }
            }

            campiOrdinamento = campiOrderUnique.ToArray();

            for (int iCont = 0; iCont < campiOrdinamento.Count(); iCont++)
            {
                // The column list is fetched again for every sort field.
                if (CampiTabella.GetByCodice(iCodice).Find(c => c.Nome.Equals(campiOrdinamento[iCont].ToString())) != null)
                {
                    orderBy += " [" + campiOrdinamento[iCont].ToString() + "] ,";
                }
                else
                {
                    if (campiOrdinamento[iCont] == null || campiOrdinamento[iCont].ToString().Equals(string.Empty))
                    {
                        return string.Empty;
                    }
                    else
                    {
                        errore = "Campo ordinamento non esistente";
                        return null;
                    }
                }
            }
            // Only trailing commas are trimmed, and the string ends with "," after the loop, so
            // just the last separator is removed.
            orderBy = orderBy.TrimEnd(new char[] { ',' });
            return orderBy;
        }

        /// <summary>
        /// Like GetOrderByTabellaBase, but it first keeps only fields that occur in
        /// campiVisualizzati as a case-insensitive substring, so "Cod" also matches "CodCliente".
        /// All fields are kept when that list is blank or "*". It returns empty when nothing
        /// survives, and checks names against the category structure instead of table columns.
        /// </summary>
        private static string GetOrderByCategoria(String[] campiOrdinamento, int iCodice, String campiVisualizzati, out string errore)
        {
            errore = string.Empty;
            if (campiOrdinamento == null)
            {
                return string.Empty;
            }
            string orderBy = "ORDER BY ";
            List<string> campiOrderUnique = new List<string>();

            for (int iContOrder = 0; iContOrder < campiOrdinamento.Count(); iContOrder++)
            {
                if (!campiOrderUnique.Contains(campiOrdinamento[iContOrder]))
                {
                    if (campiVisualizzati.ToLower().Contains(campiOrdinamento[iContOrder].ToLower()) || campiVisualizzati.Trim() == "" || campiVisualizzati.Trim() == "*")
                    {
                        campiOrderUnique.Add(campiOrdinamento[iContOrder].ToString());
                    }
                }
            }

            if (campiOrderUnique.Count == 0)
            {
                return string.Empty;
            }


            campiOrdinamento = campiOrderUnique.ToArray();

            for (int iCont = 0; iCont < campiOrdinamento.Count(); iCont++)
            {
                if (StrutturaProspettive.GetByCodice(iCodice).Find(c => c.Nome.Equals(campiOrdinamento[iCont].ToString())) != null)
                {
                    orderBy += " [" + campiOrdinamento[iCont].ToString() + "] ,";
                }
                else
                {
                    if (campiOrdinamento[iCont] == null || campiOrdinamento[iCont].ToString().Equals(string.Empty))
                    {
                        return string.Empty;
                    }
                    else
                    {
                        errore = "Campo ordinamento non esistente";
                        return null;
                    }
                }
            }
            orderBy = orderBy.TrimEnd(new char[] { ',' });
            return orderBy;
        }

        /// <summary>
        /// Category read without counting.
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeCategoria, List<ClsFiltroGenerico> filtri, string filtroAndOr, List<StrutturaProspettive> lstStrutturaProspettive,
            string campiOrdinamento, String campiVisibili, bool bVisibilita, string login, int idCategoria, out DataTable table)
        {
            GetValori(iTop, strPrefisso, strNomeCategoria, filtri, filtroAndOr, lstStrutturaProspettive, campiOrdinamento, campiVisibili, bVisibilita, login, idCategoria, false, out table);
        }

        /// <summary>
        /// Runs the category query, or its row count when bCount is set. Count mode clears TOP, the
        /// column list and ordering, then wraps the whole statement as "Select count(*)
        /// TotaleRecordFiltrati from (…) as a".
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeCategoria, List<ClsFiltroGenerico> filtri, string filtroAndOr, List<StrutturaProspettive> lstStrutturaProspettive,
            string campiOrdinamento, String campiVisibili, bool bVisibilita, string login, int idCategoria, bool bCount, out DataTable table)
        {
            string cmdText = string.Empty;

            table = new DataTable();
            string OrdiUnion = "";
            if (bCount)
            {
                iTop = 0;
                campiVisibili = "";
                campiOrdinamento = "";
            }
            cmdText = GetSql_SelectWhereCategoria(iTop, campiVisibili, strPrefisso, strNomeCategoria, filtri, filtroAndOr, lstStrutturaProspettive, bVisibilita, login, idCategoria, out OrdiUnion);
            // When a union query exists, it is appended with UNION and the ordering text is
            // dropped. UNION also removes rows duplicated across the two parts.
            if (!string.IsNullOrEmpty(OrdiUnion))
            {
                cmdText += " union " + OrdiUnion;
            }
            else
            {
                cmdText += campiOrdinamento;
            }
            try
            {
                if (bCount)
                {
                    cmdText = "Select count(*) TotaleRecordFiltrati from (" + cmdText + ") as a";
                }
                DataTable tempTable = TnetSql.ExecuteReader(cmdText);
                table = tempTable;
            }
            catch
            {
                table = null;
            }
        }
        /// <summary>
        /// Convenience overloads of the four-argument CostruisciFiltri. Unless given,
        /// ByPassProgressivi defaults to true and the category name to empty.
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr)
        {
            return CostruisciFiltri(filtri, filtroAndOr, true, "");
        }

        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr, String NomeCategoria)
        {
            return CostruisciFiltri(filtri, filtroAndOr, true, NomeCategoria);
        }

        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr, Boolean ByPassProgressivi)
        {
            return CostruisciFiltri(filtri, filtroAndOr, ByPassProgressivi, "");
        }
    }
}
