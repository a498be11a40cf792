/*
 * Builds T-SQL text by concatenation to read business documents and the tables that link document
 * objects to categories and category fields, and runs it through TnetSql.ExecuteReader.
 * get_DocBusiness and get_DocBusinessFromBf read a table's field list from DB_InfoBus and quote
 * each filter value according to the field's type; the FromBf variant also adds one equality
 * filter for each matching column of a DataRow. The two link lookups first try an exact series and
 * then fall back to rows whose Serie is '*'. Most quoted values pass through Escape, while table
 * names, column names and caller-built clauses go in as given. Count queries on BUS_SalvataggioDoc
 * tell whether, and in which of four ways, a record is already associated.
 */
using System;
using System.Data;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace AccessoDB.LinkDiff
{
    /// <summary>
    /// Holder for static query helpers; nothing here keeps state between calls.
    /// </summary>
    public class clsLD_Engine
    {
        /// <summary>
        /// Every other member is static, so an instance carries no data.
        /// </summary>
        public clsLD_Engine()
        {
        }

        /// <summary>
        /// Doubles each single quote so the text can sit inside a T-SQL string literal, e.g. l'anno
        /// becomes l''anno; null is returned as null.
        /// </summary>
        private static string Escape(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Wraps the escaped value in single quotes, e.g. A gives 'A'; a null value gives ''
        /// because concatenating null adds nothing.
        /// </summary>
        private static string Literal(string value)
        {
            return "'" + Escape(value) + "'";
        }

        /// <summary>
        /// Splits on commas, trims each piece, drops blank pieces and quotes the rest, e.g. "1,
        /// 2,,3" gives "'1', '2', '3'"; a null value throws from Split.
        /// </summary>
        private static string ListaValori(string value)
        {
            List<string> valori = new List<string>();
            foreach (string v in value.Split(','))
                if (v.Trim().Length > 0)
                    valori.Add(Literal(v.Trim()));
            return string.Join(", ", valori);
        }

        /// <summary>
        /// Returns the rows of tabellaBus for firm codDittaBus, optionally limited to document
        /// types and to a range on campoRicerca, sorted by campoRicerca. Filters are built only for
        /// names that appear in the table's field list, and each clause starts with " AND " so it
        /// can follow the codditt condition.
        /// </summary>
        public static DataTable get_DocBusiness(string codDittaBus, string tabellaBus, string campoTipoDoc, string valueTipoDoc, string campoRicerca, string ValueRicerca1, string ValueRicerca2, bool ammettiTipoDoc, string DBAzienda)
        {
            string Where = "";
            string Order = "";
            // The field types in this list decide how values are quoted; a campoTipoDoc or
            // campoRicerca missing from the list adds no filter, and names match by exact,
            // case-sensitive Equals.
            List<Campo> elencoCampiBUS = DB_InfoBus.GetElencoCampiBUS(tabellaBus, DBAzienda);
            foreach (Campo infoCampo in elencoCampiBUS)
            {
                // The document type filter is added only when ammettiTipoDoc is true and the field
                // exists.
                if (ammettiTipoDoc && infoCampo.Nome.Equals(campoTipoDoc))
                {
                    string tipo = infoCampo.Tipo;
                    // For text and datetime fields the whole valueTipoDoc becomes one literal, so
                    // "1,2" gives IN ('1,2'); for other types it is split, giving IN ('1', '2').
                    if (tipo == "datetime" || tipo == "varchar" || tipo == "nvarchar")
                        Where = Where + " AND " + campoTipoDoc + " IN (" + Literal(valueTipoDoc) + ")";
                    else
                        Where = Where + " AND " + campoTipoDoc + " IN (" + ListaValori(valueTipoDoc) + ")";
                }

                if (infoCampo.Nome.Equals(campoRicerca))
                {
                    string tipo = infoCampo.Tipo;
                    // Text fields get escaped quoted bounds; datetime bounds are parsed with
                    // Convert.ToDateTime and rewritten as yyyy-MM-dd, which throws FormatException
                    // on unparsable input; other types get quoted literals.
                    switch (tipo)
                    {
                        case "varchar":
                        case "nvarchar":
                            Where = Where + " AND " + campoRicerca + " between '" + Escape(ValueRicerca1) + "'  AND '" + Escape(ValueRicerca2) + "'";
                            break;
                        case "datetime":
                            Where = Where + " AND " + campoRicerca + " between '" + ((System.Convert.ToDateTime(ValueRicerca1)).ToString("yyyy-MM-dd")) + "'  AND '" + ((System.Convert.ToDateTime(ValueRicerca2)).ToString("yyyy-MM-dd")) + "'";
                            break;
                        default:
                            Where = Where + " AND " + campoRicerca + " between " + Literal(ValueRicerca1) + "  AND " + Literal(ValueRicerca2);
                            break;
                    }
                }
            }
            string Select = string.Empty;
            // For prinot only, ROW_NUMBER numbers the rows of each pn_datreg and pn_numreg pair by
            // pn_riga, and only the first one is kept, so each registration appears once; the
            // table name is compared after trimming and lowering case.
            if (tabellaBus.ToLower().Trim() == "prinot")
                Select = @"SELECT *
                            FROM
                            (
                                SELECT *,
                                      ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num
                                FROM " + tabellaBus + @"
                                WHERE codditt='" + Escape(codDittaBus) + @"'
                            ) A
                            WHERE A.xx_num = 1";
            else
                Select = "SELECT * FROM [" + tabellaBus + "]  WHERE codditt = '" + Escape(codDittaBus) + "'";

            // The filters begin with " AND ", so they chain onto the codditt condition or, for
            // prinot, onto the outer xx_num condition.
            Select += " " + Where;
            // Order starts empty, so it ends up equal to campoRicerca; a null or empty
            // campoRicerca leaves out ORDER BY.
            Order += campoRicerca;
            if (!string.IsNullOrEmpty(Order))
                Select += " ORDER BY " + Order;
            // Runs against the database named by DBAzienda and returns its table.
            return TnetSql.ExecuteReader(Select, DBAzienda);
        }

        /// <summary>
        /// Same query as get_DocBusiness, plus one equality filter for each column of
        /// drValuefiltro's table that matches a business field. Unlike get_DocBusiness, a datetime
        /// range whose bounds do not both parse is left out instead of throwing.
        /// </summary>
        public static DataTable get_DocBusinessFromBf(string codDittaBus, string tabellaBus, string campoTipoDoc, string valueTipoDoc, string campoRicerca, string ValueRicerca1, string ValueRicerca2, bool ammettiTipoDoc, string DBAzienda, DataRow drValuefiltro)
        {
            string Where = "";
            string Order = "";
            List<Campo> elencoCampiBUS = DB_InfoBus.GetElencoCampiBUS(tabellaBus, DBAzienda);
            foreach (Campo infoCampo in elencoCampiBUS)
            {

                if (ammettiTipoDoc && infoCampo.Nome.Equals(campoTipoDoc))
                {
                    string tipo = infoCampo.Tipo;
                    if (tipo == "datetime" || tipo == "varchar" || tipo == "nvarchar")
                        Where = Where + " AND " + campoTipoDoc + " IN (" + Literal(valueTipoDoc) + ")";
                    else
                        Where = Where + " AND " + campoTipoDoc + " IN (" + ListaValori(valueTipoDoc) + ")";
                }

                if (infoCampo.Nome.Equals(campoRicerca))
                {
                    DateTime dt = new DateTime();
                    string tipo = infoCampo.Tipo;
                    switch (tipo)
                    {
                        case "varchar":
                            Where = Where + " AND " + campoRicerca + " between '" + Escape(ValueRicerca1) + "'  AND '" + Escape(ValueRicerca2) + "'";
                            break;
                        case "nvarchar":
                            Where = Where + " AND " + campoRicerca + " between '" + Escape(ValueRicerca1) + "'  AND '" + Escape(ValueRicerca2) + "'";
                            break;
                        case "datetime":
                            // Both bounds are checked with TryParse first; if either fails the
                            // range is skipped, and the parsed value is discarded because
                            // Convert.ToDateTime parses the text again.
                            if (!DateTime.TryParse(ValueRicerca1, out dt) || !DateTime.TryParse(ValueRicerca2, out dt))
                                break;
                            Where = Where + " AND " + campoRicerca + " between '" + ((System.Convert.ToDateTime(ValueRicerca1)).ToString("yyyy-MM-dd")) + "'  AND '" + ((System.Convert.ToDateTime(ValueRicerca2)).ToString("yyyy-MM-dd")) + "'";
                            break;
                        default:
                            Where = Where + " AND " + campoRicerca + " between " + Literal(ValueRicerca1) + "  AND " + Literal(ValueRicerca2);
                            break;
                    }
                }
            }

            // Columns match fields after trimming and lowering case on both sides; unmatched
            // columns add nothing, and a null drValuefiltro throws NullReferenceException.
            foreach (DataColumn col in drValuefiltro.Table.Columns)
            {
                Campo infoCampo = elencoCampiBUS.Find(x => { return x.Nome.Trim().ToLower() == col.ColumnName.Trim().ToLower(); });

                if (infoCampo != null)
                {
                    // Text types compare to an escaped quoted value and other types to a quoted
                    // literal; the column name goes in trimmed, lowered and bracketed.
                    switch (infoCampo.Tipo)
                    {
                        case "datetime":
                            // Only the date part is compared; a DBNull value gives an empty
                            // string, which Convert.ToDateTime rejects with FormatException.
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = '" + ((System.Convert.ToDateTime(drValuefiltro[col.ColumnName].ToString())).ToString("yyyy-MM-dd")) + "'  ";
                            break;
                        case "varchar":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = '" + Escape(drValuefiltro[col.ColumnName].ToString()) + "'";
                            break;
                        case "nchar":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = '" + Escape(drValuefiltro[col.ColumnName].ToString()) + "'";
                            break;
                        case "nvarchar":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = '" + Escape(drValuefiltro[col.ColumnName].ToString()) + "'";
                            break;
                        case "text":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = '" + Escape(drValuefiltro[col.ColumnName].ToString()) + "'";
                            break;
                        case "int":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = " + Literal(drValuefiltro[col.ColumnName].ToString()) + "";
                            break;
                        case "bigint":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = " + Literal(drValuefiltro[col.ColumnName].ToString()) + "";
                            break;
                        case "smallint":
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = " + Literal(drValuefiltro[col.ColumnName].ToString()) + "";
                            break;
                        default:
                            Where = Where + " AND [" + col.ColumnName.Trim().ToLower() + "] = " + Literal(drValuefiltro[col.ColumnName].ToString()) + "";
                            break;
                    }
                }
            }

            string Select = string.Empty;
            // Same one-row-per-registration selection as in get_DocBusiness.
            if (tabellaBus.ToLower().Trim() == "prinot")
                Select = @"SELECT *
                            FROM
                            (
                                SELECT *,
                                      ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num
                                FROM " + tabellaBus + @"
                                WHERE codditt='" + Escape(codDittaBus) + @"'
                            ) A
                            WHERE A.xx_num = 1";
            else
                Select = "SELECT * FROM [" + tabellaBus + "]  WHERE codditt = '" + Escape(codDittaBus) + "'";

            // Filters are appended after the base WHERE; ordering follows campoRicerca as in
            // get_DocBusiness.
            Select += " " + Where;
            Order += campoRicerca;
            if (!string.IsNullOrEmpty(Order))
                Select += " ORDER BY " + Order;
            return TnetSql.ExecuteReader(Select, DBAzienda);
        }

        /// <summary>
        /// Fills codCategoria with the category codes linked to one object of a company and returns
        /// true, or returns false with a single -1 when no link exists. An empty serie or
        /// TabellaVista leaves that condition out of the first query.
        /// </summary>
        public static bool get_LinkOggettiCategorie(string codAzienda, string codOggetto, string tipologiaOggetto, string serie, string TabellaVista, out List<int> codCategoria)
        {
            string sql = "";
            string where = "";
            DataTable dtb;
            codCategoria = new List<int>();
            try
            {
                //******************Prima cerco il legame con il doc esatto**************************************************************************
                sql = "SELECT * From DIFF_LinkOggettiCategorie WHERE AziendaBusiness = '" + Escape(codAzienda) + "' AND CodOggetto = '" + Escape(codOggetto) + "' AND TipologiaOggetto = '" + Escape(tipologiaOggetto) + "'";

                where = "";
                // A null serie throws NullReferenceException here, which the catch rewraps.
                if (!serie.Equals(string.Empty))
                    where = where + " AND Serie = '" + Escape(serie) + "'";


                if (!TabellaVista.Equals(string.Empty))
                    where = where + " AND TabellaGestionale = '" + Escape(TabellaVista) + "'";



                // Uses the overload without a database name, unlike the document queries above.
                dtb = TnetSql.ExecuteReader(sql + where);


                //******************Se non trovo con il doc esatto , allora cerco con la serie *************************************
                if (dtb.Rows.Count == 0)
                {
                    sql = "SELECT * From DIFF_LinkOggettiCategorie WHERE AziendaBusiness = '" + Escape(codAzienda) + "' AND CodOggetto = '" + Escape(codOggetto) + "' AND TipologiaOggetto = '" + Escape(tipologiaOggetto) + "' AND Serie = '*'";
                    if (!TabellaVista.Equals(string.Empty))
                        sql = sql + " AND TabellaGestionale = '" + Escape(TabellaVista) + "'";

                    dtb = TnetSql.ExecuteReader(sql);
                    //*********************se neanche con la serie lo trovo, allora restituisco false****************************
                    if (dtb.Rows.Count == 0)
                    {
                        // The -1 entry lets callers that read the list without the return value
                        // still see the miss.
                        codCategoria.Add(-1);
                        return false;
                    }
                }
                foreach (DataRow dr in dtb.Rows)
                {
                    // The cast needs an int in CodCategoria; DBNull or another type throws
                    // InvalidCastException, which is rewrapped.
                    codCategoria.Add((int)dr["CodCategoria"]);
                }
                return true;
            }
            catch (System.Exception ex)
            {
                // Only the message text is kept; the original exception is not attached as inner
                // exception.
                throw new System.Exception("Si è verificata la seguente eccezione nella routine LinkOggettiCategorie:" + ex.Message);
            }
        }

        /// <summary>
        /// For one category, returns three parallel comma-separated lists: business field names,
        /// category field names and their types, read through joins on every key column, Serie and
        /// REGISTRO included. It returns false when neither the exact series nor '*' gives rows.
        /// </summary>
        public static bool get_LinkCampiOggetto_CampiCategorie(string codAzienda, string codOggetto, string tipologiaOggetto, string serie, int codCategoria, string TabellaBase, out string campiBusiness, out string campiBF, out string tipoCampi)
        {
            string sql = "";
            string where = "";
            DataTable dtb;
            string virgola = "";
            campiBusiness = "";
            campiBF = "";
            tipoCampi = "";
            try
            {
                sql = "SELECT DIFF_Link_CampiOggetto_CampiCategoria.NomeCampoBus, StrutturaProspettive.Nome, StrutturaProspettive.Tipo"
                    + " FROM DIFF_Link_CampiOggetto_CampiCategoria"
                    + " INNER JOIN StrutturaProspettive ON StrutturaProspettive.NumCampo = DIFF_Link_CampiOggetto_CampiCategoria.CodiceCampoBed AND StrutturaProspettive.CodScheda = DIFF_Link_CampiOggetto_CampiCategoria.codCategoria"
                    + " inner join DIFF_LinkOggettiCategorie "
                    + " on DIFF_Link_CampiOggetto_CampiCategoria.AziendaBusiness = DIFF_LinkOggettiCategorie.AziendaBusiness "
                    + " and DIFF_Link_CampiOggetto_CampiCategoria.CodOggetto = DIFF_LinkOggettiCategorie.CodOggetto "
                    + " and DIFF_Link_CampiOggetto_CampiCategoria.TipologiaOggetto = DIFF_LinkOggettiCategorie.TipologiaOggetto "
                    + " and DIFF_Link_CampiOggetto_CampiCategoria.CodCategoria = DIFF_LinkOggettiCategorie.CodCategoria "
                    + " and DIFF_Link_CampiOggetto_CampiCategoria.Serie = DIFF_LinkOggettiCategorie.Serie "
                    + " and DIFF_Link_CampiOggetto_CampiCategoria.REGISTRO = DIFF_LinkOggettiCategorie.REGISTRO"
                    + " WHERE DIFF_Link_CampiOggetto_CampiCategoria.AziendaBusiness = '" + Escape(codAzienda) + "'"
                    + " AND DIFF_Link_CampiOggetto_CampiCategoria.CodOggetto = '" + Escape(codOggetto) + "'"
                    + " AND DIFF_Link_CampiOggetto_CampiCategoria.TipologiaOggetto = '" + Escape(tipologiaOggetto) + "'"
                    + " AND DIFF_Link_CampiOggetto_CampiCategoria.codCategoria = " + codCategoria.ToString();

                // The table filter goes into sql, so both the exact and the '*' query keep it; the
                // series filter goes only into where.
                if (!TabellaBase.Equals(string.Empty))
                    sql = sql + " AND DIFF_LinkOggettiCategorie.TabellaGestionale = '" + Escape(TabellaBase) + "'";

                where = sql;
                if (!serie.Equals(string.Empty))
                    where = where + " AND DIFF_LinkOggettiCategorie.Serie = '" + Escape(serie) + "'";

                dtb = TnetSql.ExecuteReader(where);

                // Only when the exact series gives no rows is the query repeated with Serie = '*'.
                if (dtb.Rows.Count == 0)
                {
                    dtb = new DataTable();
                    where = sql;
                    where = where + " AND DIFF_LinkOggettiCategorie.Serie = '*'";
                    dtb = TnetSql.ExecuteReader(where);
                }

                if (dtb.Rows.Count == 0)
                    return false;

                // virgola starts empty so the first item has no leading comma; rows (A, X, int)
                // and (B, Y, varchar) give "A,B", "X,Y" and "int,varchar".
                foreach (DataRow dr in dtb.Rows)
                {
                    campiBusiness = campiBusiness + virgola + dr["NomeCampoBus"].ToString();
                    campiBF = campiBF + virgola + dr["Nome"].ToString();
                    tipoCampi = tipoCampi + virgola + dr["Tipo"].ToString();
                    if (!campiBusiness.Trim().Equals(""))
                        virgola = ",";
                }

                return true;
            }
            catch (System.Exception ex)
            {
                throw new System.Exception("Si è verificata la seguente eccezione nella routine LinkOggettiCategorie:" + ex.Message);
            }
        }

        /// <summary>
        /// Turns a category code into its description from TestataProspettiva and checks that the
        /// page table named from it has rows for dittaBusFile. On success nomeCategoria gets the
        /// description and NomeTable the prefixed name; otherwise codErr is "23" when the category
        /// row is missing or "24" when the table has no rows for the firm.
        /// </summary>
        public static bool Get_TabellaDocBF(string dittaBusFile, int codCategoria, out string nomeCategoria, out string NomeTable, out string codErr)
        {
            DataTable dtb;
            string sql = "";
            string NameWin = "";
            nomeCategoria = "";
            NomeTable = "";
            codErr = "";
            try
            {
                sql = "SELECT Descrizione FROM TestataProspettiva WHERE Codice = " + codCategoria.ToString();
                dtb = TnetSql.ExecuteReader(sql);
                if (dtb.Rows.Count == 0)
                {
                    codErr = "23";
                    return false;
                }

                // If several rows come back, the last description wins.
                foreach (DataRow dr in dtb.Rows)
                {
                    NameWin = dr[0].ToString();
                }

                // The table name is the text of Prefisso.PAGINE followed by the description, in
                // brackets so a description with spaces still names one table.
                sql = "SELECT COUNT(*)  FROM [" + Utility.ClsStrutture.Prefisso.PAGINE.ToString() + NameWin + "]  WHERE CodiceDitta = '" + Escape(dittaBusFile) + "'";
                dtb = TnetSql.ExecuteReader(sql);
                // COUNT(*) comes back as one row; zero rows or a zero count both mean no data for
                // the firm.
                if (dtb.Rows.Count == 0 || System.Convert.ToInt64(dtb.Rows[0][0]) == 0)
                {
                    codErr = "24";
                    return false;
                }

                nomeCategoria = NameWin;
                NomeTable = Utility.ClsStrutture.Prefisso.PAGINE.ToString() + nomeCategoria;
                return true;

            }
            catch (System.Exception ex)
            {
                throw new System.Exception("Get_TabellaDocBF()" + ex.Message);
            }
        }

        /// <summary>
        /// Returns all rows of TableNameBF matching a caller-built condition; strKeySearch follows
        /// "WHERE" with no space, so it must begin with one, e.g. " CodiceDitta = '01'".
        /// </summary>
        public static DataTable Get_DocBF(string TableNameBF, string strKeySearch)
        {
            string sql = "";
            DataTable dtb;
            try
            {
                sql = "SELECT * From [" + TableNameBF + "] WHERE" + strKeySearch;
                dtb = TnetSql.ExecuteReader(sql);

                return dtb;
            }
            catch (System.Exception ex)
            {
                // The failing SQL text is put into the message so the error shows the exact query.
                throw new System.Exception("Get_DocBF()" + System.Environment.NewLine + sql + System.Environment.NewLine + ex.Message);
            }
        }

        /// <summary>
        /// True when BUS_SalvataggioDoc has at least one row for the category, the record key
        /// idCampo and the caller's StringSql condition.
        /// </summary>
        public static bool get_EsistenzaSuArchivioBF(string StringSql, string codOggetto, long codCategoria, long idCampo)
        {
            DataTable dtb;
            try
            {
                dtb = TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria.ToString() + " AND ChiaveRecordCategoria = " + idCampo.ToString() + " AND " + StringSql);
                if (dtb.Rows.Count == 0 || System.Convert.ToInt64(dtb.Rows[0]["nRecord"]) == 0)
                    return false;
                return true;
            }
            catch (System.Exception ex)
            {
                throw new System.Exception("get_EsistenzaSuArchivioBF()" + ex.Message);
            }
        }

        /// <summary>
        /// Classifies a record's stored associations into 1 to 4 from two grouped counts on
        /// BUS_SalvataggioDoc. If the category, record key and chiaveNull give exactly one group,
        /// the result is 1 when adding chiaveRicerca leaves no groups and 2 otherwise; with zero or
        /// several groups it is 3 when chiaveRicerca leaves none and 4 otherwise.
        /// </summary>
        public static int set_NAssocSuArchivioBF(string chiaveRicerca, string chiaveNull, string groupBy, string codOggetto, int codCategoria, long idCampo, DataRow dtrDocBus, string AziendaBusiness)
        {
            // The company filter is added to chiaveRicerca only, so the first grouping query
            // counts groups across all companies.
            chiaveRicerca = chiaveRicerca+ " AND AziendaBusiness='"+ Escape(AziendaBusiness)+ "'";
            try
            {
                // Rows.Count is the number of distinct groupBy values, not of records; nRecord
                // itself is never read.
                if (TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria.ToString() + " AND ChiaveRecordCategoria = " + idCampo.ToString() + " AND " + chiaveNull + " GROUP BY " + groupBy).Rows.Count == 1)
                {
                    // caso 1 non riesco a trovare il legame in archivio con i valori null
                    if (TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria.ToString() + " AND ChiaveRecordCategoria = " + idCampo.ToString() + " AND " + chiaveNull + " AND " + chiaveRicerca + " GROUP BY " + groupBy).Rows.Count == 0)
                    {
                        return 1;
                    }
                    else
                        return 2; //return caso 2
                }
                else
                {
                    //caso 3 //caso 4
                    string q = "SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria.ToString() + " AND ChiaveRecordCategoria = " + idCampo.ToString() + " AND " + chiaveNull + " AND " + chiaveRicerca + " GROUP BY " + groupBy;
                    DataTable dtb = TnetSql.ExecuteReader(q);
                    if (dtb.Rows.Count == 0)
                        return 3; //return caso 3
                    return 4; // return caso 4;
                }
            }
            catch (System.Exception ex)
            {
                throw new System.Exception("set_NAssocSuArchivioBF()" + ex.Message);
            }
        }

    }
}
